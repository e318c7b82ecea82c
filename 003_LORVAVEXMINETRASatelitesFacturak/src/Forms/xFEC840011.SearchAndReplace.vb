' Validates dates on detail rows, loads a date-filtered header table into a grid, and applies one
' edited value to many selected documents in a partial ribbon form. RefreshDateofInvoices reads
' two date editors, reorders each with FormatStartDate and rebinds ESTUCTURA to a freshly built
' CLS_BookDataset. DoEditValue writes the popup editor's value into one field of each document
' selected through MovBandedSeleccion and saves each one. CloseControls then returns the ribbon
' items and grid to their idle state. The two NewEditorReemplazo methods reset the replacement
' editor in the same way, and column names, captions and messages all come from retString calls.
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasCore.eBookEstructura.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports DevExpress.XtraGrid.Views.BandedGrid

Imports LORVAVEX.MINETRA.WinForms
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraGrid.Views.Grid

Namespace Forms
Partial Public Class xFEC840011
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm


    Dim FechasFacturas As BandedGridColumn

    ''' <summary>
    ''' Supplies the selected grid rows that DoEditValue iterates; SelectedCount and GetSelectedRow
    ''' must refer to the same selection for the loop to stay in range.
    ''' </summary>
    Dim MovBandedSeleccion As GridBandedCheckMarksSelection
    ''' <summary>
    ''' Cleared by CloseControls so that no pending operation survives after the editor closes.
    ''' </summary>
    Dim _OperacionOrigen As String
    ''' <summary>
    ''' Gates DoEditValue through ConfigurationIsValid and provides the replacement value through
    ''' getNewtext.
    ''' </summary>
    Dim LeyarFactura As CTRL_FacFija
    ''' <summary>
    ''' Keeps the most recently loaded dataset so that the HeaderTable bound to ESTUCTURA stays
    ''' referenced between refreshes.
    ''' </summary>
    Dim DateFacturasDataset As CLS_BookDataset
    ''' <summary>
    ''' Returns False for a Nothing row and for a row whose dates break the rule for its type,
    ''' showing a message box with the row's document number. Types that match no Case return True
    ''' with no date checks.
    ''' </summary>
    Private Function DateIsValid(ByVal drDetalle As DataRow) As Boolean
        If drDetalle IsNot Nothing Then


            ' The type column's text picks the branch. VB Select has no fall-through, so only one
            ' block runs.
            Select Case drDetalle(retString("v2D1V2FySWRhZA==", 0)).ToString


                Case retString("RmFjdHVyYSBJbmd0byBbQ09NUFJBIElNUE9SVEFDSU9OXQo=", 2)
                    If Not IsDBNull(drDetalle(retString("QV9GZWN1ZW50bw==", 0))) Then
                        If IsDate(drDetalle(retString("QV9GZWN1ZW50bw==", 0))) Then


                            Dim FechaFactura As Date = CDate(drDetalle(retString("QV9GZWN1ZW50bw==", 0)))
                            Dim AnoFEchaFact As Integer = FechaFactura.Year
                            ' Rejects only when the year is at least the current year and the
                            ' month is later than the current month. For example, a date three
                            ' months ahead in the current year fails, and one in an earlier month
                            ' passes.
                            If AnoFEchaFact >= Now.Year Then


                                Dim MesFechaFact As Integer = FechaFactura.Month
                                If MesFechaFact <= Now.Month Then
                                Else
                                    MessageBox.Show(String.Format(retString("hJtA2f/71P8Yl/qUzvLCwgBGZWNoYSBkZSBGYWN0dXJhIGZ1dHVyYS4gHPv6bxjJktvrlV1WZXIgZG9jdW1lbnRvOiBbTm8uIFJlZmVyZW5jaWEgbWF5b3IgYSBNZXMgQWN0dWFsXU1BX05vX0RvY3Rv", -1), drDetalle(retString("QV9Ob19Eb2N0bw==", 0))))
                                    Return False
                                End If
                            End If
                        End If
                    End If
                    ' Rejects a second date that falls in the current year and month. Other months
                    ' of the current year pass. A DBNull or non-date value skips this check.
                    If Not IsDBNull(drDetalle(retString("QV9WZW5jaW1pZW50bw==", 0))) Then
                        If IsDate(drDetalle(retString("QV9WZW5jaW1pZW50bw==", 0))) Then


                            Dim FechaVencimientoTime As Date = CDate(drDetalle(retString("QV9WZW5jaW1pZW50bw==", 0)))
                            Dim AnoVencimiento As Integer = FechaVencimientoTime.Year
                            If AnoVencimiento = Now.Year Then


                                Dim MesVencimiento As Integer = FechaVencimientoTime.Month
                                If MesVencimiento = Now.Month Then

                                    MessageBox.Show(String.Format(retString("hYtA2f/71P8Yl/qUzvLCwiBGZWNoYSBkZSBWZW5jaW1pZW50byBGdXR1cmEuIBz7+m8YyZL+Hdc97paVzPbxHcCA8gBWZXIgZG9jdW1lbnRvOiBbTm8uIFJlZmVyZW5jaWEgbWF5b3IgYSBNZXMgQWN0dWFsXW5BX05vX0RvY3Rv", -1), drDetalle(retString("QV9Ob19Eb2N0bw==", 0))))
                                    Return False
                                End If
                            End If
                        End If
                    End If
                    Exit Select

                Case retString("RmFjdHVyYSBWZW50YSBbQ09NUFJBIE5BQ0lPTkFMXQo=", 2)

                    If Not IsDBNull(drDetalle(retString("QV9GZWN1ZW50bw==", 0))) Then
                        If IsDate(drDetalle(retString("QV9GZWN1ZW50bw==", 0))) Then
                            Dim FechaFactura As Date = CDate(drDetalle(retString("QV9GZWN1ZW50bw==", 0)))
                            Dim AnoFEchaFact As Integer = FechaFactura.Year
                            ' This branch compares only the year, so any later month of the
                            ' current year is accepted here.
                            If AnoFEchaFact > Now.Year Then
                                MessageBox.Show(String.Format(retString("mNhEsZrj0EEc+/pvAJKs8Qj5dRbv4OXu4QNLuMPD/ZzA1AZQcmVzZW50YSB1bmEgZmVjaGEgRnV0dXJhLCBwYXJhIGVsIGRvY3VtZW50bzogW05vLiBSZWZlcmVuY2lhIG1heW9yIGEgTWVzIEFjdHVhbF1tQV9Ob19Eb2N0bw==", -1), drDetalle(retString("QV9Ob19Eb2N0bw==", 0))))
                                Return False
                            End If
                        End If
                    End If

                    If Not IsDBNull(drDetalle(retString("QV9WZW5jaW1pZW50bw==", 0))) Then
                        If IsDate(drDetalle(retString("QV9WZW5jaW1pZW50bw==", 0))) Then
                            Dim FechaVencimientoTime As Date = CDate(drDetalle(retString("QV9WZW5jaW1pZW50bw==", 0)))
                            Dim AnoVencimiento As Integer = FechaVencimientoTime.Year
                            ' Rejects any second date in the current year, whatever the month.
                            If AnoVencimiento = Now.Year Then

                                MessageBox.Show(String.Format(retString("mdhEsZrj0EEc+/pvAJKs8Qj5dRbiEfgc4bUNpIHVuYSBGZWNoYSBkZSBWZW5jaW1pZW50byBGdXR1cmEsIHBhcmEgZWwgZG9jdW1lbnRvOiBbTm8uIFJlZmVyZW5jaWEgbWF5b3IgYSBNZXMgQWN0dWFsXUFfTm9fRG9jdG8=", -1), drDetalle(retString("QV9Ob19Eb2N0bw==", 0))))
                                Return False

                            End If
                        End If
                    End If

                    Exit Select


                Case retString("Tm90YWRDcmVkaXRv", 2)

                    ' This type fails whenever the second date field holds a valid date. A DBNull
                    ' or non-date value lets it pass.
                    If Not IsDBNull(drDetalle(retString("QV9WZW5jaW1pZW50bw==", 0))) Then
                        If IsDate(drDetalle(retString("QV9WZW5jaW1pZW50bw==", 0))) Then

                            MessageBox.Show(String.Format(retString("ntBZ2fvDiRST4JUFzqhA5kBOb3RhIGNyZWRpdG8sIG9yaWdpbmFsQ29tcHJhZG86IFtDb21wcmFkbyBBbnRlcmlvcm1lbnRlXSFfVmVuY2ltaWVudG8=", -1), drDetalle(retString("QV9Ob19Eb2N0bw==", 0))))
                            Return False
                        End If
                    End If
                    Exit Select

            End Select

            Return True
        End If


        Return False
    End Function
    ''' <summary>
    ''' Any failure is rethrown as a new Exception that carries only the original message.
    ''' </summary>
    Private Sub RefreshDateofInvoices()
        Try
            Dim FechaInicial As String = SearchDateIniFECActualesET34.EditValue
            Dim FechaFin As String = SearchDateEndFECActualesET34.EditValue
            ' Both values go through FormatStartDate, which reorders the three slash-separated
            ' parts. An empty editor value comes back as an empty string, which still passes the
            ' IsNot Nothing checks below.
            FechaInicial = FormatStartDate(FechaInicial)
            FechaFin = FormatStartDate(FechaFin)
            If FechaInicial IsNot Nothing Then
                If FechaFin IsNot Nothing Then


                    ' Builds a new dataset from a table key and a filter string with the two
                    ' formatted dates as its arguments. The old dataset is replaced, not merged.
                    DateFacturasDataset = New CLS_BookDataset(retString("RV9lc3RydWN0dXJh", 0), String.Format(retString("QV9GZWN1ZW50byBiZXR3ZWVuIFt7MH1dIGFuZCBbezF9XQ==", 0), FechaInicial, FechaFin))
                    ESTUCTURA.DataSource = DateFacturasDataset.HeaderTable
                    ESTUCTURA.RefreshDataSource()
                    ESTUCTURA.BestFitColumns()
                End If
            End If
        Catch exp As Exception
            Throw New Exception(exp.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Splits on '/' and passes the parts to the format string in reverse order: an input "x/y/z"
    ''' gives Dia = z, Mes = y, Año = x. Input with fewer than three parts throws
    ''' IndexOutOfRangeException. Null or empty input is returned unchanged.
    ''' </summary>
    Private Function FormatStartDate(ByVal fecha As String) As String
        If Not String.IsNullOrEmpty(fecha) Then


            Dim milFormatoEnstaBitacora As String = String.Empty
            Dim Dia As String = String.Empty
            Dim Mes As String = String.Empty
            Dim Año As String = String.Empty
            Dim _vecFecha As String() = fecha.Split("/"c)
            Dia = _vecFecha(2)
            Mes = _vecFecha(1)
            Año = _vecFecha(0)
            milFormatoEnstaBitacora = String.Format(retString("ezF9ezF9ezF9", 0), Dia, Mes, Año)
            Return milFormatoEnstaBitacora
        End If
        Return fecha
    End Function
    ''' <summary>
    ''' Runs only when LeyarFactura reports a valid configuration and the popup editor is not blank.
    ''' The user must confirm before anything is written, and CloseControls runs even if they
    ''' decline.
    ''' </summary>
    Private Sub DoEditValue()

        If LeyarFactura.ConfigurationIsValid Then
            If Not String.IsNullOrWhiteSpace(ACTUALIZARET34GridControl.EditValue) Then

                If (MessageBox.Show(retString("DMxH4ZGX7KUYl9zIwpnKlxeSLMvxANilrkNBBD7/A73+1EbqQ8hG7O+p+YEQBZq51MgBt60iHN1/lRjJkspiBao0ml4=", 0), retString("T2rqSs164LUFgtyGQg==", 0), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Global.System.Windows.Forms.DialogResult.Yes) Then

                    ' The wait form is created without a fade-in and is closed and disposed in
                    ' Finally, so an exception during a save cannot leave it on screen.
                    Dim waitForm As SplashScreenManager = New SplashScreenManager(Me, GetType(WaitForm1), False, False)
                    Try
                        waitForm.ShowWaitForm()
                        waitForm.SetWaitFormCaption(retString("QwMnbRy9yqoalZyh1IuZXCwdVpEi48v5ksRXyoxVZDYdnKD/HmqV7prryTURoPZZhfVdNIb9Psto", 0))
                        waitForm.SetWaitFormDescription(retString("q8ZtGKim/+gVqs58jg==", 0))

                        Dim _CLS_Book As New CLS_Book
                        ' A single CLS_Book_Document is reused for every selected row. SetNumDocto
                        ' repositions it before each write.
                        Dim oBO As CLS_Book_Document = New CLS_Book_Document(_CLS_Book.GetBook(retString("RV9EZXRhbGxl", 0)))
                        ' The editor value is replaced with LeyarFactura.getNewtext before the
                        ' loop, so every selected document receives that same text.
                        ACTUALIZARET34GridControl.EditValue = LeyarFactura.getNewtext
                        For i As Integer = 0 To MovBandedSeleccion.SelectedCount - 1
                            waitForm.SetWaitFormCaption(String.Format(retString("yfahz5YZ6OIkZGiaxFrN6JdRWCGw002jD0AoJ2l0ZW1tcyBhCVtOby4gRG9jdW1lbnRvOiB7MH1dCVtBY3R1YWxpemFuZG99", 0), i + 1, MovBandedSeleccion.SelectedCount))
                            ' Lets the caption update repaint while the loop blocks the UI thread.
                            Application.DoEvents()
                            ' CInt throws if the selected row's document number is not numeric,
                            ' which ends the loop with the earlier rows already saved.
                            oBO.SetNumDocto(CInt(MovBandedSeleccion.GetSelectedRow(i)(retString("QV9Ob19Eb2N0bw==", 0))))

                            ' Assumes the loaded document has at least one detail row and writes
                            ' only to the first one.
                            oBO.dtDet.Rows(0)(retString("QV9DYW1wb3BlcnM=", 0)) = ACTUALIZARET34GridControl.EditValue
                            oBO.Save()
                        Next
                    Finally
                        If waitForm.IsSplashFormVisible Then
                            waitForm.CloseWaitForm()
                        End If
                        waitForm.Dispose()
                        waitForm = Nothing
                    End Try
                End If
                CloseControls()
            End If
            ' Closes any open popup owner even when the editor value was blank and nothing was
            ' saved.
            If PopupEditActualizarET34.PopupControl.OwnerEdit IsNot Nothing Then
                DirectCast(PopupEditActualizarET34.PopupControl.OwnerEdit, PopupBaseEdit).ClosePopup()
            End If
        Else
            MessageBox.Show(retString("K6dL0CleJpnBbMuAG3Y8ze51yoCb6/arqQoTb3BjaW9uLCBzZWxlY2Npb25lcm1hcy4=", 0))
        End If


    End Sub

    ''' <summary>
    ''' Restores the idle layout: the update button is shown with image 13 and its caption, the edit
    ''' item is hidden, and the grid view is re-enabled so rows can be selected again.
    ''' </summary>
    Private Sub CloseControls()
        ' The value is cleared before the popup closes and set to Nothing afterwards, so closing
        ' the popup cannot carry the old value forward.
        ACTUALIZARET34GridControl.EditValue = String.Empty

        BarButtonItemACtualizarET34.Visibility = BarItemVisibility.Always

        If PopupEditActualizarET34.PopupControl.OwnerEdit IsNot Nothing Then
            DirectCast(PopupEditActualizarET34.PopupControl.OwnerEdit, PopupBaseEdit).ClosePopup()

        End If


        BarEditItemActualizarET34.Visibility = BarItemVisibility.Never

        ET34BandedGridView1.Enabled = True
        BarButtonItemACtualizarET34.LargeImageIndex = 13
        BarButtonItemACtualizarET34.Caption = retString("QWN0dWFsaXphciBGZWNoYSBWZW5jaW1pZW50bw==", 0)

        ACTUALIZARET34GridControl.EditValue = Nothing

        _OperacionOrigen = String.Empty

    End Sub


    Dim EditorReemplazoEncabezado As CTRL_ReemplazarTexto
    ''' <summary>
    ''' Warns only when itSaveInfo is False, but it resets the editor in every case.
    ''' </summary>
    Private Sub NewEditorReemplazoDetalle()
        If EditorReemplazoEncabezado.itSaveInfo = False Then
            MessageBox.Show(retString("WIsvXI4Ky2uLocPuTUePit2fkv5fiMLehR1lEvuDTgw=", -1), retString("c+EPNk5OfONH3HHBVQ==", 0), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        NewEditorReemplazoEncabezado()
    End Sub
    ''' <summary>
    ''' Mirrors CloseControls for the replacement editor: it clears the editor's controls, uses
    ''' image 16 and a different caption, and closes the ACUTALIZARCPPAIGridControl popup if one is
    ''' open.
    ''' </summary>
    Private Sub NewEditorReemplazoEncabezado()

        EditorReemplazoEncabezado.CleanControls()
        BarButtonItemActualizarET34.Visibility = BarItemVisibility.Always
        BarEditItemActualizarET34.Visibility = BarItemVisibility.Never
        ET34BandedGridView1.Enabled = True
        BarButtonItemActualizarET34.LargeImageIndex = 16
        BarButtonItemActualizarET34.Caption = retString("QWN0dWFsaXphciBIZWNobyBDb250YWJsZQ==", 0)
        ACUTALIZARCPPAIGridControl.EditValue = Nothing
        If ACUTALIZARCPPAIGridControl.PopupControl.OwnerEdit IsNot Nothing Then
            DirectCast(ACUTALIZARCPPAIGridControl.PopupControl.OwnerEdit, PopupBaseEdit).ClosePopup()
        End If
    End Sub
End Class
End Namespace
