' Lists the recurring invoices of the RALVONEX book in a grid with check-mark selection, and turns
' the checked ones into new documents in the book of a series the user picks. UpdateGrid loads the
' header table into _BookDataset and the grid on form load, and reloads it after each generation
' run. GeneraDocto reads the checked rows through _GridBandedCheckMarksSelection, copies each
' document, moves its due date forward by its status, saves it and then clears the selection.
' GeneraFrecuentes and CambiaStatus open popup editors over the same selection, and the remaining
' ribbon handlers search, preview, export or expand the grid. Most handlers use the inherited
' bEnableEvents flag to block re-entry while one is running.
#Region " Imports "

Imports System.Windows.Forms
Imports System.Collections.Generic

Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars

Imports LORVAVEX.MINETRA.CoreFoundation.eBook.Bases
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasEntityObjects
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms.Common.Classes

Imports LORVAVEX.EVRERA.Forms
Imports LORVAVEX.EVRERA.Forms.Generic
Imports DevExpress.XtraGrid.Views.Grid

#End Region ' Imports

Namespace Forms
    Partial Public Class xRALVONEX

        Inherits eBookGeneralRibbonForm

#Region " Variables "

        ' Declaro variable de acceso a la información
        Private _BookDataset As CLS_BookDataset

        ' Declaro objeto de selector de filtros
        Private _GridBandedCheckMarksSelection As GridBandedCheckMarksSelection

        ' Declaro la variable que almacena el texto
        Private _oldText As String

        ' Declaro objeto que almacena el control de facturas fijas
        Private _CTRL_FacturasFijas As CTRL_FacFija

        ' Declaro objeto que almacena el control de buscar y sustituir
        Private _CTRL_ReemplazarTexto As CTRL_ReemplazarTexto

        ' Indica si los grupos del grid se encuentran expandidos
        Private bExpanded As Boolean

#End Region ' Variables 

#Region " Propiedades "

        ''' <summary>
        ''' When set to a non-empty value before the form loads, UpdateGrid lists only that RFC's
        ''' recurring invoices, limited to the five status values it knows.
        ''' </summary>
        Public Property RFC As String

        ''' <summary>
        ''' When greater than zero, it is written into PedidoFolio of every generated document, and
        ''' GeneraDocto then asks no internal-order question for any row.
        ''' </summary>
        Public Property FolioPedido As Integer

#End Region ' Propiedades 

#Region " Métodos "

#Region " Procedimientos "

#Region " Privados "

        ''' <summary>
        ''' Main generation handler. Control passes through nested checks: at least one checked row,
        ''' user confirmation, at least one registered series, a series chosen in the lookup, and
        ''' matching templates. Only then does it loop over the checked rows, and each failed check
        ''' ends with its own message.
        ''' </summary>
        Private Sub GeneraDocto(a As Object, b As ItemClickEventArgs)
            ' Clearing bEnableEvents first means a second click, or any event raised by
            ' Application.DoEvents inside the loop, does nothing until the Finally block sets the
            ' flag back.
            If bEnableEvents Then
                bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor
                Try
                    ' With no checked rows the method jumps straight to the message at the end,
                    ' but the Finally block still runs and clears the selection.
                    If (_GridBandedCheckMarksSelection.SelectedCount > 0) Then
                        If (MessageBox.Show(String.Format("Se generaran {0} documentos, ¿Desea continuar", _GridBandedCheckMarksSelection.SelectedCount), "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then
                            Dim registradas As Integer = 0
                            Dim series As List(Of CLS_SerieInfo) = Nothing
                            Dim pos As Integer = 0
                            Dim serieId As Integer
                            Dim serieObj As CLS_SerieInfo
                            Dim seriesBAL As New CLS_SerieBAL()
                            ' All series are loaded up front to fill the lookup. Only the chosen
                            ' one is read again with GetSerie to find its BookId.
                            series = seriesBAL.GetSeries()

                            If (Not series Is Nothing) AndAlso (series.Count > 0) Then
                                Using seriesLookup As New xFrmSimpleLookUpSelector()
                                    seriesLookup.Text = "Series Registradas"
                                    seriesLookup.StartPosition = FormStartPosition.CenterScreen
                                    seriesLookup.InstructionsLabelControl.Text = "Seleccione la serie para los documentos..."
                                    seriesLookup.LabelControl.Text = "Serie"
                                    ' The lookup shows the Serie text and returns SerieId as its
                                    ' EditValue, which is then passed to GetSerie.
                                    seriesLookup.LookUpEdit.Properties.DataSource = series
                                    seriesLookup.LookUpEdit.Properties.DisplayMember = "Serie"
                                    seriesLookup.LookUpEdit.Properties.ValueMember = "SerieId"
                                    seriesLookup.LookUpEdit.Properties.Columns.Add(New LookUpColumnInfo("Serie"))


                                    ' If the dialog is cancelled nothing is generated and no
                                    ' message is shown. The Using block disposes the lookup form
                                    ' either way.
                                    If (seriesLookup.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
                                        If Not seriesLookup.LookUpEdit.EditValue Is Nothing Then
                                            'Declaro la información
                                            serieId = seriesLookup.LookUpEdit.EditValue
                                            ' serieId is taken from EditValue by implicit
                                            ' conversion, so a value that cannot convert throws
                                            ' and ends in the general error message.
                                            serieObj = seriesBAL.GetSerie(serieId)

                                            Dim book1 As New CLS_Book()
                                            ' bookInfo is the destination book. Its Id is the
                                            ' target of CopyDocumentTo for every document in the
                                            ' loop.
                                            Dim bookInfo As CLS_BookInfo = book1.GetBook(serieObj.BookId)
                                            ' RALVONEX is the recurring-invoice book. Each
                                            ' checked document is loaded from it and copied into
                                            ' the book of the chosen series.
                                            Dim bookSTM As CLS_BookInfo = book1.GetBook(CLS_FacturasFijasBAL.BookName)
                                            Dim facf_book As CLS_BookInfo


                                            facf_book = bookSTM
                                            ' Only a series whose book uses the same template as
                                            ' the RALVONEX book can take the copies. Otherwise
                                            ' nothing is generated and the user is told to capture
                                            ' the invoices manually.
                                            If (bookInfo.TemplateId = facf_book.TemplateId) Then

                                                'Mostramos el control de espera
                                                UltraWaitingForm.Visible = True
                                                ' The waiting control's maximum equals the checked
                                                ' count, and PerformStep runs once per row,
                                                ' including rows that fail validation, so the bar
                                                ' always ends at the maximum.
                                                UltraWaitingForm.BringToFront()
                                                UltraWaitingForm.Reset()
                                                UltraWaitingForm.MaxValue = _GridBandedCheckMarksSelection.SelectedCount
                                                ' Lets the form repaint and show the waiting control
                                                ' before the first document is loaded.
                                                Application.DoEvents()

                                                ' pos indexes the checked rows in selection order,
                                                ' from 0 to SelectedCount minus 1. For three checked
                                                ' rows the messages read "Procesando 1 de 3" to
                                                ' "Procesando 3 de 3".
                                                For pos = 0 To _GridBandedCheckMarksSelection.SelectedCount - 1
                                                    SetProgramMessage(String.Format("Procesando {0} de {1}", pos + 1, _GridBandedCheckMarksSelection.SelectedCount))

                                                    'Declaro e inicializo el objeto
                                                    Dim book As New CLS_Book_Document(facf_book)

                                                    'Instancio el documento a generar
                                                    book.SetNumDocto(_GridBandedCheckMarksSelection.GetSelectedRow(pos)("NumDocto"))

                                                    ' A new document object is built for every row and
                                                    ' loaded by its NumDocto, so header changes never
                                                    ' carry over from one row to the next. bal is only
                                                    ' used when an internal order has to be generated.
                                                    Dim bal As New CLS_FacturasFijasBAL()
                                                    'Recorro las facturas recurrentes para generar las nuevas facturas

                                                    If FolioPedido > 0 AndAlso book.dtEnc.Columns.Contains("PedidoFolio") Then
                                                        ' Taken only when FolioPedido is positive and the
                                                        ' header table has a PedidoFolio column. Otherwise
                                                        ' the branch below decides whether to ask for a new
                                                        ' order.
                                                        book.dtEnc.Rows(0)("PedidoFolio") = FolioPedido
                                                    Else

                                                        ' Rows whose status is P-Pagado or NR-No Renovar get
                                                        ' the information message instead of the question.
                                                        ' In both branches processing continues to
                                                        ' ValidateDocument for the same row.
                                                        If book.dtEnc.Rows(0)("Status").ToString() <> "P-Pagado" AndAlso book.dtEnc.Rows(0)("Status").ToString() <> "NR-No Renovar" Then
                                                            ' The question is asked once per checked row, so
                                                            ' selecting five documents can raise five prompts.
                                                            ' vbYes has the same value as DialogResult.Yes.
                                                            If MessageBox.Show("¿Desea generar un Pedido Interno?", "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = vbYes Then
                                                                ' The order number returned for the source NumDocto
                                                                ' is stored in the header before copying, so it
                                                                ' travels with the new document.
                                                                book.dtEnc.Rows(0)("PedidoFolio") = bal.GeneratePedido(_GridBandedCheckMarksSelection.GetSelectedRow(pos)("NumDocto"))
                                                            End If
                                                        Else
                                                            MessageBox.Show("No es posible generar el documento, validar que la factura recurrente se encuentre ACTIVA", "ATENCIÓN", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                        End If

                                                    End If
                                                    ' PlazoCredito holds the source NumDocto during
                                                    ' validation and copying. Once the save succeeds,
                                                    ' the grid row's PlazoCredito is set back to an
                                                    ' empty string.
                                                    book.dtEnc.Rows(0)("PlazoCredito") = _GridBandedCheckMarksSelection.GetSelectedRow(pos)("NumDocto")
                                                    ' Rows that fail ValidateDocument are skipped
                                                    ' silently: no copy, no save, no count. The progress
                                                    ' bar still advances.
                                                    If ValidateDocument(book.dtEnc.Rows(0)) Then

                                                        'Instacio un documento en base al libro seleccionado
                                                        book.CopyDocumentTo(bookInfo.Id)

                                                        'Actualizamos las variables a generar
                                                        book.dtEnc.Rows(0)("Fecha") = Now

                                                        ' The due-date base defaults to the current time and
                                                        ' is replaced by the stored FecVen only when it
                                                        ' holds a real date. A blank or non-date FecVen
                                                        ' therefore counts from today.
                                                        Dim aux As Date = Now
                                                        If Not IsDBNull(book.dtEnc.Rows(0)("FecVen")) AndAlso
                                                            IsDate(book.dtEnc.Rows(0)("FecVen")) Then
                                                            aux = book.dtEnc.Rows(0)("FecVen")
                                                        End If

                                                        ' The status picks how far FecVen moves. Statuses
                                                        ' not listed here leave FecVen as it was. Fecha has
                                                        ' already been set to now just above.
                                                        Select Case book.dtEnc.Rows(0)("Status").ToString
                                                            Case "P-Pagado"
                                                                ' P-Pagado adds one month. Date.AddMonths clamps to
                                                                ' the month's last day, so a due date of January 31
                                                                ' becomes February 28, or February 29 in a leap
                                                                ' year.
                                                                book.dtEnc.Rows(0)("FecVen") = aux.AddMonths(1)
                                                            Case "A-1 Año"
                                                                ' A-1 Año adds a year, so a due date of March 15
                                                                ' becomes March 15 of the next year.
                                                                book.dtEnc.Rows(0)("FecVen") = aux.AddYears(1)
                                                            Case "NR-No Renovar"
                                                                ' NR-No Renovar leaves the new document with no due
                                                                ' date.
                                                                book.dtEnc.Rows(0)("FecVen") = DBNull.Value
                                                            Case "T-Trimestral"
                                                                ' T-Trimestral adds three months, so a due date of
                                                                ' January 15 becomes April 15.
                                                                book.dtEnc.Rows(0)("FecVen") = aux.AddMonths(3)
                                                            Case "S-Semestral"
                                                                ' S-Semestral adds six months, so a due date of
                                                                ' January 15 becomes July 15.
                                                                book.dtEnc.Rows(0)("FecVen") = aux.AddMonths(6)
                                                        End Select

                                                        ' Fecha and FecVen are set after CopyDocumentTo and
                                                        ' before Save, so Save writes the values held in
                                                        ' dtEnc at this point.
                                                        book.Save()

                                                        Dim rBAL = New CLS_PreguntasRenovacionBAL()
                                                        ' After a successful save, the survey answers stored
                                                        ' for the source NumDocto are deleted.
                                                        rBAL.DeleteEncuestaResp(_GridBandedCheckMarksSelection.GetSelectedRow(pos)("NumDocto"))
                                                        ' Writes through the DataRowView, so the change
                                                        ' shows in the grid row straight away. The whole
                                                        ' grid is reloaded after the loop anyway.
                                                        TryCast(_GridBandedCheckMarksSelection.GetSelectedRow(pos), DataRowView).Item("PlazoCredito") = String.Empty

                                                        ' registradas counts only rows that reached Save, so
                                                        ' the final message can show fewer documents than
                                                        ' were checked.
                                                        registradas += 1
                                                    End If

                                                    'Actualizamos la barra de progreso
                                                    UltraWaitingForm.PerformStep()
                                                    ' Keeps the progress bar and status text painted
                                                    ' between documents while the loop runs on the UI
                                                    ' thread.
                                                    Application.DoEvents()
                                                Next

                                                ' Rebuilds _BookDataset and rebinds the grid so the
                                                ' saved changes are visible. This runs before the
                                                ' Finally block clears the check marks.
                                                UpdateGrid()
                                                ' This summary is skipped if an exception ends the
                                                ' loop early. Documents saved before the exception
                                                ' stay saved.
                                                MessageBox.Show(String.Format("Se registraron {0} documentos satisfactoriamente", registradas), "Listo", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                            Else
                                                ' Reached when the templates differ. No document is
                                                ' touched.
                                                MessageBox.Show("El libro de la serie, no pertenece al tipo de facturación fija. Favor de capturar las facturas manualmente.")
                                            End If
                                        Else
                                            ' Reached when the lookup closed with OK but EditValue
                                            ' is Nothing.
                                            MessageBox.Show("No es posible generar el documento, el libro relacionado a la serie ya cuenta con documentos.")
                                        End If
                                    End If
                                End Using
                            Else
                                ' Reached when GetSeries returns Nothing or an empty list. The
                                ' lookup is never opened.
                                MessageBox.Show("No existen series previamente registradas, es necesario relacionar una serie para poder generar las nuevas facturas")
                            End If
                        End If
                    Else
                        ' Reached when no row is checked, before any confirmation question.
                        MessageBox.Show("No existen facturas sobre las cuales generar nuevas facturas, favor de verificar")
                    End If

                Catch ex As Exception
                    ' Any exception from a lookup, copy, save or deletion stops the loop at that
                    ' row and shows only its message.
                    MessageBox.Show(String.Format("Error: {0}", ex.Message))
                Finally
                    'Ocultamos el control de progreso
                    UltraWaitingForm.Visible = False

                    'Limpiamos el grid de selección
                    _GridBandedCheckMarksSelection.ClearSelection()
                    ' Runs on every path, including the No answer to the confirmation. The
                    ' progress control is hidden and the selection cleared before bEnableEvents is
                    ' restored.
                    SetProgramMessage(String.Empty)
                    bEnableEvents = True
                    Me.Cursor = Cursors.Default
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Opens the grid's find panel. The flag and Finally block follow the same pattern as the
        ''' other ribbon handlers.
        ''' </summary>
        Private Sub BuscarGen(a As Object, b As ItemClickEventArgs)
            If bEnableEvents Then
                bEnableEvents = False
                Try
                    SetProgramMessage("Buscando...")
                    GridView.ShowFindPanel()
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                Finally
                    SetProgramMessage(String.Empty)
                    Me.Cursor = Cursors.Default
                    bEnableEvents = True
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Opens the grid's print preview inside the same guard-and-restore pattern.
        ''' </summary>
        Private Sub PreImpresion(a As Object, b As ItemClickEventArgs)
            If bEnableEvents Then
                bEnableEvents = False
                Try
                    SetProgramMessage("Cargando preimpresión...")
                    GridView.ShowPrintPreview()
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                Finally
                    SetProgramMessage(String.Empty)
                    Me.Cursor = Cursors.Default
                    bEnableEvents = True
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Exports the grid through CLS_Excel and opens the file. Any error appears in a message
        ''' box, and the guard flag is restored in Finally.
        ''' </summary>
        Private Sub ExcelGen(a As Object, b As ItemClickEventArgs)
            If bEnableEvents Then
                bEnableEvents = False
                Try
                    SetProgramMessage("Cargando..")
                    CLS_Excel.ExportAndOpenExcelFile(GridControl)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                Finally
                    SetProgramMessage(String.Empty)
                    Me.Cursor = Cursors.Default
                    bEnableEvents = True
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Toggles on bExpanded, which starts as False, so the first click expands all groups and
        ''' the next collapses them. The caption and image change to match the next action. Unlike
        ''' the other handlers, this one does not check bEnableEvents.
        ''' </summary>
        Private Sub ExpandAll(a As Object, b As ItemClickEventArgs)
            If Not bExpanded Then
                GridView.ExpandAllGroups()
                bbiExpandAll.LargeImageIndex = 11
                bbiExpandAll.Caption = "Comprimir Todo"
                bExpanded = True
            Else
                GridView.CollapseAllGroups()
                bbiExpandAll.LargeImageIndex = 12
                bbiExpandAll.Caption = "Expandir Todo"
                bExpanded = False
            End If
        End Sub

        ''' <summary>
        ''' Prepares the popup editor for recurring-invoice text. It builds the default text from
        ''' the checked rows' products and wires a CTRL_FacFija into the bar item's popup container.
        ''' </summary>
        Private Sub GeneraFrecuentes(a As Object, b As ItemClickEventArgs)
            Try
                Dim book As CLS_Book = Nothing
                Dim doc As CLS_Book_Document = Nothing
                Dim popupContainerControl As PopupContainerControl = Nothing

                'MostVBrar cursor de espera
                Me.Cursor = Cursors.WaitCursor

                'Validamos que las propiedades del grid, traigan la información necesaria
                If Not (GridControl.DataSource Is Nothing) AndAlso _GridBandedCheckMarksSelection.SelectedCount > 0 AndAlso
                    bbiGenerateFrecuentes.Visibility = BarItemVisibility.Never Then

                    'Modificamos la accesibilidad de los botones
                    bbiSearchFrecuentes.Visibility = BarItemVisibility.Never

                    'Inicio el acceso a la información del libro de facturas fijas
                    book = New CLS_Book()

                    'Inicio la información del documento base
                    doc = New CLS_Book_Document(book.GetBook(CLS_FacturasFijasBAL.BookName))

                    'Modificamos la accesibilidad de los botones
                    bbiGenerateFrecuentes.Visibility = BarItemVisibility.Always
                    ' The grid stays disabled while the popup is active, so the selection the text
                    ' was built from cannot change.
                    GridControl.Enabled = False
                    bbiSearchFrecuentes.LargeImageIndex = 15
                    bbiSearchFrecuentes.Caption = "Cancelar Búsqueda"

                    'Inicio la información del control contenedor
                    popupContainerControl = New PopupContainerControl()

                    ' A new control is created on each successful run, and its Acept and Cancel
                    ' events are handled by this form's Acept and Cancel.
                    _CTRL_FacturasFijas = New CTRL_FacFija

                    _CTRL_FacturasFijas.Dock = DockStyle.Fill

                    ' The popup is given a fixed 370 by 250 size, and the control fills it.
                    popupContainerControl.Size = New Drawing.Size(370, 250)
                    popupContainerControl.Controls.Add(_CTRL_FacturasFijas)

                    CType(bbiGenerateFrecuentes.Edit, DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit).PopupControl = popupContainerControl

                    'Declaro el add handler del control de facturas fijas
                    AddHandler _CTRL_FacturasFijas.Acept, AddressOf Acept
                    AddHandler _CTRL_FacturasFijas.Cancel, AddressOf Cancel

                    ' Each checked document is loaded into the same doc object in turn. Only the
                    ' ProdNombre of its first detail row is used.
                    For cont = 0 To _GridBandedCheckMarksSelection.SelectedCount - 1
                        'Actualizamos la información de la selección
                        doc.SetNumDocto(_GridBandedCheckMarksSelection.GetSelectedRow(cont)("NumDocto"))
                        If bbiGenerateFrecuentes.EditValue Is Nothing OrElse String.IsNullOrEmpty(bbiGenerateFrecuentes.EditValue) Then
                            ' The first product sets the text with a trailing period. Later ones
                            ' are appended, so "Hosting" then "Dominio" gives "Hosting.  Y
                            ' Dominio", with double spaces around Y from the format string.
                            bbiGenerateFrecuentes.EditValue = String.Format("{0}.", doc.dtDet.Rows(0)("ProdNombre"))
                        Else
                            bbiGenerateFrecuentes.EditValue = String.Format("{0} {1} {2}", bbiGenerateFrecuentes.EditValue, " Y ", doc.dtDet.Rows(0)("ProdNombre"))
                        End If
                    Next

                    ' The built text is kept in _oldText and handed to the control, so it holds
                    ' the value the editor started with.
                    _oldText = bbiGenerateFrecuentes.EditValue

                    _CTRL_FacturasFijas.SetOldText(_oldText)
                End If

            Catch ex As Exception
                ' Errors are shown as information messages, and the Finally block still resets the
                ' cursor.
                MessageBox.Show(ex.Message, "ATENCIÓN", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                'Modificamos la accesibilidad del cursor
                Me.Cursor = Cursors.Default

                'Si es que hay un proceso divagando (en cuyo caso no debería de ocurrir), entonces lo cerramos
                If UltraWaitingForm.IsSplashFormVisible Then
                    ' Closes the splash wait form only if it is still showing when the handler
                    ' ends.
                    UltraWaitingForm.CloseWaitForm()
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Same flow as GeneraFrecuentes, but it sets up a CTRL_ReemplazarTexto popup for
        ''' search-and-replace over the checked rows.
        ''' </summary>
        Private Sub CambiaStatus(a As Object, b As ItemClickEventArgs)
            Try
                Dim book As CLS_Book = Nothing
                Dim doc As CLS_Book_Document = Nothing
                Dim popupContainerControl As PopupContainerControl = Nothing

                'MostVBrar cursor de espera
                Me.Cursor = Cursors.WaitCursor

                'Validamos que las propiedades del grid, traigan la información necesaria
                If Not (GridControl.DataSource Is Nothing) AndAlso _GridBandedCheckMarksSelection.SelectedCount > 0 AndAlso
                    bbiChangeStatus.Visibility = BarItemVisibility.Never Then

                    'Modificamos la accesibilidad de los botones
                    bbiSearchStatus.Visibility = BarItemVisibility.Never

                    'Inicio el acceso a la información del libro de facturas fijas
                    book = New CLS_Book()

                    'Inicio la información del documento base
                    doc = New CLS_Book_Document(book.GetBook(CLS_FacturasFijasBAL.BookName))

                    'Modificamos la accesibilidad de los botones
                    bbiChangeStatus.Visibility = BarItemVisibility.Always
                    ' The grid is disabled while the replace popup is open, so the selection
                    ' passed to the control stays fixed.
                    GridControl.Enabled = False
                    bbiSearchStatus.LargeImageIndex = 15
                    bbiSearchStatus.Caption = "Cancelar Búsqueda"

                    'Inicio la información del control contenedor
                    popupContainerControl = New PopupContainerControl()

                    ' A new replace control is created on each successful run, and its events go
                    ' to Acceptc and Cancelr.
                    _CTRL_ReemplazarTexto = New CTRL_ReemplazarTexto

                    _CTRL_ReemplazarTexto.Dock = DockStyle.Fill

                    ' The replace popup is given a fixed 300 by 150 size, smaller than the
                    ' recurring-invoice popup.
                    popupContainerControl.Size = New Drawing.Size(300, 150)
                    popupContainerControl.Controls.Add(_CTRL_ReemplazarTexto)

                    CType(bbiChangeStatus.Edit, DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit).PopupControl = popupContainerControl

                    'Declaro el add handler del control de reemplazo de texto
                    AddHandler _CTRL_ReemplazarTexto.Acept, AddressOf Acceptc
                    AddHandler _CTRL_ReemplazarTexto.Cancel, AddressOf Cancelr
                    ' The control gets the form's own selection object rather than a copy of the
                    ' rows, so it works on whatever is checked in the grid.
                    _CTRL_ReemplazarTexto.GridChekMarkSelection = _GridBandedCheckMarksSelection

                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message, "ATENCIÓN", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                'Modificamos la accesibilidad del cursor
                Me.Cursor = Cursors.Default

                'Si es que hay un proceso divagando (en cuyo caso no debería de ocurrir), entonces lo cerramos
                If UltraWaitingForm.IsSplashFormVisible Then
                    UltraWaitingForm.CloseWaitForm()
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Runs when the form loads and again after each generation run. Every call replaces
        ''' _BookDataset, so earlier references to its header table go stale.
        ''' </summary>
        Private Sub UpdateGrid() Handles MyBase.Load
            SetProgramMessage("Cargando información...")

            'Inicio la información del source 
            _BookDataset = New CLS_BookDataset(CLS_FacturasFijasBAL.BookName, String.Empty)

            Dim oBAL As New CLS_FacturasFijasBAL

            ' RFC can be Nothing, empty, or a value. Only a non-empty value builds a query. The
            ' other two cases pass Nothing to GetFacturasFijas.
            If RFC IsNot Nothing Then

                If Not String.IsNullOrEmpty(RFC) Then
                    'Obtenemos el nombre del encabezado
                    Dim book As CLS_Book = New CLS_Book()

                    ' The header table name is read from the RALVONEX book definition, so the
                    ' query follows that book's table.
                    Dim htable = book.GetBook(CLS_FacturasFijasBAL.BookName).HeaderTableName

                    'Obtenemos los datos necesarios para el documento
                    _BookDataset.HeaderTable = oBAL.GetFacturasFijas(String.Format("SELECT * FROM {0} O WHERE O.RFC = '{1}' AND (O.Status ='P-Pagado' OR O.Status = 'NR-No Renovar' OR O.Status = 'T-Trimestral' OR O.Status = 'S-Semestral' OR O.Status = 'A-1 Año') ", htable, RFC.Replace("'", "''")))
                Else
                    ' An empty RFC is treated the same as an unset one.
                    _BookDataset.HeaderTable = oBAL.GetFacturasFijas(Nothing)
                End If
            Else
                _BookDataset.HeaderTable = oBAL.GetFacturasFijas(Nothing)
            End If

            ' Binds the grid straight to the new header table, then refreshes it so the rows
            ' appear at once.
            GridControl.DataSource = _BookDataset.HeaderTable
            GridControl.RefreshDataSource()
            GridView.BestFitColumns()
            ' Column widths are fitted first, and automatic width is then turned off so the fitted
            ' widths stay and the grid can scroll sideways.
            GridView.OptionsView.ColumnAutoWidth = False
            ' The Cliente column is widened after the best fit, so its 600-pixel width wins over
            ' the fitted value.
            colCliente.Width = 600
        End Sub

#End Region ' Procedimientos - Privados

#End Region ' Procedimientos 

#End Region ' Métodos

    End Class

End Namespace
