' Shows the fixed invoices (facturas fijas) of a book in a banded ribbon grid, with handlers to
' add, edit, delete, refresh and close. The Load handler runs setup once: it restores or creates
' the grid layout file, checks that series exist, verifies the fixed invoices, fills the grid,
' attaches check-mark selection and reads the detail template id from the general configuration.
' The add and edit handlers open a modal detail form for the book and refresh the grid only when
' it returns OK. The shared flag bEnableEvents is cleared while a handler runs and restored in its
' Finally, so clicks that arrive meanwhile are ignored.
Imports LORVAVEX.EVRERA
Imports LORVAVEX.MINETRA
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

Namespace Forms
Partial Public Class xRALVONEX
    Inherits WinForms.eBookGeneralRibbonForm

    Friend WithEvents sa As Global.DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ta As Global.DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ua As Global.DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents va As Global.DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents wa As Global.DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn

    ''' <summary>
    ''' Book dataset that CloseCatalog pushes to storage with Update before asking whether to exit.
    ''' </summary>
    Private dsFacturasFijas As CoreFoundation.eBook.BusinessLayer.CLS_BookDataset
    Private oBandedCheckMarks As WinForms.Common.GridBandedCheckMarksSelection
    ''' <summary>
    ''' Path of the grid layout XML, read during load and written again on every closing.
    ''' </summary>
    Private sLayoutFilePath As String
    ''' <summary>
    ''' Template id from the general configuration; only values above zero are passed to the detail
    ''' form, so zero leaves that form's own default view.
    ''' </summary>
    Private nIdVistaFacturasFijas As Integer
    Private sHeaderTableName As String
    Private oGridCheckMarks As WinForms.Common.GridCheckMarksSelection
    Private Ga As String
    Private Ha As Integer

    ''' <summary>
    ''' Refreshes without checking bEnableEvents, so it can run while another handler is busy;
    ''' errors appear as an information box and the cursor is reset in Finally.
    ''' </summary>
    Private Sub Reload(ByVal sender As Object, ByVal e As EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Try
            Me.LoadFacturasFijas()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Aviso del Sistema", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Only reloads the grid; no detail form is opened here.
    ''' </summary>
    Private Sub xRALVONEX_AddButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Me.RefreshFacturasFijas()
    End Sub

    Private Sub Form_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Saving on every close keeps the user's column and band changes, which the load handler
        ' restores on the next open.
        Me.FacturasFijasBandedGridView.SaveLayoutToXml(sLayoutFilePath)
    End Sub

    Private Sub GeneralForm_AfterLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clearing bStart first makes the setup run only on the first Load, even if that load
        ' fails partway.
        If Me.bStart Then
            Me.bStart = False
            If Me.bEnableEvents Then
                Me.bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor
                ' Lets the wait cursor and pending paints appear before the slow setup starts.
                Application.DoEvents()
                Me.FormNameBarStaticItem.Caption = MyBase.Name
                Me.UserNameBarStaticItem.Caption = String.Empty
                Try
                    Me.Show()
                    MyBase.Size = New Size(790, 580)
                    ' The first open writes the default layout so a file exists; later opens
                    ' restore whatever was saved at the last close.
                    If System.IO.File.Exists(Me.sLayoutFilePath) Then
                        Me.FacturasFijasBandedGridView.RestoreLayoutFromXml(Me.sLayoutFilePath)
                    Else
                        Me.FacturasFijasBandedGridView.SaveLayoutToXml(Me.sLayoutFilePath)
                    End If
                    Dim series = (New CLS_SerieBAL).GetSeries()
                    ' The rest of the setup runs only when at least one series exists; otherwise a
                    ' message is shown and the grid stays unconfigured and empty.
                    If series IsNot Nothing AndAlso series.Count > 0 Then
                        Dim facturasFijas As New CLS_FacturasFijasBAL
                        Me.SetProgramMessage("")
                        facturasFijas.VerifyFacturasFijas()
                        ' The grid is configured and filled before the check-mark selection
                        ' objects are attached to the view.
                        Me.ConfigureGrid()
                        Me.RefreshFacturasFijas()
                        Me.oBandedCheckMarks = New WinForms.Common.GridBandedCheckMarksSelection(Me.FacturasFijasBandedGridView)
                        Dim config As CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo = (New CLS_GeneralConfigBAL With {.ConnectionString = [GLOBAL].CONFIG.SystemConnectionString}).LoadGeneralConfiguracion()
                        ' Stored here before ApplyTemplateView runs; the add and edit handlers
                        ' read it later.
                        Me.nIdVistaFacturasFijas = config.IdVistaFacturasFijas
                        Me.ApplyTemplateView()
                        Dim book As CoreFoundation.eBook.EntityObjects.CLS_BookInfo = (New CoreFoundation.eBOOK.BusinessLayer.CLS_Book).GetBook("")
                        Me.sHeaderTableName = book.HeaderTableName
                        ' A positive FolioPedido changes the caption of the action button.
                        If Me.FolioPedido > 0 Then
                            Me.AccionBarButtonItem.Caption = ""
                        End If
                        ' A banded grid view is also a GridView, so the cast lets a second
                        ' check-mark helper attach to the same view as the banded one.
                        Me.oGridCheckMarks = New WinForms.Common.GridCheckMarksSelection(CType(Me.FacturasFijasBandedGridView, DevExpress.XtraGrid.Views.Grid.GridView))
                    Else
                        MessageBox.Show("")
                    End If
                Catch ex As Exception
                    MessageBox.Show(String.Format("", ex.Message))
                Finally
                    Me.SetProgramMessage(String.Empty)
                    Me.bEnableEvents = True
                    Me.Cursor = Cursors.Default
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the detail form without a DocumentNumber, so it starts a new single document; the grid
    ''' is reloaded only when the dialog returns OK.
    ''' </summary>
    Private Sub MoveUp(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Me.SetProgramMessage("Actualizando datos...")
                Dim nId = (New CoreFoundation.eBOOK.BusinessLayer.CLS_Book).GetId("")
                Dim frmFacturasFijasDetalle As New WinForms.eBook.xEBC110014
                With frmFacturasFijasDetalle
                    .BookId = nId
                    .OnlyOneDocument = True
                End With
                ' The Using block disposes the modal form once ShowDialog returns, on every path.
                Using frmFacturasFijasDetalle
                    frmFacturasFijasDetalle.WindowState = FormWindowState.Maximized
                    If Me.nIdVistaFacturasFijas > 0 Then
                        frmFacturasFijasDetalle.TemplateId = Me.nIdVistaFacturasFijas
                    End If
                    If frmFacturasFijasDetalle.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        Me.RefreshFacturasFijas()
                    End If
                End Using
            Catch ex As Exception
                MessageBox.Show(String.Format("Error al realizar alta de factura fija. {0}", ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Edits the focused row; with no focused row nothing happens, but cursor and flag are still
    ''' reset in Finally.
    ''' </summary>
    Private Sub MoveDown(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Dim departamentoRowPosition As Integer
                If Not Me.FacturasFijasBandedGridView.GetFocusedRow Is Nothing Then
                    ' The row's NumDocto becomes the document to open, e.g. a focused row with
                    ' NumDocto 1042 opens document 1042; a null cell fails the Integer cast and is
                    ' reported through the Catch.
                    departamentoRowPosition = CType(Me.FacturasFijasBandedGridView.GetFocusedRowCellValue(Me.NumDoctoBandedGridColumn), Integer)
                    Dim nId = (New CoreFoundation.eBOOK.BusinessLayer.CLS_Book).GetId("")
                    Dim frmFacturaFijaDetalle As New WinForms.eBook.xEBC110014
                    With frmFacturaFijaDetalle
                        .BookId = nId
                        .OnlyOneDocument = True
                        .DocumentNumber = departamentoRowPosition
                    End With
                    Using frmFacturaFijaDetalle
                        If Me.nIdVistaFacturasFijas > 0 Then
                            frmFacturaFijaDetalle.TemplateId = Me.nIdVistaFacturasFijas
                        End If
                        frmFacturaFijaDetalle.WindowState = FormWindowState.Maximized
                        If frmFacturaFijaDetalle.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                            Me.RefreshFacturasFijas()
                        End If
                    End Using
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Error al editar factura fija. {0}", ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation showing the NumDocto, then deletes that document from the book and
    ''' reloads the grid; answering No leaves everything unchanged.
    ''' </summary>
    Private Sub SoftDelRecord(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Dim departamentoRowPosition As Integer
                If Not Me.FacturasFijasBandedGridView.GetFocusedRow Is Nothing Then
                    departamentoRowPosition = CType(Me.FacturasFijasBandedGridView.GetFocusedRowCellValue(Me.NumDoctoBandedGridColumn), Integer)
                    If MessageBox.Show(String.Format("Esta acción eliminará [{0}]. ¿Desear continuar?", departamentoRowPosition), "Eliminar...", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        Me.SetProgramMessage("Eliminando registro...")
                        Dim booksAccount = (New CoreFoundation.eBOOK.BusinessLayer.CLS_Book).GetBook("")
                        Dim bookDocumento As New CoreFoundation.eBook.BusinessLayer.CLS_Book_Document(booksAccount)
                        ' The document object must be pointed at the number before Delete, which
                        ' acts on the number set here.
                        bookDocumento.SetNumDocto(departamentoRowPosition)
                        Me.SetProgramMessage("Eliminando registro...")
                        bookDocumento.Delete()
                        ' Shown only when Delete returns without throwing; an exception skips this
                        ' and the refresh and goes to the error box.
                        MessageBox.Show("Factura fija eliminada.", "Eliminar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.RefreshFacturasFijas()
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Error al eliminar factura fija. {0}", ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Saves pending dataset changes and then asks whether to close the form.
    ''' </summary>
    Private Sub CloseCatalog(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                ' Moving focus to the ribbon takes it off the grid before the dataset is updated.
                Me.RibbonControl.Focus()
                ' Update runs before the question, so changes are saved even when the user answers
                ' No.
                Me.dsFacturasFijas.Update()
                If MessageBox.Show("Desea salir del catálogo?", "Salir...", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                    ' Closing raises FormClosing, which saves the grid layout.
                    Me.Close()
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Error al cerrar catálogo de Facturas Fijas. {0}", ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
End Class
End Namespace
