<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC500011
    Inherits DevExpress.XtraEditors.XtraForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC500011))
        Me.SmallImages = New DevExpress.Utils.ImageCollection()
        Me.HeaderPanel = New DevExpress.XtraEditors.PanelControl()
        Me.BodyPanel = New DevExpress.XtraEditors.PanelControl()
        Me.grdOperaciones = New DevExpress.XtraGrid.GridControl()
        Me.gvOperaciones = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn6 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn11 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn5 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn7 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn8 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCFDI_UUID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCFDS_Status = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colProcFolio = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn28 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.bcmOperations = New DevExpress.XtraBars.BarManager()
        Me.barMain = New DevExpress.XtraBars.Bar()
        Me.btnInsert = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.miDeleteOperacion = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnPrint = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.miEditAddenda = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.miCancelarDocumento = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.bbiExit = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.barStatus = New DevExpress.XtraBars.Bar()
        Me.bsiStatus = New DevExpress.XtraBars.BarStaticItem()
        Me.bsiVersion = New DevExpress.XtraBars.BarStaticItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.bsiRecordsCount = New DevExpress.XtraBars.BarStaticItem()
        Me.RepositoryItemProgressBar2 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.NavBarFilter = New DevExpress.XtraNavBar.NavBarControl()
        Me.grpFilters = New DevExpress.XtraNavBar.NavBarGroup()
        Me.GroupControlContainer1 = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.btnApplyFilter = New DevExpress.XtraEditors.SimpleButton()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection()
        Me.cboOperationTypes = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.cboRegions = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.NavBarItem1 = New DevExpress.XtraNavBar.NavBarItem()
        Me.grpInfo = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.INFO_TB_INDIV_DivisionesCount = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.NavBarGroup1 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.ProgressX1 = New LORVAVEX.MINETRA.WinForms.XtraProgressControl()
        Me.dlfSkin = New DevExpress.LookAndFeel.DefaultLookAndFeel()
        CType(Me.SmallImages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BodyPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BodyPanel.SuspendLayout()
        CType(Me.grdOperaciones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvOperaciones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bcmOperations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NavBarFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NavBarFilter.SuspendLayout()
        Me.GroupControlContainer1.SuspendLayout()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboOperationTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRegions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'SmallImages
        '
        Me.SmallImages.ImageSize = New System.Drawing.Size(32, 32)
        Me.SmallImages.ImageStream = CType(resources.GetObject("SmallImages.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.SmallImages.Images.SetKeyName(0, "eFactura_StatusPendiente.ico")
        Me.SmallImages.Images.SetKeyName(1, "eFactura_StatusCancelado.ico")
        Me.SmallImages.Images.SetKeyName(2, "eFactura_StatusDesconocido.ico")
        Me.SmallImages.Images.SetKeyName(3, "ClientInfo_16x16.gif")
        Me.SmallImages.Images.SetKeyName(4, "DocumentInfo_16x16.gif")
        Me.SmallImages.Images.SetKeyName(5, "MessagesRead_16x16.gif")
        Me.SmallImages.Images.SetKeyName(6, "Attachments_24x24.png")
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 54)
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.Size = New System.Drawing.Size(644, 33)
        Me.HeaderPanel.TabIndex = 0
        Me.HeaderPanel.Visible = False
        '
        'BodyPanel
        '
        Me.BodyPanel.Controls.Add(Me.ProgressX1)
        Me.BodyPanel.Controls.Add(Me.grdOperaciones)
        Me.BodyPanel.Controls.Add(Me.NavBarFilter)
        Me.BodyPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BodyPanel.Location = New System.Drawing.Point(0, 87)
        Me.BodyPanel.Name = "BodyPanel"
        Me.BodyPanel.Size = New System.Drawing.Size(644, 350)
        Me.BodyPanel.TabIndex = 1
        '
        'grdOperaciones
        '
        Me.grdOperaciones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdOperaciones.Location = New System.Drawing.Point(205, 2)
        Me.grdOperaciones.MainView = Me.gvOperaciones
        Me.grdOperaciones.MenuManager = Me.bcmOperations
        Me.grdOperaciones.Name = "grdOperaciones"
        Me.grdOperaciones.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEdit1})
        Me.grdOperaciones.Size = New System.Drawing.Size(437, 346)
        Me.grdOperaciones.TabIndex = 1
        Me.grdOperaciones.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvOperaciones})
        '
        'gvOperaciones
        '
        Me.gvOperaciones.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn6, Me.GridColumn11, Me.GridColumn1, Me.GridColumn2, Me.GridColumn3, Me.GridColumn4, Me.GridColumn5, Me.GridColumn7, Me.GridColumn8, Me.colCFDI_UUID, Me.colCFDS_Status, Me.colProcFolio, Me.GridColumn28})
        Me.gvOperaciones.CustomizationFormBounds = New System.Drawing.Rectangle(424, 261, 216, 178)
        Me.gvOperaciones.GridControl = Me.grdOperaciones
        Me.gvOperaciones.GroupPanelText = "Info por región"
        Me.gvOperaciones.Name = "gvOperaciones"
        Me.gvOperaciones.OptionsView.ShowFooter = True
        Me.gvOperaciones.OptionsView.ShowGroupPanel = False
        '
        'GridColumn6
        '
        Me.GridColumn6.Caption = "Estatus"
        Me.GridColumn6.FieldName = "EstatusImagen"
        Me.GridColumn6.Name = "GridColumn6"
        Me.GridColumn6.OptionsColumn.AllowEdit = False
        Me.GridColumn6.OptionsColumn.AllowFocus = False
        Me.GridColumn6.OptionsColumn.ReadOnly = True
        Me.GridColumn6.Visible = True
        Me.GridColumn6.VisibleIndex = 0
        Me.GridColumn6.Width = 32
        '
        'GridColumn11
        '
        Me.GridColumn11.Caption = "#"
        Me.GridColumn11.FieldName = "#"
        Me.GridColumn11.Name = "GridColumn11"
        Me.GridColumn11.OptionsColumn.AllowEdit = False
        Me.GridColumn11.OptionsColumn.AllowFocus = False
        Me.GridColumn11.OptionsColumn.ReadOnly = True
        Me.GridColumn11.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "#", "{0}")})
        Me.GridColumn11.Visible = True
        Me.GridColumn11.VisibleIndex = 1
        Me.GridColumn11.Width = 25
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "Fecha"
        Me.GridColumn1.DisplayFormat.FormatString = "{0:dd/MM/yyyy HH:mm:ss}"
        Me.GridColumn1.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.GridColumn1.FieldName = "InvoiceDate"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.OptionsColumn.AllowEdit = False
        Me.GridColumn1.OptionsColumn.AllowFocus = False
        Me.GridColumn1.OptionsColumn.ReadOnly = True
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 2
        Me.GridColumn1.Width = 33
        '
        'GridColumn2
        '
        Me.GridColumn2.Caption = "Serie"
        Me.GridColumn2.FieldName = "Serie"
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.OptionsColumn.AllowEdit = False
        Me.GridColumn2.OptionsColumn.AllowFocus = False
        Me.GridColumn2.OptionsColumn.ReadOnly = True
        Me.GridColumn2.Visible = True
        Me.GridColumn2.VisibleIndex = 3
        Me.GridColumn2.Width = 33
        '
        'GridColumn3
        '
        Me.GridColumn3.Caption = "Remitente"
        Me.GridColumn3.FieldName = "Emisor.RazonSocial"
        Me.GridColumn3.Name = "GridColumn3"
        Me.GridColumn3.OptionsColumn.AllowEdit = False
        Me.GridColumn3.OptionsColumn.AllowFocus = False
        Me.GridColumn3.OptionsColumn.FixedWidth = True
        Me.GridColumn3.OptionsColumn.ReadOnly = True
        Me.GridColumn3.Visible = True
        Me.GridColumn3.VisibleIndex = 4
        Me.GridColumn3.Width = 72
        '
        'GridColumn4
        '
        Me.GridColumn4.Caption = "Destino"
        Me.GridColumn4.FieldName = "Receptor.RazonSocial"
        Me.GridColumn4.Name = "GridColumn4"
        Me.GridColumn4.OptionsColumn.AllowEdit = False
        Me.GridColumn4.OptionsColumn.AllowFocus = False
        Me.GridColumn4.OptionsColumn.ReadOnly = True
        Me.GridColumn4.Visible = True
        Me.GridColumn4.VisibleIndex = 5
        Me.GridColumn4.Width = 32
        '
        'GridColumn5
        '
        Me.GridColumn5.Caption = "Tipo"
        Me.GridColumn5.FieldName = "Tipo"
        Me.GridColumn5.Name = "GridColumn5"
        Me.GridColumn5.OptionsColumn.AllowEdit = False
        Me.GridColumn5.OptionsColumn.AllowFocus = False
        Me.GridColumn5.OptionsColumn.ReadOnly = True
        Me.GridColumn5.Visible = True
        Me.GridColumn5.VisibleIndex = 6
        Me.GridColumn5.Width = 32
        '
        'GridColumn7
        '
        Me.GridColumn7.Caption = "Estatus INT"
        Me.GridColumn7.FieldName = "Estatus"
        Me.GridColumn7.Name = "GridColumn7"
        Me.GridColumn7.OptionsColumn.AllowEdit = False
        Me.GridColumn7.OptionsColumn.AllowFocus = False
        Me.GridColumn7.OptionsColumn.ReadOnly = True
        Me.GridColumn7.Visible = True
        Me.GridColumn7.VisibleIndex = 7
        Me.GridColumn7.Width = 32
        '
        'GridColumn8
        '
        Me.GridColumn8.Caption = "Importe"
        Me.GridColumn8.DisplayFormat.FormatString = "c2"
        Me.GridColumn8.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn8.FieldName = "Total"
        Me.GridColumn8.Name = "GridColumn8"
        Me.GridColumn8.OptionsColumn.AllowEdit = False
        Me.GridColumn8.OptionsColumn.AllowFocus = False
        Me.GridColumn8.OptionsColumn.ReadOnly = True
        Me.GridColumn8.Visible = True
        Me.GridColumn8.VisibleIndex = 8
        Me.GridColumn8.Width = 32
        '
        'colCFDI_UUID
        '
        Me.colCFDI_UUID.Caption = "Folio fiscal"
        Me.colCFDI_UUID.DisplayFormat.FormatString = "c2"
        Me.colCFDI_UUID.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colCFDI_UUID.FieldName = "UUID"
        Me.colCFDI_UUID.Name = "colCFDI_UUID"
        Me.colCFDI_UUID.OptionsColumn.AllowEdit = False
        Me.colCFDI_UUID.OptionsColumn.AllowFocus = False
        Me.colCFDI_UUID.OptionsColumn.ReadOnly = True
        Me.colCFDI_UUID.Visible = True
        Me.colCFDI_UUID.VisibleIndex = 9
        Me.colCFDI_UUID.Width = 32
        '
        'colCFDS_Status
        '
        Me.colCFDS_Status.Caption = "Estatus SAT"
        Me.colCFDS_Status.DisplayFormat.FormatString = "c2"
        Me.colCFDS_Status.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colCFDS_Status.FieldName = "CFDS_Status"
        Me.colCFDS_Status.Name = "colCFDS_Status"
        Me.colCFDS_Status.OptionsColumn.AllowEdit = False
        Me.colCFDS_Status.OptionsColumn.AllowFocus = False
        Me.colCFDS_Status.OptionsColumn.ReadOnly = True
        Me.colCFDS_Status.Visible = True
        Me.colCFDS_Status.VisibleIndex = 10
        Me.colCFDS_Status.Width = 61
        '
        'colProcFolio
        '
        Me.colProcFolio.Caption = "Indicador"
        Me.colProcFolio.FieldName = "ProcFolio"
        Me.colProcFolio.Name = "colProcFolio"
        Me.colProcFolio.OptionsColumn.AllowEdit = False
        Me.colProcFolio.OptionsColumn.AllowFocus = False
        Me.colProcFolio.OptionsColumn.ReadOnly = True
        '
        'GridColumn28
        '
        Me.GridColumn28.Caption = "Folio"
        Me.GridColumn28.FieldName = "Folio"
        Me.GridColumn28.Name = "GridColumn28"
        Me.GridColumn28.OptionsColumn.AllowEdit = False
        Me.GridColumn28.OptionsColumn.AllowFocus = False
        Me.GridColumn28.OptionsColumn.ReadOnly = True
        '
        'bcmOperations
        '
        Me.bcmOperations.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.barMain, Me.barStatus})
        Me.bcmOperations.Categories.AddRange(New DevExpress.XtraBars.BarManagerCategory() {New DevExpress.XtraBars.BarManagerCategory("Acciones de pedidos", New System.Guid("a962f4df-6fab-4bee-a3f5-2d01028b6516"))})
        Me.bcmOperations.DockControls.Add(Me.barDockControlTop)
        Me.bcmOperations.DockControls.Add(Me.barDockControlBottom)
        Me.bcmOperations.DockControls.Add(Me.barDockControlLeft)
        Me.bcmOperations.DockControls.Add(Me.barDockControlRight)
        Me.bcmOperations.Form = Me
        Me.bcmOperations.Images = Me.SmallImages
        Me.bcmOperations.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bsiRecordsCount, Me.bsiStatus, Me.bsiVersion, Me.btnInsert, Me.miDeleteOperacion, Me.miCancelarDocumento, Me.miEditAddenda, Me.btnPrint, Me.bbiExit})
        Me.bcmOperations.LargeImages = Me.SmallImages
        Me.bcmOperations.MainMenu = Me.barMain
        Me.bcmOperations.MaxItemId = 17
        Me.bcmOperations.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemProgressBar2, Me.RepositoryItemProgressBar1})
        Me.bcmOperations.StatusBar = Me.barStatus
        '
        'barMain
        '
        Me.barMain.BarName = "Barra principal principal"
        Me.barMain.DockCol = 0
        Me.barMain.DockRow = 0
        Me.barMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.barMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnInsert), New DevExpress.XtraBars.LinkPersistInfo(Me.miDeleteOperacion), New DevExpress.XtraBars.LinkPersistInfo(Me.btnPrint), New DevExpress.XtraBars.LinkPersistInfo(Me.miEditAddenda), New DevExpress.XtraBars.LinkPersistInfo(Me.miCancelarDocumento, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiExit)})
        Me.barMain.OptionsBar.AllowQuickCustomization = False
        Me.barMain.OptionsBar.MultiLine = True
        Me.barMain.OptionsBar.UseWholeRow = True
        Me.barMain.Text = "Barra principal principal"
        '
        'btnInsert
        '
        Me.btnInsert.Caption = "Nueva venta"
        Me.btnInsert.CategoryGuid = New System.Guid("a962f4df-6fab-4bee-a3f5-2d01028b6516")
        Me.btnInsert.Enabled = False
        Me.btnInsert.Id = 0
        Me.btnInsert.ImageIndex = 0
        Me.btnInsert.LargeImageIndex = 0
        Me.btnInsert.Name = "btnInsert"
        ToolTipTitleItem1.Text = "Nueva venta"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Registra una nueva venta."
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "Presione F1 para más ayuda."
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.btnInsert.SuperTip = SuperToolTip1
        Me.btnInsert.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'miDeleteOperacion
        '
        Me.miDeleteOperacion.Caption = "Cancelar venta"
        Me.miDeleteOperacion.CategoryGuid = New System.Guid("a962f4df-6fab-4bee-a3f5-2d01028b6516")
        Me.miDeleteOperacion.Id = 3
        Me.miDeleteOperacion.LargeImageIndex = 1
        Me.miDeleteOperacion.Name = "miDeleteOperacion"
        ToolTipTitleItem5.Text = "Cancelar operación"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Cancela la venta marcada en la lista."
        SuperToolTip2.Items.Add(ToolTipTitleItem5)
        SuperToolTip2.Items.Add(ToolTipItem2)
        Me.miDeleteOperacion.SuperTip = SuperToolTip2
        '
        'btnPrint
        '
        Me.btnPrint.Caption = "Previsualizar factura"
        Me.btnPrint.Id = 14
        Me.btnPrint.LargeImageIndex = 5
        Me.btnPrint.Name = "btnPrint"
        '
        'miEditAddenda
        '
        Me.miEditAddenda.Caption = "Editar Addenda"
        Me.miEditAddenda.Enabled = False
        Me.miEditAddenda.Id = 13
        Me.miEditAddenda.LargeImageIndex = 4
        Me.miEditAddenda.Name = "miEditAddenda"
        ToolTipTitleItem6.Text = "Editar Addenda"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Edita la addenda de la factura marcada."
        ToolTipTitleItem7.LeftIndent = 6
        ToolTipTitleItem7.Text = "Presione F1 para más ayuda."
        SuperToolTip3.Items.Add(ToolTipTitleItem6)
        SuperToolTip3.Items.Add(ToolTipItem4)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip3.Items.Add(ToolTipTitleItem7)
        Me.miEditAddenda.SuperTip = SuperToolTip3
        Me.miEditAddenda.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'miCancelarDocumento
        '
        Me.miCancelarDocumento.Caption = "Desmarcar factura"
        Me.miCancelarDocumento.Id = 6
        Me.miCancelarDocumento.LargeImageIndex = 2
        Me.miCancelarDocumento.Name = "miCancelarDocumento"
        '
        'bbiExit
        '
        Me.bbiExit.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbiExit.Caption = "Salir"
        Me.bbiExit.Id = 16
        Me.bbiExit.LargeImageIndex = 6
        Me.bbiExit.Name = "bbiExit"
        '
        'barStatus
        '
        Me.barStatus.BarName = "Barra de estado"
        Me.barStatus.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.barStatus.DockCol = 0
        Me.barStatus.DockRow = 0
        Me.barStatus.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.barStatus.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bsiStatus), New DevExpress.XtraBars.LinkPersistInfo(Me.bsiVersion)})
        Me.barStatus.OptionsBar.AllowQuickCustomization = False
        Me.barStatus.OptionsBar.DrawDragBorder = False
        Me.barStatus.OptionsBar.UseWholeRow = True
        Me.barStatus.Text = "Barra de estado"
        '
        'bsiStatus
        '
        Me.bsiStatus.Caption = "Iniciando procesos"
        Me.bsiStatus.Id = 11
        Me.bsiStatus.Name = "bsiStatus"
        Me.bsiStatus.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'bsiVersion
        '
        Me.bsiVersion.Caption = "Versión"
        Me.bsiVersion.Id = 12
        Me.bsiVersion.Name = "bsiVersion"
        Me.bsiVersion.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(644, 54)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 437)
        Me.barDockControlBottom.Size = New System.Drawing.Size(644, 27)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 54)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 383)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(644, 54)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 383)
        '
        'bsiRecordsCount
        '
        Me.bsiRecordsCount.Caption = "Registros: 3"
        Me.bsiRecordsCount.Id = 9
        Me.bsiRecordsCount.Name = "bsiRecordsCount"
        Me.bsiRecordsCount.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'RepositoryItemProgressBar2
        '
        Me.RepositoryItemProgressBar2.Name = "RepositoryItemProgressBar2"
        Me.RepositoryItemProgressBar2.Step = 1
        '
        'RepositoryItemProgressBar1
        '
        Me.RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'NavBarFilter
        '
        Me.NavBarFilter.ActiveGroup = Me.grpFilters
        Me.NavBarFilter.ContentButtonHint = Nothing
        Me.NavBarFilter.Controls.Add(Me.GroupControlContainer1)
        Me.NavBarFilter.Controls.Add(Me.grpInfo)
        Me.NavBarFilter.Dock = System.Windows.Forms.DockStyle.Left
        Me.NavBarFilter.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.grpFilters, Me.NavBarGroup1})
        Me.NavBarFilter.Items.AddRange(New DevExpress.XtraNavBar.NavBarItem() {Me.NavBarItem1})
        Me.NavBarFilter.Location = New System.Drawing.Point(2, 2)
        Me.NavBarFilter.Name = "NavBarFilter"
        Me.NavBarFilter.OptionsNavPane.ExpandedWidth = 203
        Me.NavBarFilter.Size = New System.Drawing.Size(203, 346)
        Me.NavBarFilter.TabIndex = 0
        Me.NavBarFilter.Text = "NavBarFilter"
        Me.NavBarFilter.Visible = False
        '
        'grpFilters
        '
        Me.grpFilters.Caption = "Filtros"
        Me.grpFilters.ControlContainer = Me.GroupControlContainer1
        Me.grpFilters.Expanded = True
        Me.grpFilters.GroupClientHeight = 99
        Me.grpFilters.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.grpFilters.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem1)})
        Me.grpFilters.Name = "grpFilters"
        '
        'GroupControlContainer1
        '
        Me.GroupControlContainer1.Controls.Add(Me.btnApplyFilter)
        Me.GroupControlContainer1.Controls.Add(Me.cboOperationTypes)
        Me.GroupControlContainer1.Controls.Add(Me.LabelControl1)
        Me.GroupControlContainer1.Controls.Add(Me.cboRegions)
        Me.GroupControlContainer1.Controls.Add(Me.LabelControl4)
        Me.GroupControlContainer1.Name = "GroupControlContainer1"
        Me.GroupControlContainer1.Size = New System.Drawing.Size(201, 98)
        Me.GroupControlContainer1.TabIndex = 0
        '
        'btnApplyFilter
        '
        Me.btnApplyFilter.ImageIndex = 2
        Me.btnApplyFilter.ImageList = Me.ImageCollection1
        Me.btnApplyFilter.Location = New System.Drawing.Point(70, 64)
        Me.btnApplyFilter.Name = "btnApplyFilter"
        Me.btnApplyFilter.Size = New System.Drawing.Size(118, 23)
        Me.btnApplyFilter.TabIndex = 5
        Me.btnApplyFilter.Text = "Aplicar filtros"
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "FilterDisable_16.ico")
        Me.ImageCollection1.Images.SetKeyName(1, "FilterEnable_16.ico")
        Me.ImageCollection1.Images.SetKeyName(2, "Filter_16.ico")
        '
        'cboOperationTypes
        '
        Me.cboOperationTypes.EditValue = String.Empty
        Me.cboOperationTypes.Location = New System.Drawing.Point(70, 38)
        Me.cboOperationTypes.MenuManager = Me.bcmOperations
        Me.cboOperationTypes.Name = "cboOperationTypes"
        Me.cboOperationTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboOperationTypes.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Factura de cliente"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Factura de proveedor"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Factura total o parcialmente cancelada")})
        Me.cboOperationTypes.Size = New System.Drawing.Size(118, 20)
        Me.cboOperationTypes.TabIndex = 4
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(8, 41)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(31, 13)
        Me.LabelControl1.TabIndex = 3
        Me.LabelControl1.Text = "Tipos:"
        '
        'cboRegions
        '
        Me.cboRegions.Location = New System.Drawing.Point(70, 13)
        Me.cboRegions.MenuManager = Me.bcmOperations
        Me.cboRegions.Name = "cboRegions"
        Me.cboRegions.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboRegions.Size = New System.Drawing.Size(119, 20)
        Me.cboRegions.TabIndex = 2
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(8, 16)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(56, 13)
        Me.LabelControl4.TabIndex = 0
        Me.LabelControl4.Text = "Por región:"
        '
        'NavBarItem1
        '
        Me.NavBarItem1.Caption = "NavBarItem1"
        Me.NavBarItem1.Name = "NavBarItem1"
        '
        'grpInfo
        '
        Me.grpInfo.Controls.Add(Me.INFO_TB_INDIV_DivisionesCount)
        Me.grpInfo.Controls.Add(Me.LabelControl2)
        Me.grpInfo.Name = "grpInfo"
        Me.grpInfo.Size = New System.Drawing.Size(201, 47)
        Me.grpInfo.TabIndex = 1
        '
        'INFO_TB_INDIV_DivisionesCount
        '
        Me.INFO_TB_INDIV_DivisionesCount.Appearance.BackColor = System.Drawing.Color.White
        Me.INFO_TB_INDIV_DivisionesCount.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.INFO_TB_INDIV_DivisionesCount.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.INFO_TB_INDIV_DivisionesCount.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        Me.INFO_TB_INDIV_DivisionesCount.Location = New System.Drawing.Point(104, 11)
        Me.INFO_TB_INDIV_DivisionesCount.Name = "INFO_TB_INDIV_DivisionesCount"
        Me.INFO_TB_INDIV_DivisionesCount.Size = New System.Drawing.Size(84, 21)
        Me.INFO_TB_INDIV_DivisionesCount.TabIndex = 1
        Me.INFO_TB_INDIV_DivisionesCount.ToolTip = "Indica el registro activo y el total de registros."
        Me.INFO_TB_INDIV_DivisionesCount.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(8, 15)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(90, 13)
        Me.LabelControl2.TabIndex = 0
        Me.LabelControl2.Text = "Nro de registros:"
        '
        'NavBarGroup1
        '
        Me.NavBarGroup1.Caption = "Controles"
        Me.NavBarGroup1.ControlContainer = Me.grpInfo
        Me.NavBarGroup1.Expanded = True
        Me.NavBarGroup1.GroupClientHeight = 48
        Me.NavBarGroup1.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.NavBarGroup1.Name = "NavBarGroup1"
        Me.NavBarGroup1.NavigationPaneVisible = False
        '
        'ProgressX1
        '
        Me.ProgressX1.Location = New System.Drawing.Point(316, 104)
        Me.ProgressX1.MaxValue = 100
        Me.ProgressX1.MinValue = 0
        Me.ProgressX1.Name = "ProgressX1"
        Me.ProgressX1.ShowPorcentage = False
        Me.ProgressX1.Size = New System.Drawing.Size(150, 150)
        Me.ProgressX1.Step = 0
        Me.ProgressX1.TabIndex = 2
        Me.ProgressX1.Value = 0
        Me.ProgressX1.Visible = False
        '
        'dlfSkin
        '
        Me.dlfSkin.LookAndFeel.SkinName = "Valentine"
        '
        'xFEC500011
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(644, 464)
        Me.Controls.Add(Me.BodyPanel)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "xFEC500011"
        Me.Text = "Administración de operaciones - eFactura Operaciones"
        CType(Me.SmallImages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HeaderPanel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BodyPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BodyPanel.ResumeLayout(False)
        CType(Me.grdOperaciones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvOperaciones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bcmOperations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NavBarFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NavBarFilter.ResumeLayout(False)
        Me.GroupControlContainer1.ResumeLayout(False)
        Me.GroupControlContainer1.PerformLayout()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboOperationTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRegions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpInfo.ResumeLayout(False)
        Me.grpInfo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SmallImages As DevExpress.Utils.ImageCollection
    Friend WithEvents HeaderPanel As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BodyPanel As DevExpress.XtraEditors.PanelControl
    Friend WithEvents bcmOperations As DevExpress.XtraBars.BarManager
    Friend WithEvents barMain As DevExpress.XtraBars.Bar
    Friend WithEvents barStatus As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents btnInsert As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents grdOperaciones As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvOperaciones As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents NavBarFilter As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents grpFilters As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents miDeleteOperacion As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents miCancelarDocumento As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents NavBarItem1 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents GroupControlContainer1 As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Friend WithEvents cboRegions As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboOperationTypes As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnApplyFilter As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpInfo As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Friend WithEvents INFO_TB_INDIV_DivisionesCount As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents NavBarGroup1 As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents GridColumn6 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn5 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn7 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn8 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCFDI_UUID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCFDS_Status As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents GridColumn11 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemProgressBar2 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents bsiRecordsCount As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents ProgressX1 As LORVAVEX.MINETRA.WinForms.XtraProgressControl
    Friend WithEvents bsiStatus As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents bsiVersion As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents colProcFolio As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents miEditAddenda As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnPrint As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents GridColumn28 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents bbiExit As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents dlfSkin As DevExpress.LookAndFeel.DefaultLookAndFeel
End Class
