' Manages a grid of documents with date-range search, per-status blocking checks, bulk replacement
' of a text value, view resets and a notes dialog. GetSearch converts the two date editors with
' SetDate, queries the header table by ProcDate and binds the result to gdcMaster through
' dtsFAC84. OnLoadReplaceTextBTN takes the rows ticked in itCheckBandedSelection, writes the text
' from ucFacFija into each document's first detail row and saves it. The SetViewMode methods then
' restore the ribbon buttons, the popup and the grid. SetCatalogs fills the lookup used by
' RepositoryTipo, and SetUserPermsisions applies permission entries to editors and columns.
Imports LORVAVEX.MINETRA.CoreFoundation
Imports CrystalDecisions.CrystalReports.Engine
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports System.Drawing.Printing
Imports LORVAVEX.PROCNASA.Classes
Imports LORVAVEX.PROCNASA.ExcelDesign
Imports LORVAVEX.MINETRA.WinForms.eBook.Forms
Imports System.ServiceModel

Namespace Forms
    Partial Public Class xRALVONEX
        Inherits eBookGeneralRibbonForm

        ''' <summary>
        ''' Holds the search result; its HeaderTable is replaced on every search and bound to
        ''' gdcMaster.
        ''' </summary>
        Private dtsFAC84 As CLS_BookDataset
        ''' <summary>
        ''' Supplies the ticked grid rows that OnLoadReplaceTextBTN walks by index.
        ''' </summary>
        Private itCheckBandedSelection As GridBandedCheckMarksSelection
        ''' <summary>
        ''' Cleared to an empty string when the replacement view is reset.
        ''' </summary>
        Private SelectedCustNum As String
        Private ucFacFija As CTRL_FacFija
        Private ucReempText As CTRL_ReemplazarTexto
        ''' <summary>
        ''' Passed to the notes dialog as the book identifier.
        ''' </summary>
        Private _vBook As String


        ''' <summary>
        ''' Builds the repetition-type lookup in memory: five rows with ids 0 to 4. The repository
        ''' stores idTipo in the cell and shows tipo, so a cell holding 3 displays "Repetición cada
        ''' n días".
        ''' </summary>
        Private Sub SetCatalogs()
            SetProgramMessage("Iniciando lectura de catálogos...")

            Dim dtTypeFacFija As New DataTable("TipoFacFija")
            dtTypeFacFija.Columns.Add("idTipo", GetType(Integer))
            dtTypeFacFija.Columns.Add("tipo", GetType(String))
            Dim r As DataRow = dtTypeFacFija.NewRow()
            r(0) = 0
            r(1) = "Repetición por día digitado"
            dtTypeFacFija.Rows.Add(r)

            r = dtTypeFacFija.NewRow()
            r(0) = 1
            r(1) = "Repetición por cada mes"
            dtTypeFacFija.Rows.Add(r)
            r = dtTypeFacFija.NewRow()
            r(0) = 2
            r(1) = "Repetición por cada año"
            dtTypeFacFija.Rows.Add(r)
            r = dtTypeFacFija.NewRow()
            r(0) = 3
            r(1) = "Repetición cada n días"
            dtTypeFacFija.Rows.Add(r)
            r = dtTypeFacFija.NewRow()
            r(0) = 4
            r(1) = "Repetición cada n meses"
            dtTypeFacFija.Rows.Add(r)

            RepositoryTipo.DataSource = dtTypeFacFija
            RepositoryTipo.DisplayMember = "tipo"
            RepositoryTipo.ValueMember = "idTipo"
        End Sub


        ''' <summary>
        ''' Returns False for a Nothing row, and True for any status not listed or when no check
        ''' fires. Each failing check shows a message naming the document number before returning
        ''' False.
        ''' </summary>
        Public Function ValidateDocument(ByVal Row As DataRow) As Boolean
            If Row Is Nothing = False Then
                ' The status column is compared as text, so the case labels must match the stored
                ' value exactly.
                Select Case Row(_config.Fields.StatusDoc.ColumnName).ToString()
                    Case "FUTURO"
                        If Not IsDBNull(Row(_config.Fields.ProcDate.ColumnName)) AndAlso IsDate(Row(_config.Fields.ProcDate.ColumnName)) Then
                            Dim _fecha As Date = Row(_config.Fields.ProcDate.ColumnName)
                            ' The year test is >= and the month test is only against the current
                            ' month. For example, in March 2024 a ProcDate of May 2024 is blocked
                            ' (5 > 3), but January 2025 passes (1 > 3 is false).
                            If _fecha.Year >= Now.Year Then
                                If _fecha.Month > Now.Month Then
                                    MessageBox.Show(String.Format("La factura fija N° {0} se encuentra en estatus FUTURO", Row(_config.Fields.NumDocto.ColumnName)))
                                    Return False
                                End If
                            End If
                        End If
                        If Not IsDBNull(Row(_config.Fields.InvoiceDateDet.ColumnName)) AndAlso IsDate(Row(_config.Fields.InvoiceDateDet.ColumnName)) Then
                            Dim _dateDet As Date = Row(_config.Fields.InvoiceDateDet.ColumnName)
                            ' Blocks only when the detail date falls in the current year and
                            ' month. A detail date of last month passes this check.
                            If _dateDet.Year = Now.Year Then
                                If _dateDet.Month = Now.Month Then
                                    MessageBox.Show(String.Format("La factura fija N° {0} se encuentra en estatus ENVIADA A PROCESAR", Row(_config.Fields.NumDocto.ColumnName)))
                                    Return False
                                End If
                            End If
                        End If
                    Case "VIGENTE"
                        If Not IsDBNull(Row(_config.Fields.ProcDate.ColumnName)) AndAlso IsDate(Row(_config.Fields.ProcDate.ColumnName)) Then
                            Dim _fecha As Date = Row(_config.Fields.ProcDate.ColumnName)
                            ' Unlike FUTURO, this blocks only when ProcDate's year is later than
                            ' the current year, whatever the month.
                            If _fecha.Year > Now.Year Then
                                MessageBox.Show(String.Format("La factura fija N° {0} se encuentra en estatus VIGENTE", Row(_config.Fields.NumDocto.ColumnName)))
                                Return False
                            End If
                        End If
                        If Not IsDBNull(Row(_config.Fields.InvoiceDateDet.ColumnName)) AndAlso IsDate(Row(_config.Fields.InvoiceDateDet.ColumnName)) Then
                            Dim _dateDet As Date = Row(_config.Fields.InvoiceDateDet.ColumnName)
                            ' Any detail date in the current year blocks, regardless of month.
                            If _dateDet.Year = Now.Year Then
                                MessageBox.Show(String.Format("La factura fija N° {0} se encuentra en estatus VIGENTE", Row(_config.Fields.NumDocto.ColumnName)))
                                Return False
                            End If
                        End If
                    Case "PREFACTURA"
                        ' Any readable detail date blocks, whatever its value.
                        If Not IsDBNull(Row(_config.Fields.InvoiceDateDet.ColumnName)) AndAlso IsDate(Row(_config.Fields.InvoiceDateDet.ColumnName)) Then
                            MessageBox.Show(String.Format("La factura fija N° {0} se encuentra en estatus PREFACTURA", Row(_config.Fields.NumDocto.ColumnName)))
                            Return False
                        End If
                    Case "DIGITADA"
                        ' Same two checks as FUTURO; only the status named in the first message
                        ' differs.
                        If Not IsDBNull(Row(_config.Fields.ProcDate.ColumnName)) AndAlso IsDate(Row(_config.Fields.ProcDate.ColumnName)) Then
                            Dim _fecha As Date = Row(_config.Fields.ProcDate.ColumnName)
                            If _fecha.Year >= Now.Year Then
                                If _fecha.Month > Now.Month Then
                                    MessageBox.Show(String.Format("La factura fija N° {0} se encuentra en estatus DIGITADA", Row(_config.Fields.NumDocto.ColumnName)))
                                    Return False
                                End If
                            End If
                        End If
                        If Not IsDBNull(Row(_config.Fields.InvoiceDateDet.ColumnName)) AndAlso IsDate(Row(_config.Fields.InvoiceDateDet.ColumnName)) Then
                            Dim _dateDet As Date = Row(_config.Fields.InvoiceDateDet.ColumnName)
                            If _dateDet.Year = Now.Year Then
                                If _dateDet.Month = Now.Month Then
                                    MessageBox.Show(String.Format("La factura fija N° {0} se encuentra en estatus ENVIADA A PROCESAR", Row(_config.Fields.NumDocto.ColumnName)))
                                    Return False
                                End If
                            End If
                        End If
                    Case "PROCESO"
                        ' Same two checks as FUTURO, with PROCESO named in the first message.
                        If Not IsDBNull(Row(_config.Fields.ProcDate.ColumnName)) AndAlso IsDate(Row(_config.Fields.ProcDate.ColumnName)) Then
                            Dim _fecha As Date = Row(_config.Fields.ProcDate.ColumnName)
                            If _fecha.Year >= Now.Year Then
                                If _fecha.Month > Now.Month Then
                                    MessageBox.Show(String.Format("La factura fija N° {0} se encuentra en estatus PROCESO", Row(_config.Fields.NumDocto.ColumnName)))
                                    Return False
                                End If
                            End If
                        End If
                        If Not IsDBNull(Row(_config.Fields.InvoiceDateDet.ColumnName)) AndAlso IsDate(Row(_config.Fields.InvoiceDateDet.ColumnName)) Then
                            Dim _dateDet As Date = Row(_config.Fields.InvoiceDateDet.ColumnName)
                            If _dateDet.Year = Now.Year Then
                                If _dateDet.Month = Now.Month Then
                                    MessageBox.Show(String.Format("La factura fija N° {0} se encuentra en estatus ENVIADA A PROCESAR", Row(_config.Fields.NumDocto.ColumnName)))
                                    Return False
                                End If
                            End If
                        End If
                End Select
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' Runs the search only when both date editors have a value. With either empty, the grid
        ''' keeps its previous data source.
        ''' </summary>
        Private Sub GetSearch()
            Dim dateIni As String
            Dim dateFn As String
            Try
                Dim _d As String = txtInvoiceDateIni.EditValue
                Dim _e As String = txtInvoiceDateFn.EditValue
                ' SetDate runs before the Nothing checks. It returns a null or empty input
                ' unchanged, so an empty editor does not fail here.
                dateIni = SetDate(_d)
                dateFn = SetDate(_e)
                If Not (txtInvoiceDateIni.EditValue Is Nothing) Then
                    If Not (txtInvoiceDateFn.EditValue Is Nothing) Then
                        Dim _Business As New CLS_FacturasFijasBAL
                        Dim _stTable As String = New CLS_Book().GetBook(CLS_FacturasFijasBAL.BookName).HeaderTableName
                        ' Rows match when ProcDate lies between the two converted dates, both ends
                        ' included. The dates are embedded as dd/MM/yyyy text and cast to datetime
                        ' on the server.
                        dtsFAC84.HeaderTable = _Business.GetFacturasFijas(String.Format("SELECT * FROM {0} where ProcDate >= cast('{1}' as datetime) and ProcDate <= cast('{2}' as datetime)", _stTable, dateIni, dateFn))
                        gdcMaster.DataSource = dtsFAC84.HeaderTable
                        gdcMaster.RefreshDataSource()
                        ' Resizes columns to the new content after the grid is rebound.
                        _grid.BestFitColumns()
                    End If
                End If
            Catch ex As Exception
                ' Callers receive a plain Exception carrying only the original message.
                Throw New Exception(ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Expects year/month/day separated by "/" and returns day/month/year with zero padding.
        ''' For example, "2024/5/7" gives "07/05/2024". NumberStyles.None rejects spaces and signs,
        ''' so " 5" throws FormatException. Fewer than three parts throws IndexOutOfRangeException.
        ''' Null or empty input is returned as is.
        ''' </summary>
        Private Function SetDate(ByVal value As String) As String
            If Not String.IsNullOrEmpty(value) Then
                Dim Day As String = String.Empty
                Dim Month As String = String.Empty
                Dim Year As String = String.Empty
                Dim _partes As String() = value.Split(New Char() {"/"c})
                Day = Integer.Parse(_partes(2), Globalization.NumberStyles.None, Globalization.CultureInfo.InvariantCulture).ToString("00", Globalization.CultureInfo.InvariantCulture)
                Month = Integer.Parse(_partes(1), Globalization.NumberStyles.None, Globalization.CultureInfo.InvariantCulture).ToString("00", Globalization.CultureInfo.InvariantCulture)
                Year = Integer.Parse(_partes(0), Globalization.NumberStyles.None, Globalization.CultureInfo.InvariantCulture).ToString("0000", Globalization.CultureInfo.InvariantCulture)
                Return String.Format("{0}/{1}/{2}", Day, Month, Year)
            End If
            Return value
        End Function

        ''' <summary>
        ''' Requires a valid ucFacFija configuration and a non-blank txtFacFija before asking for
        ''' confirmation. The view is reset whether the user answers Yes or No, as long as the text
        ''' was present.
        ''' </summary>
        Private Sub OnLoadReplaceTextBTN()
            If CBool(ucFacFija.ConfigurationIsValid()) Then
                If Not String.IsNullOrWhiteSpace(txtFacFija.EditValue) Then
                    If MessageBox.Show("¿Está seguro de reemplazar las Facturas Fijas seleccionadas?", "Confirmar", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        gdcMaster.ShowWaitForm()
                        Try
                        ' Statements inside the Try run with the wait form open, and the Finally
                        ' closes it even if a save throws midway. Documents saved before the
                        ' failure keep their new value.
                        gdcMaster.SetWaitFormCaption("Operación en proceso...")
                        gdcMaster.SetWaitFormDescription("Guardando datos")
                        Dim _Doc As New CLS_Book()
                        Dim book As New CLS_Book_Document(_Doc.GetBook(CLS_FacturasFijasBAL.BookName))
                        ' The text actually written is the one built by ucFacFija, not what the
                        ' user typed in txtFacFija.
                        txtFacFija.EditValue = ucFacFija.getNewtext()
                        ' One CLS_Book_Document instance is reused for every selected row.
                        ' SetNumDocto repoints it to each row's document number before writing and
                        ' saving.
                        For i As Integer = 0 To itCheckBandedSelection.SelectedCount - 1
                            gdcMaster.SetWaitFormCaption(String.Format("Guardando los datos del documento {0} de {1} documentos totales...", i + 1, itCheckBandedSelection.SelectedCount))
                            ' Lets the wait form repaint the progress caption between saves.
                            Application.DoEvents()
                            book.SetNumDocto(itCheckBandedSelection.GetSelectedRow(i)(_config.Fields.NumDocto.ColumnName))
                            ' Only the first detail row of each document receives the replacement
                            ' value.
                            book.dtDet.Rows(0)(_config.Fields.Replace.ColumnName) = txtFacFija.EditValue
                            book.Save()
                        Next
                        Finally
                            gdcMaster.CloseWaitForm()
                        End Try
                    End If
                    SetViewModeFacFija()
                End If
                ' Closes the popup in both the confirmed and the empty-text paths.
                RepositoryUC.PopupControl.OwnerEdit.ClosePopup()
            Else
                MessageBox.Show("Complete los campos necesarios para continuar.")
            End If
        End Sub

        ''' <summary>
        ''' Restores the search-mode ribbon state and clears the pending replacement text and the
        ''' selected customer. Unlike SetViewModeReempText, it does not check OwnerEdit for Nothing
        ''' before closing the popup.
        ''' </summary>
        Private Sub SetViewModeFacFija()
            txtFacFija.EditValue = String.Empty
            btnCustSelection.Visibility = BarItemVisibility.Always
            RepositoryUC.PopupControl.OwnerEdit.ClosePopup()
            txtReplace.Visibility = BarItemVisibility.Never
            gdcMaster.Enabled = True
            btnCustSelection.LargeImageIndex = 13
            btnCustSelection.Caption = "Buscar"
            txtFacFija.EditValue = Nothing
            SelectedCustNum = String.Empty
        End Sub


        ''' <summary>
        ''' Reports a cancellation only when the text control did not save. The view is reset in
        ''' both cases.
        ''' </summary>
        Private Sub OnReplaceEmp()
            If ucReempText.itSaveInfo = False Then
                MessageBox.Show("El reemplazo ha sido cancelado.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            SetViewModeReempText()
        End Sub


        ''' <summary>
        ''' Clears the text-replacement control and returns the ribbon to its "Abrir" state. It also
        ''' re-enables the grid.
        ''' </summary>
        Private Sub SetViewModeReempText()
            Me.ucReempText.CleanControls()
            txtReplace.Visibility = BarItemVisibility.Never
            btnReemplazarConfirmar.Visibility = BarItemVisibility.Always
            gdcMaster.Enabled = True
            btnReemplazarConfirmar.LargeImageIndex = 16
            btnReemplazarConfirmar.Caption = "Abrir"
            txtFacFija.EditValue = Nothing
            If Not RepositoryUC.PopupControl.OwnerEdit Is Nothing Then RepositoryUC.PopupControl.OwnerEdit.ClosePopup()
        End Sub

        ''' <summary>
        ''' Permission entry 20 sets whether txtReplace is enabled. When entry 24 is true, three
        ''' grid columns become editable; otherwise they keep their designer read-only setting.
        ''' Failures are shown to the user and not rethrown.
        ''' </summary>
        Private Sub SetUserPermsisions()
            Try
                Dim _userPermissions As CLS_PERMISOS = New CLS_PermissionBAL().GetUserPermissionsOverFacturak()

                If _userPermissions IsNot Nothing Then
                    txtReplace.Enabled = _userPermissions(20)
                    If _userPermissions(24) Then
                        colGridCheck.OptionsColumn.ReadOnly = False
                        col_Inideta.OptionsColumn.ReadOnly = False
                        col_Enddeta.OptionsColumn.ReadOnly = False
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show($"{ex.Message}")
            End Try

        End Sub


        Private Sub frmNotes_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
            Try
                ' Requires a bound grid and a focused data row. A negative index means no row is
                ' focused, and then nothing happens.
                If Not gdcMaster.DataSource Is Nothing AndAlso _grid.GetFocusedDataSourceRowIndex >= 0 Then
                    SetProgramMessage("Cargando pantalla de notas...")
                    ' A blank note count becomes 0. Otherwise the text is converted to Integer,
                    ' and non-numeric text throws into the Catch below.
                    Dim cNotes As Integer = IIf(_grid.GetFocusedRowCellValue(_config.Fields.CountNotes.ColumnName).ToString.Trim = String.Empty, 0, _grid.GetFocusedRowCellValue(_config.Fields.CountNotes.ColumnName).ToString.Trim)
                    ' An existing notes form is reused unless it was never created or was last
                    ' closed with Cancel.
                    If frmNotes Is Nothing OrElse frmNotes.DialogResult = Windows.Forms.DialogResult.Cancel Then
                        frmNotes = New xEBN180021(_vBook, cNotes)
                    End If

                    frmNotes.ShowDialog(Me)
                    ' Only after OK is the note saved. The form reference is then dropped, so the
                    ' next click builds a fresh form, and the grid data is reloaded.
                    If Not frmNotes Is Nothing AndAlso frmNotes.DialogResult = Windows.Forms.DialogResult.OK Then
                        Cursor = Cursors.WaitCursor
                        frmNotes.Num_Doc = cNotes
                        frmNotes.SaveNote()
                        frmNotes = Nothing
                        RefreshData()
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Error al correr el pantalla de notas, error:{0}", ex.Message))
            Finally
                ' The Finally resets the status message and cursor, and re-enables events, whether
                ' the dialog succeeded, was cancelled or failed.
                SetProgramMessage(String.Empty)
                Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End Sub

    End Class
End Namespace
