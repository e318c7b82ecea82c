' Presents grid rows carrying RecordNumber and Serie columns with check-mark selection, and offers
' ribbon actions to start a new operation, show a document, quick-print it or edit its addenda.
' Load sets the caption, applies configuration and permissions, fills the grid through
' cargarSeries, attaches the check-mark selection to GridView and restores the saved grid layout;
' closing saves that layout again. The info, print and addenda actions read RecordNumber and Serie
' from the single checked row, resolve the series through CLS_SerieBAL and the operation through
' CLS_OperacionBAL, then hand both to a dialog or helper. Each of them clears the selection when
' it finishes.
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports LORVAVEX.MINETRA.ENT
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.ENT
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms.Methods

Partial Public Class xFEC501010
    Inherits eBookGeneralRibbonForm

#Region "Inicio Documento"

    Friend WithEvents Q As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents R As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents S As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents T As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents U As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents V As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents W As DevExpress.XtraBars.BarSubItem
    Friend WithEvents X As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Y As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Z As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents aa As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ba As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ca As DevExpress.XtraBars.BarButtonItem
    Private WithEvents da As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents ea As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents fa As DevExpress.XtraBars.BarButtonItem
#End Region

#Region "Inicio: Propiedades"
    ''' <summary>
    ''' ViewOperation, ViewSeries and FieldOperation are plain pass-through accessors over private
    ''' backing fields; none of them is read by the code here.
    ''' </summary>
    Public Property ViewOperation As String
        Get
            Return _viewOperation
        End Get
        Set(value As String)
            _viewOperation = value
        End Set
    End Property

    Public Property ViewSeries As String
        Get
            Return _viewSeries
        End Get
        Set(value As String)
            _viewSeries = value
        End Set
    End Property

    Public Property FieldOperation As String
        Get
            Return _fieldOperation
        End Get
        Set(value As String)
            _fieldOperation = value
        End Set
    End Property
#End Region

#Region "Menu Ventana"

    ''' <summary>
    ''' Starts a new operation for the first emission document type whose TipoOperacion is Factura,
    ''' then clears the checks and reloads the grid so the new record can appear.
    ''' </summary>
    Private Sub InitializeNew(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Dim lCatId As String = String.Empty
        ' If no emission type matches, lCatId stays empty and the empty string is passed on as the
        ' category id.
        For Each oTipoCOmprobante As CLS_TipoComprobanteInfo In New CLS_TipoComprobanteBAL().GetTiposComprobanteParaEmision
            If oTipoCOmprobante.TipoOperacion = (TipoOperacion.Factura) Then
                lCatId = oTipoCOmprobante.Id.ToString()
                Exit For
            End If
        Next oTipoCOmprobante
        ModGlobal.PerformMenuNuevaOperacionClick(lCatId, String.Empty)
        Me.checkMarksSelection.ClearSelection()
        cargarSeries()
    End Sub

    ''' <summary>
    ''' Any exception while saving the layout is swallowed so a layout problem can never cancel or
    ''' interrupt the form closing.
    ''' </summary>
    Private Sub SaveGridLayout(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Call SaveDevexpressLayout(Me, GridView)
        Catch ex As Exception
            ' Do Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here: permissions and series are loaded before the check-mark selection is
    ''' bound to GridView, and the saved layout is restored only after the per-column filter
    ''' settings are applied.
    ''' </summary>
    Private Sub frm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        FormNameBarStaticItem.Caption = Me.Name
        loadFieldsGeneralConfig()
        SetPermissions()
        cargarSeries()
        ' checkMarksSelection is the shared selection state that every row action reads and
        ' clears; it must exist before any ribbon action runs.
        checkMarksSelection = New GridCheckMarksSelection(Me.GridView)
        XtraProgressControl.Visible = False
        GridView.ShowFindPanel()
        ShowProgressControlEvent()
        ' Sets every column's auto-filter row to match by substring, so typing "12" matches both
        ' 120 and 312.
        For i As Integer = 0 To Convert.ToInt32(GridView.Columns.Count) - 1 Step 1
            GridView.Columns(i).OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains
        Next
        Call RestoreDevexpressLayout(Me, GridView)
    End Sub

    ''' <summary>
    ''' Opens the document dialog for exactly one checked row: zero checks shows a notice, two or
    ''' more show a notice and clear the checks, and one check proceeds.
    ''' </summary>
    Private Sub InitializeInfo(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Try
            If checkMarksSelection.SelectedCount = 0 Then
                MessageBox.Show(
                    "Debe seleccionar un elemento para ver su información.",
                    "Aviso", MessageBoxButtons.OK,
                    MessageBoxIcon.Information)
            Else
                If checkMarksSelection.SelectedCount > 1 Then
                    MessageBox.Show(
                        String.Format(
                            "Solo puede seleccionar un elemento para ver su información [{0}].",
                            "1"), "Aviso", MessageBoxButtons.OK,
                        MessageBoxIcon.Information)
                    checkMarksSelection.ClearSelection()
                    Exit Sub
                End If

                If checkMarksSelection.SelectedCount > 0 Then
                    ' The checked row is read as a DataRowView, so the grid source must expose
                    ' RecordNumber as an integer-convertible value and Serie as text.
                    Dim recordNumber As Integer = CInt(TryCast(checkMarksSelection.GetSelectedRow(0), DataRowView)("RecordNumber"))
                    Dim recordSerie As String = CStr(TryCast(checkMarksSelection.GetSelectedRow(0), DataRowView)("Serie"))
                    Dim oSerie As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie(recordSerie)
                    Call New CLS_OperacionBAL().GetOperacion(oSerie, recordNumber)
                    ' The dialog opens only when the resolved series has a positive BookId; a
                    ' series with BookId 0 or less leaves the selection untouched and nothing is
                    ' shown.
                    If Not (oSerie.BookId <= 0) Then
                        ' The dialog is modal, so the selection is cleared and the grid reloaded
                        ' only after it closes, picking up any changes made inside it.
                        Call New xFEC501011 With {.BookId = oSerie.BookId, .DocumentNumber = recordNumber, .OnlyOneDocument = True}.ShowDialog()
                        Me.checkMarksSelection.ClearSelection()
                        cargarSeries()
                    End If
                End If
            End If
        Catch exs As System.Exception
            MessageBox.Show(exs.Message & "")
        End Try
    End Sub

    ''' <summary>
    ''' Quick print follows the same one-row rule as the info action, but shows a progress control
    ''' and opens the preview selector for the resolved operation instead of a dialog.
    ''' </summary>
    Private Sub InitializeFastPrint(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles XtraPrintExcel.ItemClick

        Try
            Dim oBAL As New CLS_OperacionBAL()
            Dim oSerieBAL As New CLS_SerieBAL()
            Dim oTipoComprobanteBAL As New CLS_TipoComprobanteBAL

            ' Visibilidad del XtraProgressControl.
            XtraProgressControl.Visible = True
            XtraProgressControl.BringToFront()
            XtraProgressControl.Reset()
            ' MaxValue equals the checked count, and one PerformStep runs after the preview, so
            ' with one checked row the bar goes from 0 to full.
            XtraProgressControl.MaxValue = checkMarksSelection.SelectedCount
            ' DoEvents lets the progress control repaint before the series and operation lookups
            ' block the UI thread.
            Application.DoEvents()

            ' Selección válida.
            If checkMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("Debe seleccionar un elemento para su impresión.",
                                "Aviso",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)
                ' Exit Sub inside Try still runs the Finally block, which hides the progress
                ' control and clears the selection.
                Exit Sub
            End If

            ' Impresión Rápida sólo puede ser hecha para 1 documento a la vez.
            If checkMarksSelection.SelectedCount > 1 Then
                MessageBox.Show(String.Format("Solo puede seleccionar un elemento para su impresión rápida [{0}].", "1"),
                                "Note",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)
                Me.checkMarksSelection.ClearSelection()
                Exit Sub
            End If

            If checkMarksSelection.SelectedCount > 0 Then
                Dim oSerie As CLS_SerieInfo
                Dim oTipoComprobante As CLS_TipoComprobanteInfo
                Dim recordNumber As String = CStr(TryCast(checkMarksSelection.GetSelectedRow(0), DataRowView)("RecordNumber"))
                Dim recordSerie As String = CStr(TryCast(checkMarksSelection.GetSelectedRow(0), DataRowView)("Serie"))
                oSerie = oSerieBAL.GetSeriesBySerie(recordSerie)
                ' The document type comes from the series' OperationType and is attached to the
                ' operation, so the preview selector receives a consistent operation, series and
                ' type.
                oTipoComprobante = oTipoComprobanteBAL.GetTipoComprobante(oSerie.OperationType)
                Dim oOperacion As CLS_OperacionInfo = oBAL.GetOperacion(oSerie, CInt(recordNumber))
                ' The loaded operation's InvoiceDate is replaced with the current time before
                ' previewing, so the preview shows the print moment rather than the stored date.
                oOperacion.InvoiceDate = Now()
                oOperacion.TipoComprobante = oTipoComprobante
                CLS_FacturaPreview.ShowPreviewSelector(oOperacion, oSerie, oTipoComprobante)
                XtraProgressControl.PerformStep()
                Application.DoEvents()
            Else
                MessageBox.Show("Debe seleccionar un elemento para su impresión rápida.")
            End If
            ' Visibilidad del XtraProgressControl.
            XtraProgressControl.Visible = False
            Me.checkMarksSelection.ClearSelection()
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al imprimir documento{0}", ex.Message))
        Finally
            ' Visibilidad del XtraProgressControl.
            XtraProgressControl.Visible = False
            ' The Finally block repeats the hide-and-clear so the progress control is removed even
            ' when the lookup or preview throws.
            Me.checkMarksSelection.ClearSelection()
        End Try
    End Sub

    Private Sub InitializeSpreadSheet(ByVal sender As Object, ByVal e As ItemClickEventArgs)

        ' bEnableEvents acts as a re-entry guard: a second click while an edit is in progress
        ' returns at once instead of opening another form.
        If Not bEnableEvents Then Return

        bEnableEvents = False
        Me.Cursor = Cursors.WaitCursor
        Try
            If checkMarksSelection.SelectedCount = 0 Then
                MessageBox.Show(
                        "Debe seleccionar un elemento para su edición.",
                        "Aviso", MessageBoxButtons.OK,
                        MessageBoxIcon.Information)
                Exit Sub
            End If
            If checkMarksSelection.SelectedCount > 1 Then
                MessageBox.Show(
                        String.Format(
                            "Solo puede seleccionar un elemento para edición [{0}].", "1"),
                        "Note", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.checkMarksSelection.ClearSelection()
                Exit Sub
            End If

            ' Like the other actions, only a single checked row gets this far; its series,
            ' document type and operation are resolved before the addenda lookup.
            If Not checkMarksSelection Is Nothing AndAlso checkMarksSelection.SelectedCount > 0 Then
                Dim recordNumber As Integer = CInt(TryCast(checkMarksSelection.GetSelectedRow(0), DataRowView)("RecordNumber"))
                Dim recordSerie As String = CStr(TryCast(checkMarksSelection.GetSelectedRow(0), DataRowView)("Serie"))

                Dim oSerie As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie(recordSerie)

                Dim oOperacion As CLS_OperacionInfo
                Dim oTipoComprobante As CLS_TipoComprobanteInfo = New CLS_TipoComprobanteBAL().GetTipoComprobante(oSerie.OperationType)

                oOperacion = New CLS_OperacionBAL().GetOperacion(oSerie, recordNumber)
                oOperacion.TipoComprobante = oTipoComprobante

                '' Load About that document if having an AddendaInfo Trigger ''
                Dim oAddenda As CLS_AddendaInfo = CLS_Addenda.SelectAddenda(oOperacion.Receptor.Rfc,
                    CStr(CInt(oOperacion.TipoComprobante.TipoOperacion)),
                    oOperacion.NumeroOrden)

                ' The addenda is chosen by the receptor's RFC, the document type's TipoOperacion
                ' as its integer value in text, and the operation's order number; the operation
                ' and that addenda are then passed to the edit form.
                CLS_Addenda.PerformAddendaEditForm(oOperacion, oAddenda)

            Else
                MessageBox.Show("Debe seleccionar un elemento para continuar.")
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Información Suplementaria{0}", ex.Message))
        Finally
            Me.checkMarksSelection.ClearSelection()
            ' Restoring the flag and cursor in Finally means every exit path, including the early
            ' selection checks, re-enables the action.
            bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

End Class
