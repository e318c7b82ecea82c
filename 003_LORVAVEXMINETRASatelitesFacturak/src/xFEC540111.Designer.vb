Partial Class xFEC540111
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC540111))
        Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem3 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem4 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem5 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem6 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem7 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem8 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem16 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem17 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem18 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.gvwPADRE = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn24 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn36 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn31 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn25 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn29 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn28 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colProductosApoyo = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn65 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.grdEncabezado = New DevExpress.XtraGrid.GridControl()
        Me.gvwProductosExistencias = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn11 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn5 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SpinColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn6 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn7 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn8 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn9 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn10 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFamilia = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn12 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn14 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn15 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn16 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn17 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.colProductosKardex = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.colProductosSucursales = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn19 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn20 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn21 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn22 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSucursales = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colProductosProveedor = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn13 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn23 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colExistencia = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn18 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn38 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFecha = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colUnidades = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit4 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.GridColumn26 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn27 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn30 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit5 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.GeneralLargeImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.XtraProgressControl1 = New LORVAVEX.MINETRA.WinForms.XtraProgressControl()
        Me.PanelControl4 = New DevExpress.XtraEditors.PanelControl()
        Me.cboAnos = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.xLabel9 = New DevExpress.XtraEditors.LabelControl()
        Me.spnNumero = New DevExpress.XtraEditors.SpinEdit()
        Me.xLabel7 = New DevExpress.XtraEditors.LabelControl()
        Me.cmdProductosExistenciasFiltro = New DevExpress.XtraEditors.SimpleButton()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.stiGeneralPreveiw = New DevExpress.XtraBars.BarButtonItem()
        Me.stiGeneralPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.stiGeneralEXCEL = New DevExpress.XtraBars.BarButtonItem()
        Me.stiGeneralTXT = New DevExpress.XtraBars.BarButtonItem()
        Me.stiGeneralXML = New DevExpress.XtraBars.BarButtonItem()
        Me.stiGeneralPDF = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup5 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.stiGeneralChart_ShowHideFieldList = New DevExpress.XtraBars.BarButtonItem()
        Me.stiGeneralChart_ShowHideLegend = New DevExpress.XtraBars.BarButtonItem()
        Me.stiGeneralChart_Options = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.stiGeneralFormatCondicional = New DevExpress.XtraBars.BarButtonItem()
        Me.stiGeneralAutoFilterGrupoFiltro = New DevExpress.XtraBars.BarButtonItem()
        Me.stiGeneralAgrupamiento = New DevExpress.XtraBars.BarButtonItem()
        Me.stiGeneralRestaurarDiseño = New DevExpress.XtraBars.BarButtonItem()
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvwPADRE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdEncabezado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvwProductosExistencias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GeneralLargeImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl4.SuspendLayout()
        CType(Me.cboAnos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnNumero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.stiGeneralTXT, Me.stiGeneralChart_ShowHideLegend, Me.stiGeneralAutoFilterGrupoFiltro, Me.stiGeneralAgrupamiento, Me.stiGeneralChart_Options, Me.stiGeneralRestaurarDiseño, Me.stiGeneralFormatCondicional, Me.stiGeneralChart_ShowHideFieldList, Me.stiGeneralXML, Me.stiGeneralPDF, Me.stiGeneralPreveiw, Me.stiGeneralPrint, Me.stiGeneralEXCEL})
        Me.RibbonControl.LargeImages = Me.GeneralLargeImageCollection
        Me.RibbonControl.MaxItemId = 37
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.RibbonControl.SearchEditItem.EditWidth = 150
        Me.RibbonControl.SearchEditItem.Id = -5000
        Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.RibbonControl.Size = New System.Drawing.Size(1360, 141)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.grdEncabezado)
        Me.ClientPanel.Controls.Add(Me.XtraProgressControl1)
        Me.ClientPanel.Controls.Add(Me.PanelControl4)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 141)
        Me.ClientPanel.Size = New System.Drawing.Size(1360, 416)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "FA-16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "ABM-16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "VM-16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Contabilizado_11255_32x32.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(4, "Print_8197_32x32.png")
        '
        'gvwPADRE
        '
        Me.gvwPADRE.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn1, Me.GridColumn24, Me.GridColumn36, Me.GridColumn31, Me.GridColumn2, Me.GridColumn25, Me.GridColumn29, Me.GridColumn28, Me.colProductosApoyo, Me.GridColumn3, Me.GridColumn65})
        Me.gvwPADRE.GridControl = Me.grdEncabezado
        Me.gvwPADRE.Name = "gvwPADRE"
        Me.gvwPADRE.OptionsView.ShowGroupPanel = False
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "Clave"
        Me.GridColumn1.FieldName = "ProductoClave"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.Width = 300
        '
        'GridColumn24
        '
        Me.GridColumn24.Caption = "Producto Descripcion"
        Me.GridColumn24.FieldName = "ProductoDescripcion"
        Me.GridColumn24.Name = "GridColumn24"
        '
        'GridColumn36
        '
        Me.GridColumn36.Caption = "Cantidad"
        Me.GridColumn36.FieldName = "CantidadLocal"
        Me.GridColumn36.Name = "GridColumn36"
        Me.GridColumn36.OptionsColumn.AllowEdit = False
        Me.GridColumn36.OptionsColumn.ReadOnly = True
        Me.GridColumn36.Visible = True
        Me.GridColumn36.VisibleIndex = 1
        Me.GridColumn36.Width = 158
        '
        'GridColumn31
        '
        Me.GridColumn31.Caption = "Total Cantidad"
        Me.GridColumn31.DisplayFormat.FormatString = "c2"
        Me.GridColumn31.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn31.FieldName = "CantidadTotal"
        Me.GridColumn31.Name = "GridColumn31"
        Me.GridColumn31.OptionsColumn.AllowEdit = False
        Me.GridColumn31.OptionsColumn.ReadOnly = True
        Me.GridColumn31.Visible = True
        Me.GridColumn31.VisibleIndex = 2
        Me.GridColumn31.Width = 144
        '
        'GridColumn2
        '
        Me.GridColumn2.Caption = "Unidad"
        Me.GridColumn2.FieldName = "Unidad"
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.OptionsColumn.AllowEdit = False
        Me.GridColumn2.OptionsColumn.AllowFocus = False
        Me.GridColumn2.OptionsColumn.ReadOnly = True
        Me.GridColumn2.Visible = True
        Me.GridColumn2.VisibleIndex = 3
        Me.GridColumn2.Width = 126
        '
        'GridColumn25
        '
        Me.GridColumn25.Caption = "Factor"
        Me.GridColumn25.FieldName = "Factor"
        Me.GridColumn25.Name = "GridColumn25"
        '
        'GridColumn29
        '
        Me.GridColumn29.Caption = "Concepto"
        Me.GridColumn29.FieldName = "Concepto"
        Me.GridColumn29.Name = "GridColumn29"
        Me.GridColumn29.OptionsColumn.AllowEdit = False
        Me.GridColumn29.OptionsColumn.AllowFocus = False
        Me.GridColumn29.OptionsColumn.ReadOnly = True
        Me.GridColumn29.Visible = True
        Me.GridColumn29.VisibleIndex = 4
        Me.GridColumn29.Width = 120
        '
        'GridColumn28
        '
        Me.GridColumn28.Caption = "ProductoClave"
        Me.GridColumn28.FieldName = "ProductoClave"
        Me.GridColumn28.Name = "GridColumn28"
        Me.GridColumn28.OptionsColumn.AllowEdit = False
        Me.GridColumn28.OptionsColumn.ReadOnly = True
        Me.GridColumn28.Visible = True
        Me.GridColumn28.VisibleIndex = 0
        Me.GridColumn28.Width = 336
        '
        'colProductosApoyo
        '
        Me.colProductosApoyo.Caption = "Poducto Apoyo"
        Me.colProductosApoyo.FieldName = "ProductosApoyo"
        Me.colProductosApoyo.Name = "colProductosApoyo"
        Me.colProductosApoyo.OptionsColumn.AllowEdit = False
        Me.colProductosApoyo.Visible = True
        Me.colProductosApoyo.VisibleIndex = 5
        Me.colProductosApoyo.Width = 133
        '
        'GridColumn3
        '
        Me.GridColumn3.Caption = "Clave Kardex"
        Me.GridColumn3.FieldName = "ClaveKardex"
        Me.GridColumn3.Name = "GridColumn3"
        Me.GridColumn3.OptionsColumn.AllowEdit = False
        Me.GridColumn3.Visible = True
        Me.GridColumn3.VisibleIndex = 6
        Me.GridColumn3.Width = 175
        '
        'GridColumn65
        '
        Me.GridColumn65.Caption = "Completado"
        Me.GridColumn65.ColumnEdit = Me.RepositoryItemCheckEdit1
        Me.GridColumn65.FieldName = "Completado"
        Me.GridColumn65.Name = "GridColumn65"
        Me.GridColumn65.OptionsColumn.AllowEdit = False
        Me.GridColumn65.OptionsColumn.ReadOnly = True
        Me.GridColumn65.Visible = True
        Me.GridColumn65.VisibleIndex = 7
        Me.GridColumn65.Width = 150
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.RepositoryItemCheckEdit1.ImageOptions.ImageChecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.Completed2
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'grdEncabezado
        '
        Me.grdEncabezado.Dock = System.Windows.Forms.DockStyle.Fill
        GridLevelNode1.LevelTemplate = Me.gvwPADRE
        GridLevelNode1.RelationName = "Detalles"
        Me.grdEncabezado.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1})
        Me.grdEncabezado.Location = New System.Drawing.Point(0, 27)
        Me.grdEncabezado.MainView = Me.gvwProductosExistencias
        Me.grdEncabezado.Name = "grdEncabezado"
        Me.grdEncabezado.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEdit2, Me.RepositoryItemCheckEdit3, Me.RepositoryItemCheckEdit5, Me.RepositoryItemCheckEdit4, Me.RepositoryItemCheckEdit1})
        Me.grdEncabezado.Size = New System.Drawing.Size(1360, 389)
        Me.grdEncabezado.TabIndex = 9
        Me.grdEncabezado.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvwProductosExistencias, Me.gvwPADRE})
        '
        'gvwProductosExistencias
        '
        Me.gvwProductosExistencias.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn11, Me.GridColumn4, Me.GridColumn5, Me.SpinColumn, Me.GridColumn6, Me.GridColumn7, Me.GridColumn8, Me.GridColumn9, Me.GridColumn10, Me.colFamilia, Me.GridColumn12, Me.GridColumn14, Me.GridColumn15, Me.GridColumn16, Me.GridColumn17, Me.colProductosKardex, Me.colProductosSucursales, Me.GridColumn19, Me.GridColumn20, Me.GridColumn21, Me.GridColumn22, Me.colSucursales, Me.colProductosProveedor, Me.GridColumn13, Me.GridColumn23, Me.colExistencia, Me.GridColumn18, Me.GridColumn38, Me.colFecha, Me.colUnidades, Me.GridColumn26, Me.GridColumn27, Me.GridColumn30})
        Me.gvwProductosExistencias.CustomizationFormBounds = New System.Drawing.Rectangle(607, 480, 216, 183)
        Me.gvwProductosExistencias.GridControl = Me.grdEncabezado
        Me.gvwProductosExistencias.GroupPanelText = "Tabla de conceptos de productos"
        Me.gvwProductosExistencias.GroupSummary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Cantidad", Me.GridColumn14, "c2"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "CantidadTotal", Me.GridColumn15, "c2"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Importe", Me.GridColumn16, "c2"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Seleccionado", Me.colExistencia, "")})
        Me.gvwProductosExistencias.Name = "gvwProductosExistencias"
        Me.gvwProductosExistencias.OptionsView.ColumnAutoWidth = False
        Me.gvwProductosExistencias.OptionsView.ShowFooter = True
        '
        'GridColumn11
        '
        Me.GridColumn11.Caption = "Producto Descripcion"
        Me.GridColumn11.FieldName = "ProductoDescripcion"
        Me.GridColumn11.Name = "GridColumn11"
        Me.GridColumn11.OptionsColumn.AllowEdit = False
        '
        'GridColumn4
        '
        Me.GridColumn4.Caption = "Producto"
        Me.GridColumn4.FieldName = "ProductoClave"
        Me.GridColumn4.Name = "GridColumn4"
        Me.GridColumn4.OptionsColumn.AllowEdit = False
        Me.GridColumn4.Visible = True
        Me.GridColumn4.VisibleIndex = 1
        '
        'GridColumn5
        '
        Me.GridColumn5.Caption = "ProductoFamilia"
        Me.GridColumn5.FieldName = "ProductoFamilia"
        Me.GridColumn5.Name = "GridColumn5"
        Me.GridColumn5.OptionsColumn.AllowEdit = False
        Me.GridColumn5.Visible = True
        Me.GridColumn5.VisibleIndex = 2
        '
        'SpinColumn
        '
        Me.SpinColumn.Caption = "Seleccionado"
        Me.SpinColumn.FieldName = "Seleccionado"
        Me.SpinColumn.Name = "SpinColumn"
        Me.SpinColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "Seleccionado", "{0:0}")})
        Me.SpinColumn.Visible = True
        Me.SpinColumn.VisibleIndex = 0
        '
        'GridColumn6
        '
        Me.GridColumn6.Caption = "Unidad"
        Me.GridColumn6.FieldName = "Unidad"
        Me.GridColumn6.Name = "GridColumn6"
        Me.GridColumn6.OptionsColumn.AllowEdit = False
        Me.GridColumn6.OptionsColumn.ReadOnly = True
        Me.GridColumn6.Visible = True
        Me.GridColumn6.VisibleIndex = 3
        '
        'GridColumn7
        '
        Me.GridColumn7.Caption = "Concepto"
        Me.GridColumn7.FieldName = "Concepto"
        Me.GridColumn7.Name = "GridColumn7"
        Me.GridColumn7.OptionsColumn.AllowEdit = False
        Me.GridColumn7.OptionsColumn.ReadOnly = True
        Me.GridColumn7.Visible = True
        Me.GridColumn7.VisibleIndex = 4
        '
        'GridColumn8
        '
        Me.GridColumn8.Caption = "ProductoClave"
        Me.GridColumn8.FieldName = "ProductoClave"
        Me.GridColumn8.Name = "GridColumn8"
        Me.GridColumn8.OptionsColumn.AllowEdit = False
        Me.GridColumn8.OptionsColumn.AllowFocus = False
        Me.GridColumn8.OptionsColumn.ReadOnly = True
        Me.GridColumn8.Visible = True
        Me.GridColumn8.VisibleIndex = 5
        '
        'GridColumn9
        '
        Me.GridColumn9.Caption = "Precio"
        Me.GridColumn9.DisplayFormat.FormatString = "n2"
        Me.GridColumn9.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.GridColumn9.FieldName = "Precio"
        Me.GridColumn9.Name = "GridColumn9"
        Me.GridColumn9.OptionsColumn.AllowEdit = False
        Me.GridColumn9.OptionsColumn.ReadOnly = True
        Me.GridColumn9.Visible = True
        Me.GridColumn9.VisibleIndex = 6
        '
        'GridColumn10
        '
        Me.GridColumn10.Caption = "Total"
        Me.GridColumn10.DisplayFormat.FormatString = "n2"
        Me.GridColumn10.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.GridColumn10.FieldName = "Importe"
        Me.GridColumn10.Name = "GridColumn10"
        Me.GridColumn10.OptionsColumn.AllowEdit = False
        Me.GridColumn10.OptionsColumn.AllowFocus = False
        Me.GridColumn10.OptionsColumn.ReadOnly = True
        Me.GridColumn10.Visible = True
        Me.GridColumn10.VisibleIndex = 7
        '
        'colFamilia
        '
        Me.colFamilia.Caption = "Familia"
        Me.colFamilia.FieldName = "Familia"
        Me.colFamilia.Name = "colFamilia"
        Me.colFamilia.OptionsColumn.AllowEdit = False
        Me.colFamilia.OptionsColumn.ReadOnly = True
        Me.colFamilia.Visible = True
        Me.colFamilia.VisibleIndex = 8
        '
        'GridColumn12
        '
        Me.GridColumn12.Caption = "Tasa Impuesto"
        Me.GridColumn12.FieldName = "PorcentajeImpuesto"
        Me.GridColumn12.Name = "GridColumn12"
        Me.GridColumn12.OptionsColumn.AllowEdit = False
        Me.GridColumn12.OptionsColumn.ReadOnly = True
        Me.GridColumn12.Visible = True
        Me.GridColumn12.VisibleIndex = 9
        '
        'GridColumn14
        '
        Me.GridColumn14.Caption = "Impuesto Locales"
        Me.GridColumn14.DisplayFormat.FormatString = "c2"
        Me.GridColumn14.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn14.FieldName = "Cantidad"
        Me.GridColumn14.Name = "GridColumn14"
        Me.GridColumn14.OptionsColumn.AllowEdit = False
        Me.GridColumn14.OptionsColumn.ReadOnly = True
        Me.GridColumn14.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Cantidad", "c2")})
        Me.GridColumn14.Visible = True
        Me.GridColumn14.VisibleIndex = 10
        '
        'GridColumn15
        '
        Me.GridColumn15.Caption = "CantidadTotal"
        Me.GridColumn15.DisplayFormat.FormatString = "c2"
        Me.GridColumn15.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn15.FieldName = "CantidadTotal"
        Me.GridColumn15.Name = "GridColumn15"
        Me.GridColumn15.OptionsColumn.AllowEdit = False
        Me.GridColumn15.OptionsColumn.ReadOnly = True
        Me.GridColumn15.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "CantidadTotal", "c2")})
        Me.GridColumn15.Visible = True
        Me.GridColumn15.VisibleIndex = 11
        '
        'GridColumn16
        '
        Me.GridColumn16.Caption = "Importe"
        Me.GridColumn16.DisplayFormat.FormatString = "c2"
        Me.GridColumn16.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn16.FieldName = "Importe"
        Me.GridColumn16.Name = "GridColumn16"
        Me.GridColumn16.OptionsColumn.AllowEdit = False
        Me.GridColumn16.OptionsColumn.ReadOnly = True
        Me.GridColumn16.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Importe", "c2")})
        Me.GridColumn16.Visible = True
        Me.GridColumn16.VisibleIndex = 12
        '
        'GridColumn17
        '
        Me.GridColumn17.Caption = "Movimiento"
        Me.GridColumn17.ColumnEdit = Me.RepositoryItemCheckEdit2
        Me.GridColumn17.FieldName = "Movimiento"
        Me.GridColumn17.Name = "GridColumn17"
        Me.GridColumn17.OptionsColumn.AllowEdit = False
        Me.GridColumn17.OptionsColumn.ReadOnly = True
        '
        'RepositoryItemCheckEdit2
        '
        Me.RepositoryItemCheckEdit2.AutoHeight = False
        Me.RepositoryItemCheckEdit2.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.RepositoryItemCheckEdit2.ImageOptions.ImageChecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.Completed2
        Me.RepositoryItemCheckEdit2.Name = "RepositoryItemCheckEdit2"
        '
        'colProductosKardex
        '
        Me.colProductosKardex.Caption = "Kardex"
        Me.colProductosKardex.ColumnEdit = Me.RepositoryItemCheckEdit3
        Me.colProductosKardex.FieldName = "EsKardex"
        Me.colProductosKardex.Name = "colProductosKardex"
        Me.colProductosKardex.OptionsColumn.AllowEdit = False
        Me.colProductosKardex.OptionsColumn.ReadOnly = True
        Me.colProductosKardex.Visible = True
        Me.colProductosKardex.VisibleIndex = 13
        '
        'RepositoryItemCheckEdit3
        '
        Me.RepositoryItemCheckEdit3.AutoHeight = False
        Me.RepositoryItemCheckEdit3.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.RepositoryItemCheckEdit3.ImageOptions.ImageChecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.Completed
        Me.RepositoryItemCheckEdit3.Name = "RepositoryItemCheckEdit3"
        '
        'colProductosSucursales
        '
        Me.colProductosSucursales.Caption = "Producto tiene sucursales"
        Me.colProductosSucursales.FieldName = "TieneSucursales"
        Me.colProductosSucursales.Name = "colProductosSucursales"
        Me.colProductosSucursales.OptionsColumn.AllowEdit = False
        Me.colProductosSucursales.OptionsColumn.ReadOnly = True
        Me.colProductosSucursales.Visible = True
        Me.colProductosSucursales.VisibleIndex = 14
        '
        'GridColumn19
        '
        Me.GridColumn19.Caption = "ProductosApoyo"
        Me.GridColumn19.FieldName = "ProductosApoyo"
        Me.GridColumn19.Name = "GridColumn19"
        Me.GridColumn19.OptionsColumn.AllowEdit = False
        Me.GridColumn19.OptionsColumn.ReadOnly = True
        Me.GridColumn19.Visible = True
        Me.GridColumn19.VisibleIndex = 16
        '
        'GridColumn20
        '
        Me.GridColumn20.Caption = "ClaveKardex"
        Me.GridColumn20.FieldName = "ClaveKardex"
        Me.GridColumn20.Name = "GridColumn20"
        Me.GridColumn20.OptionsColumn.AllowEdit = False
        Me.GridColumn20.OptionsColumn.AllowFocus = False
        Me.GridColumn20.OptionsColumn.ReadOnly = True
        Me.GridColumn20.Visible = True
        Me.GridColumn20.VisibleIndex = 17
        '
        'GridColumn21
        '
        Me.GridColumn21.Caption = "Concepto Kardex"
        Me.GridColumn21.FieldName = "ProductoClave"
        Me.GridColumn21.Name = "GridColumn21"
        Me.GridColumn21.OptionsColumn.AllowEdit = False
        Me.GridColumn21.OptionsColumn.ReadOnly = True
        '
        'GridColumn22
        '
        Me.GridColumn22.Caption = "Clave Kardex Concepto"
        Me.GridColumn22.FieldName = "ClaveKardexConcepto"
        Me.GridColumn22.Name = "GridColumn22"
        Me.GridColumn22.OptionsColumn.AllowEdit = False
        Me.GridColumn22.OptionsColumn.ReadOnly = True
        '
        'colSucursales
        '
        Me.colSucursales.Caption = "Sucursales Nombre"
        Me.colSucursales.FieldName = "Sucursal"
        Me.colSucursales.Name = "colSucursales"
        Me.colSucursales.OptionsColumn.AllowEdit = False
        Me.colSucursales.OptionsColumn.ReadOnly = True
        '
        'colProductosProveedor
        '
        Me.colProductosProveedor.Caption = "Proveedor"
        Me.colProductosProveedor.FieldName = "Proveedor"
        Me.colProductosProveedor.Name = "colProductosProveedor"
        Me.colProductosProveedor.OptionsColumn.AllowEdit = False
        Me.colProductosProveedor.OptionsColumn.ReadOnly = True
        '
        'GridColumn13
        '
        Me.GridColumn13.Caption = "Estatus"
        Me.GridColumn13.FieldName = "Estatus"
        Me.GridColumn13.Name = "GridColumn13"
        Me.GridColumn13.OptionsColumn.AllowEdit = False
        Me.GridColumn13.OptionsColumn.ReadOnly = True
        '
        'GridColumn23
        '
        Me.GridColumn23.Caption = "Fecha Cancelación"
        Me.GridColumn23.DisplayFormat.FormatString = "c2"
        Me.GridColumn23.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.GridColumn23.FieldName = "FechaCancelacion"
        Me.GridColumn23.Name = "GridColumn23"
        Me.GridColumn23.OptionsColumn.AllowEdit = False
        Me.GridColumn23.OptionsColumn.ReadOnly = True
        '
        'colExistencia
        '
        Me.colExistencia.Caption = "Existencia"
        Me.colExistencia.ColumnEdit = Me.RepositoryItemCheckEdit3
        Me.colExistencia.FieldName = "Seleccionado"
        Me.colExistencia.Name = "colExistencia"
        Me.colExistencia.OptionsColumn.AllowEdit = False
        Me.colExistencia.OptionsColumn.ReadOnly = True
        Me.colExistencia.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Seleccionado", "c2")})
        Me.colExistencia.Visible = True
        Me.colExistencia.VisibleIndex = 15
        '
        'GridColumn18
        '
        Me.GridColumn18.Caption = "Proveedor Nombre Comercial"
        Me.GridColumn18.FieldName = "ProveedorNombreComercial"
        Me.GridColumn18.Name = "GridColumn18"
        '
        'GridColumn38
        '
        Me.GridColumn38.Caption = "Check"
        Me.GridColumn38.ColumnEdit = Me.RepositoryItemCheckEdit3
        Me.GridColumn38.FieldName = "Check"
        Me.GridColumn38.Name = "GridColumn38"
        Me.GridColumn38.OptionsColumn.AllowEdit = False
        Me.GridColumn38.OptionsColumn.ReadOnly = True
        Me.GridColumn38.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Check", "c2")})
        Me.GridColumn38.Visible = True
        Me.GridColumn38.VisibleIndex = 18
        '
        'colFecha
        '
        Me.colFecha.Caption = "FechaVenceKardex"
        Me.colFecha.DisplayFormat.FormatString = "g"
        Me.colFecha.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.colFecha.FieldName = "FechaVenceKardex"
        Me.colFecha.Name = "colFecha"
        Me.colFecha.OptionsColumn.AllowEdit = False
        Me.colFecha.OptionsColumn.ReadOnly = True
        Me.colFecha.Visible = True
        Me.colFecha.VisibleIndex = 19
        '
        'colUnidades
        '
        Me.colUnidades.Caption = "EsUnidad"
        Me.colUnidades.ColumnEdit = Me.RepositoryItemCheckEdit4
        Me.colUnidades.FieldName = "EsUnidad"
        Me.colUnidades.Name = "colUnidades"
        Me.colUnidades.OptionsColumn.AllowEdit = False
        Me.colUnidades.OptionsColumn.ReadOnly = True
        Me.colUnidades.Visible = True
        Me.colUnidades.VisibleIndex = 20
        '
        'RepositoryItemCheckEdit4
        '
        Me.RepositoryItemCheckEdit4.AutoHeight = False
        Me.RepositoryItemCheckEdit4.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.RepositoryItemCheckEdit4.ImageOptions.ImageChecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.Completed
        Me.RepositoryItemCheckEdit4.ImageOptions.ImageGrayed = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.Grayed
        Me.RepositoryItemCheckEdit4.ImageOptions.ImageUnchecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.Uncompleted
        Me.RepositoryItemCheckEdit4.Name = "RepositoryItemCheckEdit4"
        '
        'GridColumn26
        '
        Me.GridColumn26.Caption = "Cantidad Mínima para etiquetar"
        Me.GridColumn26.FieldName = "CantidadMinimaParaEtiquetar"
        Me.GridColumn26.Name = "GridColumn26"
        '
        'GridColumn27
        '
        Me.GridColumn27.Caption = "DetallarImpuestosEnImpresion"
        Me.GridColumn27.FieldName = "DetallarImpuestosEnImpresion"
        Me.GridColumn27.Name = "GridColumn27"
        '
        'GridColumn30
        '
        Me.GridColumn30.Caption = "TieneSucursales"
        Me.GridColumn30.FieldName = "TieneSucursales"
        Me.GridColumn30.Name = "GridColumn30"
        Me.GridColumn30.OptionsColumn.ReadOnly = True
        Me.GridColumn30.OptionsEditForm.Visible = DevExpress.Utils.DefaultBoolean.[False]
        '
        'RepositoryItemCheckEdit5
        '
        Me.RepositoryItemCheckEdit5.AutoHeight = False
        Me.RepositoryItemCheckEdit5.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.[Default]
        Me.RepositoryItemCheckEdit5.DisplayValueChecked = "Sí"
        Me.RepositoryItemCheckEdit5.DisplayValueGrayed = "Indeterminado"
        Me.RepositoryItemCheckEdit5.Name = "RepositoryItemCheckEdit5"
        '
        'GeneralLargeImageCollection
        '
        Me.GeneralLargeImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.GeneralLargeImageCollection.ImageStream = CType(resources.GetObject("GeneralLargeImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralLargeImageCollection.Images.SetKeyName(0, "New_8115_32x32.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(1, "Edit_8116_32x32.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(2, "Open_8117_32x32.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(3, "Copy_8118_32x32.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(4, "Delete_8119_32x32.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(5, "Properties_8120_32x32.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(6, "Preview_8121_32x32.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(7, "Refresh_8122_32x32.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(8, "FilterGroup_8363_32x32.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(9, "GrantSupervisor_10022_32x32.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(10, "Bitacora_10308_32x32.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(11, "Contabilizado_11255_32x32.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(12, "Undo_8548_32x32.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(13, "TiposCatalogosBusqueda_11266_32x32.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(14, "Salir_8421_32x32.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(15, "CopyToClipBoard_9535_32x32.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(16, "SinAargarArchivos_9950_32x32.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(17, "Correo.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(18, "XML.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(19, "CFDIPDF_32x32.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(20, "Timbrar_32x32.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(21, "PDF_9524_32x32.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(22, "CFDI_10280_32x32.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(23, "Procesar_10306_32x32.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(24, "Print_8197_32x32.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(25, "EXCEL_16.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(26, "Prev_16.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(27, "ABM_16.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(28, "VM_16.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(29, "RM_16.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(30, "pdf.png")
        '
        'XtraProgressControl1
        '
        Me.XtraProgressControl1.Location = New System.Drawing.Point(480, 119)
        Me.XtraProgressControl1.MaxValue = 100
        Me.XtraProgressControl1.MinValue = 0
        Me.XtraProgressControl1.Name = "RepositoryItemProgressBar1"
        Me.XtraProgressControl1.ShowPorcentage = False
        Me.XtraProgressControl1.Size = New System.Drawing.Size(126, 121)
        Me.XtraProgressControl1.Step = 0
        Me.XtraProgressControl1.TabIndex = 11
        Me.XtraProgressControl1.Value = 0
        Me.XtraProgressControl1.Visible = False
        '
        'PanelControl4
        '
        Me.PanelControl4.Controls.Add(Me.cboAnos)
        Me.PanelControl4.Controls.Add(Me.xLabel9)
        Me.PanelControl4.Controls.Add(Me.spnNumero)
        Me.PanelControl4.Controls.Add(Me.xLabel7)
        Me.PanelControl4.Controls.Add(Me.cmdProductosExistenciasFiltro)
        Me.PanelControl4.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl4.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl4.Name = "PanelControl4"
        Me.PanelControl4.Size = New System.Drawing.Size(1360, 27)
        Me.PanelControl4.TabIndex = 10
        '
        'cboAnos
        '
        Me.cboAnos.Location = New System.Drawing.Point(150, 2)
        Me.cboAnos.MenuManager = Me.RibbonControl
        Me.cboAnos.Name = "cboAnos"
        Me.cboAnos.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboAnos.Properties.Items.AddRange(New Object() {"", "Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio"})
        Me.cboAnos.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboAnos.Size = New System.Drawing.Size(100, 20)
        Me.cboAnos.TabIndex = 6
        '
        'xLabel9
        '
        Me.xLabel9.Enabled = False
        Me.xLabel9.Location = New System.Drawing.Point(123, 6)
        Me.xLabel9.Name = "xLabel9"
        Me.xLabel9.Size = New System.Drawing.Size(23, 13)
        Me.xLabel9.TabIndex = 5
        Me.xLabel9.Text = "Mes:"
        Me.xLabel9.Visible = False
        '
        'spnNumero
        '
        Me.spnNumero.EditValue = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.spnNumero.Location = New System.Drawing.Point(41, 2)
        Me.spnNumero.MenuManager = Me.RibbonControl
        Me.spnNumero.Name = "spnNumero"
        Me.spnNumero.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnNumero.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnNumero.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnNumero.Properties.IsFloatValue = False
        Me.spnNumero.Properties.Mask.EditMask = "n0"
        Me.spnNumero.Properties.MaxLength = 4
        Me.spnNumero.Properties.MaxValue = New Decimal(New Integer() {2100, 0, 0, 0})
        Me.spnNumero.Properties.MinValue = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.spnNumero.Properties.ReadOnly = True
        Me.spnNumero.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.spnNumero.Size = New System.Drawing.Size(61, 20)
        Me.spnNumero.TabIndex = 4
        '
        'xLabel7
        '
        Me.xLabel7.Location = New System.Drawing.Point(12, 6)
        Me.xLabel7.Name = "xLabel7"
        Me.xLabel7.Size = New System.Drawing.Size(23, 13)
        Me.xLabel7.TabIndex = 3
        Me.xLabel7.Text = "Año:"
        '
        'cmdProductosExistenciasFiltro
        '
        Me.cmdProductosExistenciasFiltro.Enabled = False
        Me.cmdProductosExistenciasFiltro.Location = New System.Drawing.Point(268, 1)
        Me.cmdProductosExistenciasFiltro.Name = "cmdProductosExistenciasFiltro"
        Me.cmdProductosExistenciasFiltro.Size = New System.Drawing.Size(75, 23)
        Me.cmdProductosExistenciasFiltro.TabIndex = 2
        Me.cmdProductosExistenciasFiltro.Text = "Buscar"
        Me.cmdProductosExistenciasFiltro.Visible = False
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup3, Me.RibbonPageGroup5, Me.RibbonPageGroup2})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Edición"
        '
        'RibbonPageGroup3
        '
        Me.RibbonPageGroup3.ItemLinks.Add(Me.stiGeneralPreveiw)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.stiGeneralPrint)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.stiGeneralEXCEL)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.stiGeneralTXT)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.stiGeneralXML)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.stiGeneralPDF)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.Text = "Edición"
        '
        'stiGeneralPreveiw
        '
        Me.stiGeneralPreveiw.Caption = "Imprimir"
        Me.stiGeneralPreveiw.Id = 34
        Me.stiGeneralPreveiw.ImageOptions.LargeImageIndex = 0
        Me.stiGeneralPreveiw.Name = "stiGeneralPreveiw"
        ToolTipTitleItem1.Text = "Imprimir"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Imprimir una muestra de los datos capturados en el formato de la representación i" & _
    "mpresa de un CFDI."
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "Ayuda"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.stiGeneralPreveiw.SuperTip = SuperToolTip1
        '
        'stiGeneralPrint
        '
        Me.stiGeneralPrint.Caption = "Cancelar"
        Me.stiGeneralPrint.Id = 35
        Me.stiGeneralPrint.ImageOptions.LargeImageIndex = 30
        Me.stiGeneralPrint.Name = "stiGeneralPrint"
        ToolTipTitleItem3.Text = "Cancelar"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "A"
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = "Ayuda"
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip2.Items.Add(ToolTipTitleItem4)
        Me.stiGeneralPrint.SuperTip = SuperToolTip2
        '
        'stiGeneralEXCEL
        '
        Me.stiGeneralEXCEL.Caption = "Excel"
        Me.stiGeneralEXCEL.Id = 36
        Me.stiGeneralEXCEL.ImageOptions.LargeImageIndex = 29
        Me.stiGeneralEXCEL.Name = "stiGeneralEXCEL"
        ToolTipTitleItem5.Text = "Excel"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Exportar los datos a un archivo de Excel."
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = "Ayuda"
        SuperToolTip3.Items.Add(ToolTipTitleItem5)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem3)
        SuperToolTip3.Items.Add(ToolTipTitleItem6)
        Me.stiGeneralEXCEL.SuperTip = SuperToolTip3
        '
        'stiGeneralTXT
        '
        Me.stiGeneralTXT.Caption = "TXT"
        Me.stiGeneralTXT.Description = "Exportar los datos a un archivo de texto."
        Me.stiGeneralTXT.Id = 11
        Me.stiGeneralTXT.ImageOptions.LargeImageIndex = 6
        Me.stiGeneralTXT.Name = "stiGeneralTXT"
        ToolTipTitleItem7.Text = "TXT"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Exportar los datos a un archivo de texto."
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "Ayuda"
        SuperToolTip4.Items.Add(ToolTipTitleItem7)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.Items.Add(ToolTipSeparatorItem4)
        SuperToolTip4.Items.Add(ToolTipTitleItem8)
        Me.stiGeneralTXT.SuperTip = SuperToolTip4
        Me.stiGeneralTXT.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'stiGeneralXML
        '
        Me.stiGeneralXML.Caption = "XML"
        Me.stiGeneralXML.Description = "Exportar los datos a un archivo XML."
        Me.stiGeneralXML.Id = 24
        Me.stiGeneralXML.ImageOptions.LargeImageIndex = 22
        Me.stiGeneralXML.Name = "stiGeneralXML"
        '
        'stiGeneralPDF
        '
        Me.stiGeneralPDF.Caption = "PDF"
        Me.stiGeneralPDF.Id = 30
        Me.stiGeneralPDF.ImageOptions.LargeImageIndex = 27
        Me.stiGeneralPDF.Name = "stiGeneralPDF"
        Me.stiGeneralPDF.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'RibbonPageGroup5
        '
        Me.RibbonPageGroup5.ItemLinks.Add(Me.stiGeneralChart_ShowHideFieldList)
        Me.RibbonPageGroup5.ItemLinks.Add(Me.stiGeneralChart_ShowHideLegend)
        Me.RibbonPageGroup5.ItemLinks.Add(Me.stiGeneralChart_Options)
        Me.RibbonPageGroup5.Name = "RibbonPageGroup5"
        Me.RibbonPageGroup5.Text = "Gráfica"
        '
        'stiGeneralChart_ShowHideFieldList
        '
        Me.stiGeneralChart_ShowHideFieldList.Caption = "Lista de campos"
        Me.stiGeneralChart_ShowHideFieldList.Id = 21
        Me.stiGeneralChart_ShowHideFieldList.ImageOptions.LargeImageIndex = 18
        Me.stiGeneralChart_ShowHideFieldList.Name = "stiGeneralChart_ShowHideFieldList"
        '
        'stiGeneralChart_ShowHideLegend
        '
        Me.stiGeneralChart_ShowHideLegend.Caption = "Leyenda"
        Me.stiGeneralChart_ShowHideLegend.Description = "Mostrar u ocultar la leyenda."
        Me.stiGeneralChart_ShowHideLegend.Id = 12
        Me.stiGeneralChart_ShowHideLegend.ImageOptions.LargeImageIndex = 17
        Me.stiGeneralChart_ShowHideLegend.Name = "stiGeneralChart_ShowHideLegend"
        ToolTipTitleItem9.Text = "Leyenda"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Mostrar u ocultar la leyenda."
        ToolTipTitleItem10.LeftIndent = 6
        ToolTipTitleItem10.Text = "Ayuda"
        SuperToolTip5.Items.Add(ToolTipTitleItem9)
        SuperToolTip5.Items.Add(ToolTipItem5)
        SuperToolTip5.Items.Add(ToolTipSeparatorItem5)
        SuperToolTip5.Items.Add(ToolTipTitleItem10)
        Me.stiGeneralChart_ShowHideLegend.SuperTip = SuperToolTip5
        '
        'stiGeneralChart_Options
        '
        Me.stiGeneralChart_Options.Caption = "Buscar"
        Me.stiGeneralChart_Options.Description = "Mostrar las opciones de la gráfica."
        Me.stiGeneralChart_Options.Id = 16
        Me.stiGeneralChart_Options.ImageOptions.LargeImageIndex = 19
        Me.stiGeneralChart_Options.Name = "stiGeneralChart_Options"
        ToolTipTitleItem11.Text = "Opciones"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Mostrar las opciones de la gráfica."
        ToolTipTitleItem12.LeftIndent = 6
        ToolTipTitleItem12.Text = "Ayuda"
        SuperToolTip6.Items.Add(ToolTipTitleItem11)
        SuperToolTip6.Items.Add(ToolTipItem6)
        SuperToolTip6.Items.Add(ToolTipSeparatorItem6)
        SuperToolTip6.Items.Add(ToolTipTitleItem12)
        Me.stiGeneralChart_Options.SuperTip = SuperToolTip6
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.stiGeneralFormatCondicional)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.stiGeneralAutoFilterGrupoFiltro)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.stiGeneralAgrupamiento)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.stiGeneralRestaurarDiseño)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Diseño"
        '
        'stiGeneralFormatCondicional
        '
        Me.stiGeneralFormatCondicional.Caption = "Formato condicional"
        Me.stiGeneralFormatCondicional.Id = 19
        Me.stiGeneralFormatCondicional.ImageOptions.LargeImageIndex = 20
        Me.stiGeneralFormatCondicional.Name = "stiGeneralFormatCondicional"
        Me.stiGeneralFormatCondicional.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'stiGeneralAutoFilterGrupoFiltro
        '
        Me.stiGeneralAutoFilterGrupoFiltro.Caption = "Filtro automático"
        Me.stiGeneralAutoFilterGrupoFiltro.Description = "Mostrar u ocultar la fila de filtro automático."
        Me.stiGeneralAutoFilterGrupoFiltro.Id = 13
        Me.stiGeneralAutoFilterGrupoFiltro.ImageOptions.LargeImageIndex = 21
        Me.stiGeneralAutoFilterGrupoFiltro.Name = "stiGeneralAutoFilterGrupoFiltro"
        ToolTipTitleItem13.Text = "Filtro automático"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Mostrar u ocultar la fila de filtro automático."
        ToolTipTitleItem14.LeftIndent = 6
        ToolTipTitleItem14.Text = "Ayuda"
        SuperToolTip7.Items.Add(ToolTipTitleItem13)
        SuperToolTip7.Items.Add(ToolTipItem7)
        SuperToolTip7.Items.Add(ToolTipSeparatorItem7)
        SuperToolTip7.Items.Add(ToolTipTitleItem14)
        Me.stiGeneralAutoFilterGrupoFiltro.SuperTip = SuperToolTip7
        Me.stiGeneralAutoFilterGrupoFiltro.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'stiGeneralAgrupamiento
        '
        Me.stiGeneralAgrupamiento.Caption = "Agrupamiento"
        Me.stiGeneralAgrupamiento.Description = "Mostrar u ocultar el panel de agrupamiento."
        Me.stiGeneralAgrupamiento.Id = 14
        Me.stiGeneralAgrupamiento.ImageOptions.LargeImageIndex = 22
        Me.stiGeneralAgrupamiento.Name = "stiGeneralAgrupamiento"
        ToolTipTitleItem15.Text = "Agrupamiento"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Mostrar u ocultar el panel de agrupamiento."
        ToolTipTitleItem16.LeftIndent = 6
        ToolTipTitleItem16.Text = "Ayuda"
        SuperToolTip8.Items.Add(ToolTipTitleItem15)
        SuperToolTip8.Items.Add(ToolTipItem8)
        SuperToolTip8.Items.Add(ToolTipSeparatorItem8)
        SuperToolTip8.Items.Add(ToolTipTitleItem16)
        Me.stiGeneralAgrupamiento.SuperTip = SuperToolTip8
        '
        'stiGeneralRestaurarDiseño
        '
        Me.stiGeneralRestaurarDiseño.Caption = "Restaurar diseño"
        Me.stiGeneralRestaurarDiseño.Id = 17
        Me.stiGeneralRestaurarDiseño.ImageOptions.LargeImageIndex = 14
        Me.stiGeneralRestaurarDiseño.Name = "stiGeneralRestaurarDiseño"
        ToolTipTitleItem17.Text = "Restaurar diseño"
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "Restaurar el diseño original de la tabla."
        ToolTipTitleItem18.LeftIndent = 6
        ToolTipTitleItem18.Text = "Ayuda (F1)"
        SuperToolTip9.Items.Add(ToolTipTitleItem17)
        SuperToolTip9.Items.Add(ToolTipItem9)
        SuperToolTip9.Items.Add(ToolTipTitleItem18)
        Me.stiGeneralRestaurarDiseño.SuperTip = SuperToolTip9
        '
        'xFEC540111
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1360, 579)
        Me.DescripcionFormulario = "Controla tarjetas de crédito para la compra de productos."
        Me.FechaCreacionFormulario = New Date(2019, 5, 22, 12, 58, 23, 0)
        Me.IconOptions.Icon = CType(resources.GetObject("$this.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "xFEC540111"
        Me.ProgramadorAutor = "Programador1"
        Me.Text = "COMPRAS BASE"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvwPADRE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdEncabezado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvwProductosExistencias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GeneralLargeImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl4.ResumeLayout(False)
        Me.PanelControl4.PerformLayout()
        CType(Me.cboAnos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnNumero.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gvwPADRE As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn24 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn36 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn31 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn25 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn29 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn28 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colProductosApoyo As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn65 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grdEncabezado As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvwProductosExistencias As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents SpinColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFamilia As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colProductosKardex As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colProductosSucursales As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn19 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn20 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn21 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn22 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSucursales As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colProductosProveedor As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn23 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colExistencia As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn18 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn38 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFecha As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colUnidades As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit4 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents GridColumn26 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn27 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn30 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit5 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents PanelControl4 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cboAnos As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents xLabel9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents spnNumero As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents xLabel7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmdProductosExistenciasFiltro As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents RibbonPageGroup3 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents stiGeneralPreveiw As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents stiGeneralPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents stiGeneralEXCEL As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents stiGeneralTXT As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents stiGeneralXML As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents stiGeneralPDF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup5 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents stiGeneralChart_ShowHideFieldList As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents stiGeneralChart_ShowHideLegend As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents stiGeneralChart_Options As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents stiGeneralFormatCondicional As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents stiGeneralAutoFilterGrupoFiltro As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents stiGeneralAgrupamiento As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents stiGeneralRestaurarDiseño As DevExpress.XtraBars.BarButtonItem
End Class
