' These ribbon handlers act on exactly one checked row in the Marcador grid selection. They open
' the document's editor, show a print preview, or edit its addenda. Each handler takes the
' operation number from the row's first column and the fiscal series from its SERIEFISCAL column.
' It resolves the series, then loads the operation from the series and number. With no row
' checked, a handler shows a message and stops. With more than one checked, it also clears the
' selection, so the user must pick a single row again.
Imports DevExpress.XtraBars
Imports LORVAVEX.MINETRA.BusinessLayer.Core
Imports LORVAVEX.MINETRA.Satelites.Facturak.Core
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.eBook
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms.eBook


Partial Public Class xFEC500110 : Inherits eBookGeneralRibbonForm

    Private gvPreOperaciones As GridCheckMarksSelection

    ''' <summary>
    ''' Opens the editor for the checked document, limited to that one document number. The form
    ''' depends on the comprobante type behind the series' OperationType: credit notes go to
    ''' xFEC501011 and every other type goes to xEBC110014.
    ''' </summary>
    Private Sub bbiModify_Click(Sender As System.Object, e As ItemClickEventArgs)
        Try
            If (Marcador.SelectedCount = 0) Then
                MessageBox.Show(lngStrings.msgNoRowSelected$, lngStrings.msgSystemName$, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            ElseIf Marcador.SelectedCount > 1 Then
                MessageBox.Show($"Solo {lngStrings.msgafe_moddocument$} es permitido.", lngStrings.msgSystemName$, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Marcador.ClearSelection()
                Exit Sub
            Else
                If Marcador.SelectedCount > 0 Then
                    ' Column index 0 holds the operation number and SERIEFISCAL holds the series
                    ' name. Both are needed because GetOperacion looks the operation up by series
                    ' plus number.
                    Dim numeroOperacion As Integer = CInt((TryCast(Marcador.GetSelectedRow(0), DataRowView)(0)))
                    Dim serieFiscal As String = CStr((TryCast(Marcador.GetSelectedRow(0), DataRowView)("SERIEFISCAL")))
                    Dim serieInfo As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie(serieFiscal)
                    Dim OperacionInfo As CLS_OperacionInfo = New CLS_OperacionBAL().GetOperacion(serieInfo, numeroOperacion)

                    ' An editor opens only when the operation has a positive BookId. Otherwise
                    ' nothing visible happens and the row stays checked.
                    If OperacionInfo.BookId > 0 Then
                        If New CLS_TipoComprobanteBAL().GetTipoComprobante(serieInfo.OperationType).TipoOperacion = TipoOperacion.Nota_De_Credito Then
                            Dim Form As New xFEC501011() With {.BookId = OperacionInfo.BookId, .OnlyOneDocument = True, .DocumentNumber = numeroOperacion}
                            Form.ShowDialog()
                        Else

                            Dim form = New xEBC110014 With {
                                .BookId = OperacionInfo.BookId,
                                .DocumentNumber = numeroOperacion,
                                .OnlyOneDocument = True
                    }
                            form.ShowDialog()
                        End If
                        ' Runs after the modal editor closes, so UpdateOperations reloads the grid
                        ' with any edits and no stale check remains.
                        Marcador.ClearSelection()
                        UpdateOperations()
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any failure in the lookups or the editor is reported with its message only.
            MessageBox.Show(ex.Message & "")
        End Try
    End Sub
    ''' <summary>
    ''' Shows a preview of the single checked document through CLS_FacturaPreview, with the invoice
    ''' date set to the current time.
    ''' </summary>
    Private Sub bbiPreview_Click(Sender As System.Object, e As ItemClickEventArgs) Handles bbtnImprimir.ItemClick
        Try
            Dim bal1 As New CLS_OperacionBAL
            Dim tipocomp As CLS_TipoComprobanteInfo
            Dim sf As String
            Dim snum As Integer
            Dim ser As CLS_SerieInfo
            Dim oblService As New CLS_SerieBAL
            Dim TipoF As New CLS_TipoComprobanteBAL


            ' The progress control appears before the selection is validated. On an early Exit
            ' Sub, the Finally block hides it again. Its maximum is the selected count, which is 1
            ' whenever a preview actually runs, so one PerformStep fills it.
            XtraProgressControl1.Visible = True
            XtraProgressControl1.BringToFront()
            System.Windows.Forms.Application.DoEvents()
            XtraProgressControl1.Reset()
            XtraProgressControl1.MaxValue = Marcador.SelectedCount
            System.Windows.Forms.Application.DoEvents()

            If Marcador.SelectedCount = 0 Then
                MessageBox.Show(lngStrings.msgNoRowSelected$, lngStrings.msgSystemName$, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            ElseIf Marcador.SelectedCount > 1 Then
                MessageBox.Show($"Solo {lngStrings.msgafe_moddocument$} es permitido.", lngStrings.msgSystemName$, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Marcador.ClearSelection()
                Exit Sub
            Else
                If Marcador.SelectedCount > 0 Then


                    snum = CInt(CType(Marcador.GetSelectedRow(0), DataRowView)(0))
                    sf = CStr(CType(Marcador.GetSelectedRow(0), DataRowView)("SERIEFISCAL"))
                    ser = oblService.GetSeriesBySerie(sf)
                    tipocomp = TipoF.GetTipoComprobante(ser.OperationType)

                    Dim info As CLS_OperacionInfo = bal1.GetOperacion(ser, snum)
                    ' Stamps the loaded operation with the current date and time and attaches its
                    ' comprobante type, so the preview selector receives a complete operation
                    ' along with the series and type.
                    info.InvoiceDate = Now
                    info.TipoComprobante = tipocomp

                    CLS_FacturaPreview.ShowPreviewSelector(info, ser, tipocomp)
                    XtraProgressControl1.PerformStep()
                    System.Windows.Forms.Application.DoEvents()

                Else
                    MessageBox.Show(lngStrings.msgNoValueSelectedII$)
                End If
            End If
            XtraProgressControl1.Visible = False
            Marcador.ClearSelection()
        Catch ex As Exception
            ' Unlike the other handlers, this one reports the stack trace, formatted into the
            ' debug message, rather than the exception message.
            MessageBox.Show(String.Format(lngStrings.msgErrorDebug$, ex.StackTrace))
        Finally
            ' Runs on every path, including early exits and errors, so the progress bar never
            ' stays visible and the checks are always cleared.
            XtraProgressControl1.Visible = False
            Marcador.ClearSelection()
        End Try
    End Sub

    ''' <summary>
    ''' bEnableEvents guards against reentry: while it is False, the click is ignored. The Finally
    ''' block sets it back to True and restores the cursor, including after an Exit Sub.
    ''' </summary>
    Private Sub bbiAddendasShow_Click(Sender As System.Object, e As ItemClickEventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try

                If (Marcador.SelectedCount = 0) Then
                    MessageBox.Show(lngStrings.msgNoRowSelected$, lngStrings.msgSystemName$, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                ElseIf Marcador.SelectedCount > 1 Then
                    MessageBox.Show($"Solo {lngStrings.msgafe_moddocument$} es permitido.", lngStrings.msgSystemName$, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Marcador.ClearSelection()
                    Exit Sub
                Else
                    If Marcador IsNot Nothing AndAlso Marcador.SelectedCount > 0 Then

                        Dim numeroOperacion As Integer = CInt((TryCast(Marcador.GetSelectedRow(0), DataRowView)(0)))
                        Dim serieFiscal As String = CStr((TryCast(Marcador.GetSelectedRow(0), DataRowView)("SERIEFISCAL")))
                        Dim serieInfo As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie(serieFiscal)
                        Dim tipoComprobanteInfo As CLS_TipoComprobanteInfo = New CLS_TipoComprobanteBAL().GetTipoComprobante(serieInfo.OperationType)
                        Dim operacionInfo As CLS_OperacionInfo = New CLS_OperacionBAL().GetOperacion(serieInfo, numeroOperacion)
                        operacionInfo.TipoComprobante = tipoComprobanteInfo

                        ' The addenda is chosen by the receptor's RFC, the operation type and the
                        ' order number. The operation therefore needs its TipoComprobante set
                        ' first, otherwise TipoOperacion cannot be read.
                        Dim addendaInfo As CLS_AddendaInfo = CLS_Addenda.SelectAddenda(operacionInfo.Receptor.Rfc, operacionInfo.TipoComprobante.TipoOperacion, operacionInfo.NumeroOrden)


                        CLS_Addenda.PerformAddendaEditForm(operacionInfo, addendaInfo)
                    Else
                        MessageBox.Show(lngStrings.msgNoRowSelected$)
                    End If

                End If

            Catch ex As Exception
                ' Errors from the lookup or the addenda form are shown using the unexpected-error
                ' message template.
                MessageBox.Show(String.Format(lngStrings.msgUnexpectedError$, ex.Message))
            Finally
                Marcador.ClearSelection()
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub


End Class
