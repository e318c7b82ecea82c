' This form lists the documents of the book "HEC740007" in a banded grid and lets the user save
' edits, copy checked documents into another book of the same template, and open popup editors
' over the checked rows. Loading builds a CLS_BookDataset whose HeaderTable feeds the grid, and
' Save writes that same dataset back. The bulk actions read the shared check-mark selection
' cgSelection, load each checked NumDocto into a CLS_Book_Document and work on its header (dtEnc)
' or detail (dtDet) rows. Most ribbon handlers use the shared bEnableEvents flag as a re-entry
' guard, cleared while they run and restored in their Finally block.
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors.Repository

Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.WinForms.Common.Classes

Imports LORVAVEX.PROCNASA.Forms.Generic

Namespace Forms

    Partial Public Class xFEC840011
        Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region "Variables"

        Dim bcDocumentColumn As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
        ''' <summary>
        ''' Dataset behind the grid; it is replaced on every LoadDataGrid call, and Save calls
        ''' Update on whichever instance is current.
        ''' </summary>
        Dim bkDataSet As CLS_BookDataset
        ''' <summary>
        ''' Check-mark selection over the grid rows; the mass copy and both fast-edit handlers read
        ''' the checked rows from it, and the mass copy clears it when it ends.
        ''' </summary>
        Dim cgSelection As WinForms.Common.GridBandedCheckMarksSelection
        ''' <summary>
        ''' Text that FastEdit builds from the checked rows, kept so it can be handed to
        ''' ctrlFacFija.SetOldText.
        ''' </summary>
        Dim txtOldText As String
        ''' <summary>
        ''' A new instance is created each time FastEditText opens its popup.
        ''' </summary>
        Private ctrlReemplazarTexto As CTRL_ReemplazarTexto
        ''' <summary>
        ''' Tracks whether ExpandAll last expanded or collapsed the groups; a Boolean field starts
        ''' False, so the first click expands.
        ''' </summary>
        Private expanded As Boolean

#End Region

#Region "Procedimientos"

        ''' <summary>
        ''' Runs on form Load and again after a mass copy. Each call binds a new dataset, so rows
        ''' saved by the copy show up, and any edits still unsaved in the old dataset are no longer
        ''' bound to the grid.
        ''' </summary>
        Private Sub LoadDataGrid() Handles MyBase.Load

            SetProgramMessage("Cargando datos del catalogo !")
            bkDataSet = New CLS_BookDataset("HEC740007", String.Empty)
            GridControl.DataSource = bkDataSet.HeaderTable

            GridControl.RefreshDataSource()
            ' Column widths are refitted after the refresh so they match the newly bound data.
            BandedGridView.BestFitColumns()

        End Sub

        ''' <summary>
        ''' Builds the expedition-type lookup in memory; the IDs 0 to 3 are the same TipoExpedicion
        ''' values that the mass copy uses to move FechaAVigencia.
        ''' </summary>
        Private Sub LoadLKPExpeditionType()

            SetProgramMessage("Cargando lkp Tipo de expedicion !")

            Dim dt As New DataTable("TipoExpedicion")
            dt.Columns.Add("ID", GetType(Integer))
            dt.Columns.Add("Description", GetType(String))

            Dim r As DataRow

            ' Rows are added in the order Mensual, Bimestral, Anual, Trimestral, so the lookup
            ' lists them that way even though the IDs go 0, 1, 2, 3.
            r = dt.NewRow
            r(0) = 0
            r(1) = "Mensual"
            dt.Rows.Add(r)

            r = dt.NewRow
            r(0) = 1
            r(1) = "Bimestral"
            dt.Rows.Add(r)

            r = dt.NewRow
            r(0) = 2
            r(1) = "Anual"
            dt.Rows.Add(r)

            r = dt.NewRow
            r(0) = 3
            r(1) = "Trimestral"
            dt.Rows.Add(r)

            lkpExpeditionType.DataSource = dt
            lkpExpeditionType.DisplayMember = "Description"
            lkpExpeditionType.ValueMember = "ID"

        End Sub

#End Region

#Region "ItemsEvents"

        ''' <summary>
        ''' Writes all pending grid changes to storage through bkDataSet.Update and then offers to
        ''' close the form.
        ''' </summary>
        Private Sub xFEC61003_Save(xSender As Object, e As ItemClickEventArgs)
            If bEnableEvents Then
                bEnableEvents = False
                Cursor = Cursors.WaitCursor
                Try

                    ' Focus moves to the ribbon first, so any cell editor still open in the grid
                    ' loses focus before the dataset is written.
                    RibbonControl.Focus()

                    bkDataSet.Update()

                    ' Yes closes the form and No keeps it open; a failed Update skips this prompt
                    ' and goes to the error message.
                    If MessageBox.Show("La informacion se grabo sin problema" + vbCrLf +
                                       "Desea regresar al catalogo principal", "AVISO",
                                       MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                        Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show(String.Format("Error al realizar los cambios" + vbNewLine +
                                                  "{0}", ex.Message))
                Finally
                    SetProgramMessage(String.Empty)
                    bEnableEvents = True
                    Cursor = Cursors.Default
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Copies each checked document into the book linked to a serie the user picks. Order of
        ''' checks: something is checked, the user confirms, at least one serie exists, a serie is
        ''' chosen, and the target book has the same TemplateId as "HEC740007". Each failed check
        ''' shows a message and stops.
        ''' </summary>
        Private Sub xFEC61003_MassiveEdit(xSender As Object, e As ItemClickEventArgs)

            If bEnableEvents Then
                bEnableEvents = False
                Cursor = Cursors.WaitCursor
                Try

                    If cgSelection.SelectedCount > 0 Then
                        If MessageBox.Show(
                    "Se realizara la copia los documentos para" + vbCrLf +
                    cgSelection.SelectedCount.ToString() + " de empresas" + vbCrLf +
                    "Desea continuar ?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                            Dim serieBusinessLayer As New CLS_SerieBAL
                            Dim serieInfo As CLS_SerieInfo
                            Dim listSeries As List(Of CLS_SerieInfo)
                            Dim rowcount As Integer
                            Dim bookDocument As CLS_Book_Document

                            ' A list that is Nothing or empty ends here with the "no series"
                            ' message.
                            listSeries = serieBusinessLayer.GetSeries

                            If listSeries IsNot Nothing AndAlso listSeries.Count > 0 Then

                                Using seleccionaserie As New xFrmSimpleLookUpSelector
                                    With seleccionaserie

                                        .InstructionsLabelControl.Text = "Seleccione un serie de la lista"
                                        .LabelControl.Text = "&Serie:"
                                        With .LookUpEdit.Properties
                                            .DataSource = listSeries
                                            .DisplayMember = "Folio"
                                            .ValueMember = "ID"
                                            .Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Folio"))
                                        End With

                                        If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                                            If .LookUpEdit.EditValue IsNot Nothing Then

                                                ' The lookup's ValueMember is "ID", so EditValue
                                                ' holds the serie ID.
                                                Dim serieid As Integer = CInt(.LookUpEdit.EditValue)

                                                serieInfo = serieBusinessLayer.GetSerie(serieid)

                                                Dim bookBusinessLayer As New CLS_Book
                                                ' The target book is the one the chosen serie points
                                                ' to through BookId.
                                                Dim bookInfo As CLS_BookInfo = bookBusinessLayer.GetBook(serieInfo.BookId)

                                                Dim sourceBookInfo As CLS_BookInfo = bookBusinessLayer.GetBook("HEC740007")

                                                ' Copying is allowed only between books with the
                                                ' same TemplateId; otherwise nothing is copied.
                                                If (sourceBookInfo.TemplateId = bookInfo.TemplateId) Then
                                                    splashProgressBar.Visible = True
                                                    splashProgressBar.BringToFront()
                                                    splashProgressBar.Reset()
                                                    ' One step per checked row, so the bar fills
                                                    ' completely even when some rows are skipped.
                                                    splashProgressBar.MaxValue = cgSelection.SelectedCount
                                                    ' Lets the progress bar paint before the loop
                                                    ' starts; guarded handlers stay blocked because
                                                    ' bEnableEvents is False.
                                                    Application.DoEvents()

                                                    'Inicializamos el contador de filas
                                                    rowcount = 0
                                                    'Recorremos los documentos seleccionados
                                                    For iCont As Integer = 0 To cgSelection.SelectedCount - 1
                                                        SetProgramMessage(String.Format("Procesando el documento {0} de {1}", iCont + 1, cgSelection.SelectedCount))
                                                        ' A new document object is built on the source book
                                                        ' for each row, so nothing carries over between
                                                        ' iterations.
                                                        bookDocument = New CLS_Book_Document(sourceBookInfo)
                                                        bookDocument.SetNumDocto(CInt(cgSelection.GetSelectedRow(iCont)("NumDocto")))

                                                        ' Rows that fail ColaboradorIsVigent are not copied
                                                        ' or counted, but the progress bar still steps.
                                                        ' Example: 5 checked with 2 failing ends with the
                                                        ' bar at 5 and rowcount 3.
                                                        If ColaboradorIsVigent(bookDocument.dtEnc.Rows(0)) Then

                                                            ' After the copy, the header row of this same
                                                            ' bookDocument is stamped, its FechaAVigencia is
                                                            ' moved, and then Save is called.
                                                            bookDocument.CopyDocumentTo(bookInfo.Id)

                                                            bookDocument.dtEnc.Rows(0)("FechaUltimaEdicion") = Now

                                                            ' The base date is the stored FechaAVigencia when it
                                                            ' holds a valid date, and Now when it is null or not
                                                            ' a date.
                                                            Dim fechaAvigencia As DateTime = Now
                                                            If Not IsDBNull(bookDocument.dtEnc.Rows(0)("FechaAVigencia")) _
                                                           AndAlso IsDate(bookDocument.dtEnc.Rows(0)("FechaAVigencia")) Then
                                                                fechaAvigencia = CDate(bookDocument.dtEnc.Rows(0)("FechaAVigencia"))
                                                            End If

                                                            ' TipoExpedicion is compared as text. "0" adds 1
                                                            ' month, "1" adds 2, "3" adds 3, and "2" clears the
                                                            ' date to DBNull. Any other value leaves
                                                            ' FechaAVigencia unchanged because there is no Case
                                                            ' Else. AddMonths clamps the day, so the 31st plus
                                                            ' one month lands on the last day of a shorter
                                                            ' month.
                                                            Select Case bookDocument.dtEnc.Rows(0)("TipoExpedicion").ToString()

                                                                Case "0"
                                                                    bookDocument.dtEnc.Rows(0)("FechaAVigencia") = fechaAvigencia.AddMonths(1)

                                                                Case "1"
                                                                    bookDocument.dtEnc.Rows(0)("FechaAVigencia") = fechaAvigencia.AddMonths(2)

                                                                Case "2"
                                                                    bookDocument.dtEnc.Rows(0)("FechaAVigencia") = DBNull.Value

                                                                Case "3"
                                                                    bookDocument.dtEnc.Rows(0)("FechaAVigencia") = fechaAvigencia.AddMonths(3)

                                                            End Select

                                                            ' Each document is saved inside the loop, so
                                                            ' documents saved before an exception stay saved
                                                            ' even though the loop stops.
                                                            bookDocument.Save()
                                                            rowcount += 1

                                                        End If

                                                        splashProgressBar.PerformStep()
                                                        Application.DoEvents()
                                                    Next

                                                    ' The grid is reloaded before the summary so it
                                                    ' shows the saved changes; rowcount counts only the
                                                    ' documents that were copied.
                                                    LoadDataGrid()
                                                    MessageBox.Show(
                                    String.Format("Se actualizaron los datos para {0} documentos", rowcount),
                                    "AVISO", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                Else
                                                    MessageBox.Show(
                                    "Verificar que el libro contable de la fuente y destino correspondan al mismo tipo"
                                )
                                                End If
                                            Else
                                                MessageBox.Show("No se ha seleccionado ninguna serie")
                                            End If
                                        End If
                                    End With
                                End Using
                            Else
                                MessageBox.Show("No existe ningun catalogo de series")
                            End If

                        End If
                    Else
                        MessageBox.Show("No hay datos seleccionados para actualizar")
                    End If

                Catch ex As Exception
                    MessageBox.Show(String.Format("Error al realizar la copia" + vbNewLine +
                                                 "{0}", ex.Message))
                Finally
                    ' Runs on every path, including when the user answers No, so the checked rows
                    ' are always cleared once the handler has run.
                    splashProgressBar.Visible = False
                    cgSelection.ClearSelection()
                    SetProgramMessage(String.Empty)
                    bEnableEvents = True
                    Cursor = Cursors.Default
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Opens the grid's find panel under the same re-entry guard.
        ''' </summary>
        Private Sub xFEC61003_Find(xSender As Object, e As ItemClickEventArgs)
            If bEnableEvents Then
                bEnableEvents = False
                Try
                    SetProgramMessage("Buscando en el catalogo !")
                    BandedGridView.ShowFindPanel()
                Catch excepcion As Exception
                    MessageBox.Show(excepcion.Message)
                Finally
                    SetProgramMessage(String.Empty)
                    Cursor = Cursors.Default
                    bEnableEvents = True
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Opens the grid's print preview under the same re-entry guard.
        ''' </summary>
        Private Sub xFEC61003_PrintPreview(xSender As Object, e As ItemClickEventArgs)
            If bEnableEvents Then
                bEnableEvents = False
                Try
                    SetProgramMessage("Generando vista de impresion !")
                    BandedGridView.ShowPrintPreview()
                Catch excepcion As Exception
                    MessageBox.Show(excepcion.Message)
                Finally
                    SetProgramMessage(String.Empty)
                    Cursor = Cursors.Default
                    bEnableEvents = True
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Hands the grid view to CLS_Excel.ExportAndOpenExcelFile under the same re-entry guard.
        ''' </summary>
        Private Sub xFEC61003_ExportToExcel(xSender As Object, e As ItemClickEventArgs)
            If bEnableEvents Then
                bEnableEvents = False
                Try
                    SetProgramMessage("Generando archivo de Excel !")
                    CLS_Excel.ExportAndOpenExcelFile(BandedGridView)
                Catch excepcion As Exception
                    MessageBox.Show(excepcion.Message)
                Finally
                    SetProgramMessage(String.Empty)
                    Cursor = Cursors.Default
                    bEnableEvents = True
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Toggles all grid groups and updates the button's caption and image to show the next
        ''' action; this handler does not check bEnableEvents.
        ''' </summary>
        Private Sub xFEC61003_ExpandAll(xSender As Object, e As ItemClickEventArgs)

            If expanded = False Then
                BandedGridView.ExpandAllGroups()
                tlExpandAll.LargeImageIndex = 11
                tlExpandAll.Caption = "Colapsar Todo"
                expanded = True
            Else
                BandedGridView.CollapseAllGroups()
                tlExpandAll.LargeImageIndex = 12
                tlExpandAll.Caption = "Expander Todo"
                expanded = False
            End If

        End Sub

        ''' <summary>
        ''' Opens an inline popup editor listing the checked rows. It has no bEnableEvents guard and
        ''' acts only when data is bound, at least one row is checked and the popup item is still
        ''' hidden, so clicking again while the editor is shown does nothing.
        ''' </summary>
        Private Sub xFEC61003_FastEdit(xSender As Object, e As ItemClickEventArgs)
            Try
                Cursor = Cursors.WaitCursor

                ' Hiding the popup item is what marks the editor as closed; while it is visible
                ' this handler skips all work.
                If GridControl.DataSource IsNot Nothing AndAlso cgSelection.SelectedCount > 0 AndAlso splcmRenombrarFormatoImpresion.Visibility = BarItemVisibility.Never Then

                    ' The launching button is hidden and the grid disabled, so the checked rows
                    ' cannot change while the popup is open.
                    tlFastEdit.Visibility = BarItemVisibility.Never

                    Dim bookBusinessLayer As New CLS_Book
                    ' A single document object is pointed at each checked NumDocto in turn instead
                    ' of building one per row.
                    Dim bookDocument As New CLS_Book_Document(bookBusinessLayer.GetBook("HEC740007"))

                    splcmRenombrarFormatoImpresion.Visibility = BarItemVisibility.Always
                    GridControl.Enabled = False

                    tlFastEdit.LargeImageIndex = 15
                    tlFastEdit.Caption = "Guardar"


                    Dim ppcFastEdit As New PopupContainerControl
                    ctrlFacFija = New CTRL_FacFija
                    ctrlFacFija.Dock = DockStyle.Fill
                    ppcFastEdit.Size = New Size(370, 250)
                    ppcFastEdit.Controls.Add(ctrlFacFija)
                    ' A new popup container holding a fresh ctrlFacFija is attached on each open,
                    ' and its Acept and Cancel events are wired to this form.
                    CType(splcmRenombrarFormatoImpresion.Edit, RepositoryItemPopupContainerEdit).PopupControl = ppcFastEdit
                    AddHandler ctrlFacFija.Acept, AddressOf ctrlFacFija_Acept
                    AddHandler ctrlFacFija.Cancel, AddressOf ctrlFacFija_Cancel

                    For index As Integer = 0 To cgSelection.SelectedCount - 1

                        bookDocument.SetNumDocto(CInt(cgSelection.GetSelectedRow(index)("NumDocto")))

                        ' Each checked row adds "[NumDeEmpleado]" from its first detail row,
                        ' joined by CRLF. Example: employees 12 and 40 give "[12]" then "[40]" on
                        ' the next line. Text already in EditValue is kept and appended to.
                        If splcmRenombrarFormatoImpresion.EditValue Is Nothing OrElse
                            String.IsNullOrEmpty(CStr(splcmRenombrarFormatoImpresion.EditValue)) Then
                            splcmRenombrarFormatoImpresion.EditValue = String.Format("[{0}]", bookDocument.dtDet.Rows(0)("NumDeEmpleado"))
                        Else
                            splcmRenombrarFormatoImpresion.EditValue = String.Format("{0}{1}[{2}]", splcmRenombrarFormatoImpresion.EditValue, vbCrLf, bookDocument.dtDet.Rows(0)("NumDeEmpleado"))
                        End If

                    Next

                    ' The finished list is stored and passed to ctrlFacFija as its starting text.
                    txtOldText = CStr(splcmRenombrarFormatoImpresion.EditValue)
                    ctrlFacFija.SetOldText(txtOldText)

                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                ' Closes the splash wait form if it is showing, on both success and error.
                Cursor = Cursors.Default
                If splashProgressBar.IsSplashFormVisible Then
                    splashProgressBar.CloseWaitForm()
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Opens the replace-text popup over the checked rows. It uses the same gating as FastEdit,
        ''' but with splcmFastEditText as the visibility flag.
        ''' </summary>
        Private Sub xFEC61003_FastEditText(xSender As Object, e As ItemClickEventArgs)
            Try
                Cursor = Cursors.WaitCursor

                If GridControl.DataSource IsNot Nothing AndAlso cgSelection.SelectedCount > 0 AndAlso splcmFastEditText.Visibility = BarItemVisibility.Never Then

                    tlFastEditText.Visibility = BarItemVisibility.Never

                    Dim bookBusinessLayer As New CLS_Book
                    Dim bookDocument As New CLS_Book_Document(bookBusinessLayer.GetBook("HEC740007"))

                    splcmFastEditText.Visibility = BarItemVisibility.Always
                    GridControl.Enabled = False

                    tlFastEditText.LargeImageIndex = 15
                    tlFastEditText.Caption = "Guardar"

                    Dim ppcFastEditText As New PopupContainerControl
                    ctrlReemplazarTexto = New CTRL_ReemplazarTexto
                    ctrlReemplazarTexto.Dock = DockStyle.Fill
                    ppcFastEditText.Size = New Size(300, 150)
                    ppcFastEditText.Controls.Add(ctrlReemplazarTexto)
                    CType(splcmFastEditText.Edit, RepositoryItemPopupContainerEdit).PopupControl = ppcFastEditText
                    AddHandler ctrlReemplazarTexto.Acept, AddressOf ctrlReemplazarTexto_Acept
                    AddHandler ctrlReemplazarTexto.Cancel, AddressOf ctrlReemplazarTexto_Cancel

                    ' The control receives the shared check-mark selection, so it works on the
                    ' same rows that are checked in the grid.
                    ctrlReemplazarTexto.GridChekMarkSelection = cgSelection

                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                Cursor = Cursors.Default
                If splashProgressBar.IsSplashFormVisible Then
                    splashProgressBar.CloseWaitForm()
                End If
            End Try
        End Sub

#End Region

    End Class

End Namespace
