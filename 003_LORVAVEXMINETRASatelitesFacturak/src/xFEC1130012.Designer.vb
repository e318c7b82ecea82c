Partial Class xFEC1130012
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC1130012))
        Dim gridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim superToolTip18 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem38 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem20 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem20 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem39 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip19 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem40 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem21 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem21 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem41 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip20 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem42 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem22 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipTitleItem43 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip21 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem44 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem23 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem23 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem45 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip22 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem46 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem24 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem24 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem47 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip23 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem48 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem25 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem25 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem49 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.GridView12 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn136 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn137 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn138 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn190 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn191 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn192 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn193 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn194 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn195 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn196 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn197 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControl2 = New DevExpress.XtraGrid.GridControl()
        Me.GridView13 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn198 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn199 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn200 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn201 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn202 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn203 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn204 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn205 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn206 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn207 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn208 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn209 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn210 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn211 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn212 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn213 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn214 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn215 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn216 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BtnMostrarOpciones = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnAsociarCliente = New DevExpress.XtraBars.BarButtonItem()
        Me.GeneralImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.xLayControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.TxtNombreEmisor = New DevExpress.XtraEditors.ButtonEdit()
        Me.Root1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.xLayControl = New DevExpress.XtraLayout.LayoutControl()
        Me.txtRFCEmisor = New DevExpress.XtraEditors.TextEdit()
        Me.TextEdit1 = New DevExpress.XtraEditors.TextEdit()
        Me.txtRFCReceptor = New DevExpress.XtraEditors.TextEdit()
        Me.TextEdit2 = New DevExpress.XtraEditors.TextEdit()
        Me.TextEdit3 = New DevExpress.XtraEditors.TextEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GeneralImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.xLayControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.xLayControl1.SuspendLayout()
        CType(Me.TxtNombreEmisor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.xLayControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.xLayControl.SuspendLayout()
        CType(Me.txtRFCEmisor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRFCReceptor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BtnAsociarCliente, Me.BtnMostrarOpciones})
        Me.RibbonControl.LargeImages = Me.GeneralImageCollection
        Me.RibbonControl.MaxItemId = 11
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.RibbonControl.SearchEditItem.EditWidth = 150
        Me.RibbonControl.SearchEditItem.Id = -5000
        Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.RibbonControl.Size = New System.Drawing.Size(1083, 130)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.LayoutControl2)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
        Me.ClientPanel.Size = New System.Drawing.Size(1083, 500)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "Process_16x16c.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "Task-List_16x16c.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "Event_16x16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "tb_Gastos_16x16c.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(4, "OrdenTrabajo_16x16.png")
        '
        'GridView12
        '
        Me.GridView12.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn136, Me.GridColumn137, Me.GridColumn138, Me.GridColumn190, Me.GridColumn191, Me.GridColumn192, Me.GridColumn193, Me.GridColumn194, Me.GridColumn195, Me.GridColumn196, Me.GridColumn197})
        Me.GridView12.GridControl = Me.GridControl2
        Me.GridView12.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        Me.GridView12.Name = "GridView12"
        Me.GridView12.OptionsView.ColumnAutoWidth = False
        '
        'GridColumn136
        '
        Me.GridColumn136.Caption = "Descripción Producto/Servicio"
        Me.GridColumn136.FieldName = "DESCRIPCION"
        Me.GridColumn136.Name = "GridColumn136"
        Me.GridColumn136.OptionsColumn.AllowEdit = False
        Me.GridColumn136.OptionsColumn.ReadOnly = True
        Me.GridColumn136.Visible = True
        Me.GridColumn136.VisibleIndex = 0
        Me.GridColumn136.Width = 380
        '
        'GridColumn137
        '
        Me.GridColumn137.Caption = "Und."
        Me.GridColumn137.FieldName = "Und."
        Me.GridColumn137.Name = "GridColumn137"
        Me.GridColumn137.OptionsColumn.AllowEdit = False
        Me.GridColumn137.OptionsColumn.ReadOnly = True
        Me.GridColumn137.Visible = True
        Me.GridColumn137.VisibleIndex = 1
        Me.GridColumn137.Width = 65
        '
        'GridColumn138
        '
        Me.GridColumn138.Caption = "Cantidad"
        Me.GridColumn138.FieldName = "Cantidad"
        Me.GridColumn138.Name = "GridColumn138"
        Me.GridColumn138.OptionsColumn.AllowEdit = False
        Me.GridColumn138.OptionsColumn.ReadOnly = True
        Me.GridColumn138.Visible = True
        Me.GridColumn138.VisibleIndex = 2
        Me.GridColumn138.Width = 65
        '
        'GridColumn190
        '
        Me.GridColumn190.Caption = "Descuento %"
        Me.GridColumn190.FieldName = "Descuento %"
        Me.GridColumn190.Name = "GridColumn190"
        Me.GridColumn190.OptionsColumn.AllowEdit = False
        Me.GridColumn190.OptionsColumn.ReadOnly = True
        Me.GridColumn190.Width = 50
        '
        'GridColumn191
        '
        Me.GridColumn191.Caption = "Recargo %"
        Me.GridColumn191.FieldName = "Recargo %"
        Me.GridColumn191.Name = "GridColumn191"
        Me.GridColumn191.OptionsColumn.AllowEdit = False
        Me.GridColumn191.OptionsColumn.ReadOnly = True
        Me.GridColumn191.Width = 50
        '
        'GridColumn192
        '
        Me.GridColumn192.Caption = "Inc. Cotizado %"
        Me.GridColumn192.FieldName = "Inc. Cotizado %"
        Me.GridColumn192.Name = "GridColumn192"
        Me.GridColumn192.OptionsColumn.AllowEdit = False
        Me.GridColumn192.OptionsColumn.ReadOnly = True
        Me.GridColumn192.Width = 50
        '
        'GridColumn193
        '
        Me.GridColumn193.Caption = "Precio Unitario"
        Me.GridColumn193.DisplayFormat.FormatString = "c4"
        Me.GridColumn193.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn193.FieldName = "Precio Unitario"
        Me.GridColumn193.Name = "GridColumn193"
        Me.GridColumn193.OptionsColumn.AllowEdit = False
        Me.GridColumn193.OptionsColumn.ReadOnly = True
        Me.GridColumn193.Visible = True
        Me.GridColumn193.VisibleIndex = 3
        Me.GridColumn193.Width = 110
        '
        'GridColumn194
        '
        Me.GridColumn194.Caption = "Precio Cotizado"
        Me.GridColumn194.DisplayFormat.FormatString = "c4"
        Me.GridColumn194.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn194.FieldName = "Precio Cotizado"
        Me.GridColumn194.Name = "GridColumn194"
        Me.GridColumn194.OptionsColumn.AllowEdit = False
        Me.GridColumn194.OptionsColumn.ReadOnly = True
        Me.GridColumn194.Visible = True
        Me.GridColumn194.VisibleIndex = 4
        Me.GridColumn194.Width = 100
        '
        'GridColumn195
        '
        Me.GridColumn195.Caption = "Precio Unitario Neto"
        Me.GridColumn195.DisplayFormat.FormatString = "c4"
        Me.GridColumn195.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn195.FieldName = "Precio Unitario Neto"
        Me.GridColumn195.Name = "GridColumn195"
        Me.GridColumn195.OptionsColumn.AllowEdit = False
        Me.GridColumn195.OptionsColumn.ReadOnly = True
        Me.GridColumn195.Visible = True
        Me.GridColumn195.VisibleIndex = 5
        Me.GridColumn195.Width = 100
        '
        'GridColumn196
        '
        Me.GridColumn196.Caption = "Venta"
        Me.GridColumn196.DisplayFormat.FormatString = "c4"
        Me.GridColumn196.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn196.FieldName = "Venta"
        Me.GridColumn196.Name = "GridColumn196"
        Me.GridColumn196.OptionsColumn.AllowEdit = False
        Me.GridColumn196.OptionsColumn.ReadOnly = True
        Me.GridColumn196.Visible = True
        Me.GridColumn196.VisibleIndex = 6
        Me.GridColumn196.Width = 100
        '
        'GridColumn197
        '
        Me.GridColumn197.Caption = "Ord. Compra"
        Me.GridColumn197.FieldName = "Ord. Compra"
        Me.GridColumn197.Name = "GridColumn197"
        Me.GridColumn197.OptionsColumn.AllowEdit = False
        Me.GridColumn197.OptionsColumn.ReadOnly = True
        '
        'GridControl2
        '
        Me.GridControl2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        gridLevelNode1.LevelTemplate = Me.GridView12
        gridLevelNode1.RelationName = "Level1"
        Me.GridControl2.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {gridLevelNode1})
        Me.GridControl2.Location = New System.Drawing.Point(12, 265)
        Me.GridControl2.MainView = Me.GridView13
        Me.GridControl2.MenuManager = Me.RibbonControl
        Me.GridControl2.Name = "GridControl2"
        Me.GridControl2.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEdit1})
        Me.GridControl2.Size = New System.Drawing.Size(1059, 223)
        Me.GridControl2.TabIndex = 14
        Me.GridControl2.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView13, Me.GridView12})
        '
        'GridView13
        '
        Me.GridView13.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn198, Me.GridColumn199, Me.GridColumn200, Me.GridColumn201, Me.GridColumn202, Me.GridColumn203, Me.GridColumn204, Me.GridColumn205, Me.GridColumn206, Me.GridColumn207, Me.GridColumn208, Me.GridColumn209, Me.GridColumn210, Me.GridColumn211, Me.GridColumn212, Me.GridColumn213, Me.GridColumn214, Me.GridColumn215, Me.GridColumn216})
        Me.GridView13.GridControl = Me.GridControl2
        Me.GridView13.Name = "GridView13"
        '
        'GridColumn198
        '
        Me.GridColumn198.Caption = "Ord. Compra"
        Me.GridColumn198.FieldName = "Ord. Compra"
        Me.GridColumn198.Name = "GridColumn198"
        Me.GridColumn198.OptionsColumn.ReadOnly = True
        '
        'GridColumn199
        '
        Me.GridColumn199.Caption = "Und."
        Me.GridColumn199.FieldName = "Und."
        Me.GridColumn199.Name = "GridColumn199"
        Me.GridColumn199.OptionsColumn.AllowEdit = False
        Me.GridColumn199.OptionsColumn.ReadOnly = True
        Me.GridColumn199.Visible = True
        Me.GridColumn199.VisibleIndex = 0
        Me.GridColumn199.Width = 85
        '
        'GridColumn200
        '
        Me.GridColumn200.Caption = "Número de clave"
        Me.GridColumn200.FieldName = "Número de clave"
        Me.GridColumn200.Name = "GridColumn200"
        Me.GridColumn200.OptionsColumn.AllowEdit = False
        Me.GridColumn200.OptionsColumn.ReadOnly = True
        Me.GridColumn200.Visible = True
        Me.GridColumn200.VisibleIndex = 1
        Me.GridColumn200.Width = 71
        '
        'GridColumn201
        '
        Me.GridColumn201.Caption = "Subcantidad"
        Me.GridColumn201.FieldName = "Subcantidad"
        Me.GridColumn201.Name = "GridColumn201"
        Me.GridColumn201.OptionsColumn.AllowEdit = False
        Me.GridColumn201.OptionsColumn.ReadOnly = True
        Me.GridColumn201.Visible = True
        Me.GridColumn201.VisibleIndex = 2
        Me.GridColumn201.Width = 71
        '
        'GridColumn202
        '
        Me.GridColumn202.Caption = "Total suma tiemp"
        Me.GridColumn202.FieldName = "Total suma tiemp"
        Me.GridColumn202.Name = "GridColumn202"
        Me.GridColumn202.OptionsColumn.AllowEdit = False
        Me.GridColumn202.OptionsColumn.ReadOnly = True
        Me.GridColumn202.Visible = True
        Me.GridColumn202.VisibleIndex = 3
        Me.GridColumn202.Width = 71
        '
        'GridColumn203
        '
        Me.GridColumn203.Caption = "Suma a facturar"
        Me.GridColumn203.FieldName = "Suma a facturar"
        Me.GridColumn203.Name = "GridColumn203"
        Me.GridColumn203.OptionsColumn.AllowEdit = False
        Me.GridColumn203.OptionsColumn.ReadOnly = True
        Me.GridColumn203.Visible = True
        Me.GridColumn203.VisibleIndex = 4
        Me.GridColumn203.Width = 71
        '
        'GridColumn204
        '
        Me.GridColumn204.Caption = "Salario mínimo"
        Me.GridColumn204.DisplayFormat.FormatString = "c4"
        Me.GridColumn204.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn204.FieldName = "Salario mínimo"
        Me.GridColumn204.Name = "GridColumn204"
        Me.GridColumn204.OptionsColumn.ReadOnly = True
        Me.GridColumn204.Visible = True
        Me.GridColumn204.VisibleIndex = 5
        Me.GridColumn204.Width = 71
        '
        'GridColumn205
        '
        Me.GridColumn205.Caption = "Número de veces que se aplica el salario mínimo"
        Me.GridColumn205.FieldName = "Número de veces que se aplica el salario mínimo"
        Me.GridColumn205.Name = "GridColumn205"
        Me.GridColumn205.OptionsColumn.AllowEdit = False
        Me.GridColumn205.OptionsColumn.ReadOnly = True
        '
        'GridColumn206
        '
        Me.GridColumn206.Caption = "Tipo"
        Me.GridColumn206.FieldName = "Tipo"
        Me.GridColumn206.Name = "GridColumn206"
        Me.GridColumn206.OptionsColumn.AllowEdit = False
        Me.GridColumn206.OptionsColumn.ReadOnly = True
        '
        'GridColumn207
        '
        Me.GridColumn207.Caption = "Grupo"
        Me.GridColumn207.FieldName = "Grupo"
        Me.GridColumn207.Name = "GridColumn207"
        Me.GridColumn207.OptionsColumn.AllowEdit = False
        Me.GridColumn207.OptionsColumn.ReadOnly = True
        '
        'GridColumn208
        '
        Me.GridColumn208.Caption = "Unidades físicas"
        Me.GridColumn208.FieldName = "Unidades físicas"
        Me.GridColumn208.Name = "GridColumn208"
        Me.GridColumn208.OptionsColumn.AllowEdit = False
        Me.GridColumn208.OptionsColumn.ReadOnly = True
        '
        'GridColumn209
        '
        Me.GridColumn209.Caption = "Cantidad de reactivos"
        Me.GridColumn209.FieldName = "Cantidad de reactivos"
        Me.GridColumn209.Name = "GridColumn209"
        Me.GridColumn209.OptionsColumn.AllowEdit = False
        Me.GridColumn209.OptionsColumn.ReadOnly = True
        '
        'GridColumn210
        '
        Me.GridColumn210.Caption = "Muestra"
        Me.GridColumn210.FieldName = "Muestra"
        Me.GridColumn210.Name = "GridColumn210"
        Me.GridColumn210.OptionsColumn.AllowEdit = False
        Me.GridColumn210.OptionsColumn.ReadOnly = True
        '
        'GridColumn211
        '
        Me.GridColumn211.Caption = "Descripción Producto/Servicio"
        Me.GridColumn211.FieldName = "Descripción Producto/Servicio"
        Me.GridColumn211.Name = "GridColumn211"
        Me.GridColumn211.OptionsColumn.AllowEdit = False
        Me.GridColumn211.OptionsColumn.ReadOnly = True
        '
        'GridColumn212
        '
        Me.GridColumn212.Caption = "Und."
        Me.GridColumn212.FieldName = "Und."
        Me.GridColumn212.Name = "GridColumn212"
        Me.GridColumn212.OptionsColumn.AllowEdit = False
        Me.GridColumn212.OptionsColumn.ReadOnly = True
        '
        'GridColumn213
        '
        Me.GridColumn213.Caption = "Descuento %"
        Me.GridColumn213.FieldName = "Descuento %"
        Me.GridColumn213.Name = "GridColumn213"
        Me.GridColumn213.OptionsColumn.AllowEdit = False
        Me.GridColumn213.OptionsColumn.ReadOnly = True
        '
        'GridColumn214
        '
        Me.GridColumn214.Caption = "Recargo %"
        Me.GridColumn214.FieldName = "Recargo %"
        Me.GridColumn214.Name = "GridColumn214"
        Me.GridColumn214.OptionsColumn.AllowEdit = False
        Me.GridColumn214.OptionsColumn.ReadOnly = True
        '
        'GridColumn215
        '
        Me.GridColumn215.Caption = "RFC del Emisor"
        Me.GridColumn215.FieldName = "RFC del Emisor"
        Me.GridColumn215.Name = "GridColumn215"
        Me.GridColumn215.OptionsColumn.AllowEdit = False
        Me.GridColumn215.OptionsColumn.ReadOnly = True
        '
        'GridColumn216
        '
        Me.GridColumn216.Caption = "Precio Unitario"
        Me.GridColumn216.DisplayFormat.FormatString = "c4"
        Me.GridColumn216.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn216.FieldName = "Precio Unitario"
        Me.GridColumn216.Name = "GridColumn216"
        Me.GridColumn216.OptionsColumn.AllowEdit = False
        Me.GridColumn216.OptionsColumn.ReadOnly = True
        Me.GridColumn216.Visible = True
        Me.GridColumn216.VisibleIndex = 6
        Me.GridColumn216.Width = 72
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "RibbonPage1"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BtnMostrarOpciones)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BtnAsociarCliente)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "RibbonPage1"
        '
        'BtnMostrarOpciones
        '
        Me.BtnMostrarOpciones.Caption = "Mostrar opciones"
        Me.BtnMostrarOpciones.Id = 10
        Me.BtnMostrarOpciones.ImageOptions.LargeImageIndex = 6
        Me.BtnMostrarOpciones.Name = "BtnMostrarOpciones"
        Me.BtnMostrarOpciones.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        toolTipTitleItem38.Text = "Mostrar opciones"
        toolTipItem20.LeftIndent = 6
        toolTipItem20.Text = "Mostrar opciones"
        toolTipTitleItem39.LeftIndent = 6
        toolTipTitleItem39.Text = "Para saber más pulsa F1."
        superToolTip18.Items.Add(toolTipTitleItem38)
        superToolTip18.Items.Add(toolTipItem20)
        superToolTip18.Items.Add(toolTipSeparatorItem20)
        superToolTip18.Items.Add(toolTipTitleItem39)
        Me.BtnMostrarOpciones.SuperTip = superToolTip18
        '
        'BtnAsociarCliente
        '
        Me.BtnAsociarCliente.Caption = "F.O."
        Me.BtnAsociarCliente.Id = 9
        Me.BtnAsociarCliente.ImageOptions.LargeImageIndex = 2
        Me.BtnAsociarCliente.Name = "BtnAsociarCliente"
        Me.BtnAsociarCliente.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        toolTipTitleItem40.Text = "F.O."
        toolTipItem21.LeftIndent = 6
        toolTipItem21.Text = "Asignar folio"
        toolTipTitleItem41.LeftIndent = 6
        toolTipTitleItem41.Text = "Para saber más pulsa F1."
        superToolTip19.Items.Add(toolTipTitleItem40)
        superToolTip19.Items.Add(toolTipItem21)
        superToolTip19.Items.Add(toolTipSeparatorItem21)
        superToolTip19.Items.Add(toolTipTitleItem41)
        Me.BtnAsociarCliente.SuperTip = superToolTip19
        '
        'GeneralImageCollection
        '
        Me.GeneralImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.GeneralImageCollection.ImageStream = CType(resources.GetObject("GeneralImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralImageCollection.Images.SetKeyName(0, "User_32x32.png")
        Me.GeneralImageCollection.Images.SetKeyName(1, "Search_32x32.png")
        Me.GeneralImageCollection.Images.SetKeyName(2, "Copy_32x32.png")
        Me.GeneralImageCollection.InsertImage(My.Resources.Resources.Import_32x32, "Import_32x32", GetType(My.Resources.Resources), 3)
        Me.GeneralImageCollection.Images.SetKeyName(3, "Import_32x32")
        Me.GeneralImageCollection.InsertImage(My.Resources.Resources.toolbars_32x32, "tb_Gastos_16x16c", GetType(My.Resources.Resources), 4)
        Me.GeneralImageCollection.Images.SetKeyName(4, "tb_Gastos_16x16c")
        Me.GeneralImageCollection.InsertImage(My.Resources.Resources.ChangeConsOrg_32x32, "ChangeConsOrg_32x32", GetType(My.Resources.Resources), 5)
        Me.GeneralImageCollection.Images.SetKeyName(5, "ChangeConsOrg_32x32")
        Me.GeneralImageCollection.InsertImage(My.Resources.Resources.Select_32x321, "Select_32x321", GetType(My.Resources.Resources), 6)
        Me.GeneralImageCollection.Images.SetKeyName(6, "Select_32x321")
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.GroupControl2)
        Me.LayoutControl2.Controls.Add(Me.GroupControl1)
        Me.LayoutControl2.Controls.Add(Me.GridControl2)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(979, 246, 650, 400)
        Me.LayoutControl2.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl2.Root = Me.LayoutControlGroup1
        Me.LayoutControl2.Size = New System.Drawing.Size(1083, 500)
        Me.LayoutControl2.TabIndex = 0
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'GroupControl2
        '
        Me.GroupControl2.Controls.Add(Me.xLayControl1)
        Me.GroupControl2.Location = New System.Drawing.Point(12, 12)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(1059, 70)
        Me.GroupControl2.TabIndex = 15
        Me.GroupControl2.Text = "Desconocido"
        '
        'xLayControl1
        '
        Me.xLayControl1.Controls.Add(Me.TxtNombreEmisor)
        Me.xLayControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.xLayControl1.Location = New System.Drawing.Point(2, 20)
        Me.xLayControl1.Name = "xLayControl1"
        Me.xLayControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(784, 683, 650, 400)
        Me.xLayControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.xLayControl1.Root = Me.Root1
        Me.xLayControl1.Size = New System.Drawing.Size(1055, 48)
        Me.xLayControl1.TabIndex = 0
        Me.xLayControl1.Text = "xLayControl1"
        '
        'TxtNombreEmisor
        '
        Me.TxtNombreEmisor.Location = New System.Drawing.Point(113, 12)
        Me.TxtNombreEmisor.MenuManager = Me.RibbonControl
        Me.TxtNombreEmisor.Name = "TxtNombreEmisor"
        Me.TxtNombreEmisor.Properties.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.TxtNombreEmisor.Properties.Appearance.Options.UseBackColor = True
        Me.TxtNombreEmisor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.TxtNombreEmisor.Size = New System.Drawing.Size(930, 20)
        Me.TxtNombreEmisor.StyleController = Me.xLayControl1
        toolTipTitleItem42.Text = "RFC del Emisor"
        toolTipItem22.LeftIndent = 6
        toolTipItem22.Text = "RFC Del emisor del comprobante fiscal"
        toolTipTitleItem43.LeftIndent = 6
        toolTipTitleItem43.Text = "Para saber más pulsa F1."
        superToolTip20.Items.Add(toolTipTitleItem42)
        superToolTip20.Items.Add(toolTipItem22)
        superToolTip20.Items.Add(toolTipTitleItem43)
        Me.TxtNombreEmisor.SuperTip = superToolTip20
        Me.TxtNombreEmisor.TabIndex = 4
        Me.TxtNombreEmisor.Tag = "RFC01.NOM_ORGC"
        '
        'Root1
        '
        Me.Root1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root1.GroupBordersVisible = False
        Me.Root1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem8})
        Me.Root1.Name = "Root"
        Me.Root1.Size = New System.Drawing.Size(1055, 48)
        Me.Root1.TextVisible = False
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.AppearanceItemCaption.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.LayoutControlItem8.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.LayoutControlItem8.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem8.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem8.Control = Me.TxtNombreEmisor
        Me.LayoutControlItem8.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(1035, 28)
        Me.LayoutControlItem8.Text = "Razón Social del:"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(98, 13)
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.xLayControl)
        Me.GroupControl1.Location = New System.Drawing.Point(12, 86)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(1059, 175)
        Me.GroupControl1.TabIndex = 4
        Me.GroupControl1.Text = "Complemento de Pago"
        '
        'xLayControl
        '
        Me.xLayControl.Controls.Add(Me.txtRFCEmisor)
        Me.xLayControl.Controls.Add(Me.TextEdit1)
        Me.xLayControl.Controls.Add(Me.txtRFCReceptor)
        Me.xLayControl.Controls.Add(Me.TextEdit2)
        Me.xLayControl.Controls.Add(Me.TextEdit3)
        Me.xLayControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.xLayControl.Location = New System.Drawing.Point(2, 20)
        Me.xLayControl.Name = "xLayControl"
        Me.xLayControl.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(784, 683, 650, 400)
        Me.xLayControl.OptionsView.UseDefaultDragAndDropRendering = False
        Me.xLayControl.Root = Me.Root
        Me.xLayControl.Size = New System.Drawing.Size(1055, 153)
        Me.xLayControl.TabIndex = 0
        Me.xLayControl.Text = "xLayControl"
        '
        'txtRFCEmisor
        '
        Me.txtRFCEmisor.Location = New System.Drawing.Point(105, 108)
        Me.txtRFCEmisor.MenuManager = Me.RibbonControl
        Me.txtRFCEmisor.Name = "txtRFCEmisor"
        Me.txtRFCEmisor.Size = New System.Drawing.Size(193, 20)
        Me.txtRFCEmisor.StyleController = Me.xLayControl
        Me.txtRFCEmisor.TabIndex = 8
        '
        'TextEdit1
        '
        Me.TextEdit1.Location = New System.Drawing.Point(105, 84)
        Me.TextEdit1.MenuManager = Me.RibbonControl
        Me.TextEdit1.Name = "TextEdit1"
        Me.TextEdit1.Size = New System.Drawing.Size(193, 20)
        Me.TextEdit1.StyleController = Me.xLayControl
        Me.TextEdit1.TabIndex = 7
        '
        'txtRFCReceptor
        '
        Me.txtRFCReceptor.Location = New System.Drawing.Point(105, 60)
        Me.txtRFCReceptor.MenuManager = Me.RibbonControl
        Me.txtRFCReceptor.Name = "txtRFCReceptor"
        Me.txtRFCReceptor.Size = New System.Drawing.Size(938, 20)
        Me.txtRFCReceptor.StyleController = Me.xLayControl
        toolTipTitleItem44.Text = "RFC del Emisor"
        toolTipItem23.LeftIndent = 6
        toolTipItem23.Text = "RFC Del emisor del comprobante fiscal"
        toolTipTitleItem45.LeftIndent = 6
        toolTipTitleItem45.Text = "Para saber más pulsa F1."
        superToolTip21.Items.Add(toolTipTitleItem44)
        superToolTip21.Items.Add(toolTipItem23)
        superToolTip21.Items.Add(toolTipSeparatorItem23)
        superToolTip21.Items.Add(toolTipTitleItem45)
        Me.txtRFCReceptor.SuperTip = superToolTip21
        Me.txtRFCReceptor.TabIndex = 6
        '
        'TextEdit2
        '
        Me.TextEdit2.Location = New System.Drawing.Point(105, 36)
        Me.TextEdit2.MenuManager = Me.RibbonControl
        Me.TextEdit2.Name = "TextEdit2"
        Me.TextEdit2.Size = New System.Drawing.Size(938, 20)
        Me.TextEdit2.StyleController = Me.xLayControl
        toolTipTitleItem46.Text = "RFC del Emisor"
        toolTipItem24.LeftIndent = 6
        toolTipItem24.Text = "RFC Del emisor del comprobante fiscal"
        toolTipTitleItem47.LeftIndent = 6
        toolTipTitleItem47.Text = "Para saber más pulsa F1."
        superToolTip22.Items.Add(toolTipTitleItem46)
        superToolTip22.Items.Add(toolTipItem24)
        superToolTip22.Items.Add(toolTipSeparatorItem24)
        superToolTip22.Items.Add(toolTipTitleItem47)
        Me.TextEdit2.SuperTip = superToolTip22
        Me.TextEdit2.TabIndex = 5
        '
        'TextEdit3
        '
        Me.TextEdit3.Location = New System.Drawing.Point(105, 12)
        Me.TextEdit3.MenuManager = Me.RibbonControl
        Me.TextEdit3.Name = "TextEdit3"
        Me.TextEdit3.Size = New System.Drawing.Size(195, 20)
        Me.TextEdit3.StyleController = Me.xLayControl
        toolTipTitleItem48.Text = "RFC del Emisor"
        toolTipItem25.LeftIndent = 6
        toolTipItem25.Text = "RFC Del emisor del comprobante fiscal"
        toolTipTitleItem49.LeftIndent = 6
        toolTipTitleItem49.Text = "Para saber más pulsa F1."
        superToolTip23.Items.Add(toolTipTitleItem48)
        superToolTip23.Items.Add(toolTipItem25)
        superToolTip23.Items.Add(toolTipSeparatorItem25)
        superToolTip23.Items.Add(toolTipTitleItem49)
        Me.TextEdit3.SuperTip = superToolTip23
        Me.TextEdit3.TabIndex = 4
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem3, Me.LayoutControlItem4, Me.LayoutControlItem5, Me.EmptySpaceItem2, Me.LayoutControlItem13, Me.EmptySpaceItem3, Me.LayoutControlItem2})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(1055, 153)
        Me.Root.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.AppearanceItemCaption.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.LayoutControlItem3.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.LayoutControlItem3.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem3.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem3.Control = Me.TextEdit3
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(292, 24)
        Me.LayoutControlItem3.Text = "RFC del Emisor:"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(90, 13)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.TextEdit2
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(1035, 24)
        Me.LayoutControlItem4.Text = "RFC del Receptor:"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(90, 13)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.AppearanceItemCaption.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.LayoutControlItem5.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.LayoutControlItem5.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem5.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem5.Control = Me.txtRFCReceptor
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 48)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(1035, 24)
        Me.LayoutControlItem5.Text = "Usuario CFDi:"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(90, 13)
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(292, 0)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(743, 24)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.AppearanceItemCaption.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.LayoutControlItem13.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.LayoutControlItem13.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem13.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem13.Control = Me.TextEdit1
        Me.LayoutControlItem13.Location = New System.Drawing.Point(0, 72)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(290, 24)
        Me.LayoutControlItem13.Text = "No. Proveedor:"
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(90, 13)
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(290, 72)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(737, 61)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.AppearanceItemCaption.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.LayoutControlItem2.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem2.Control = Me.txtRFCEmisor
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 96)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(290, 37)
        Me.LayoutControlItem2.Text = "RFC Proveedor:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(90, 13)
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem6, Me.LayoutControlItem7, Me.LayoutControlItem9})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1083, 500)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.GroupControl1
        Me.LayoutControlItem6.Location = New System.Drawing.Point(0, 74)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(1063, 179)
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.GridControl2
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 253)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(1063, 227)
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextVisible = False
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.GroupControl2
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(1063, 74)
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.AllowHotTrack = False
        Me.LayoutControlItem1.Location = New System.Drawing.Point(278, 144)
        Me.LayoutControlItem1.Name = "EmptySpaceItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(615, 142)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'SplashScreenManager1
        '
        Me.SplashScreenManager1.ClosingDelay = 500
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.AllowHotTrack = False
        Me.LayoutControlItem12.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem12.Name = "EmptySpaceItem1"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(1027, 24)
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        '
        'xFEC1130012
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1083, 661)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.Icon = CType(resources.GetObject("$this.IconOptions.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xFEC1130012"
        Me.Text = "Factura de Egreso"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GeneralImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.xLayControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.xLayControl1.ResumeLayout(False)
        CType(Me.TxtNombreEmisor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.xLayControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.xLayControl.ResumeLayout(False)
        CType(Me.txtRFCEmisor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRFCReceptor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GridView12 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn136 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn137 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn138 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn190 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn191 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn192 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn193 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn194 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn195 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn196 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn197 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridView13 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn198 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn199 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn200 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn201 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn202 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn203 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn204 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn205 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn206 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn207 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn208 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn209 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn210 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn211 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn212 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn213 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn214 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn215 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn216 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents BtnMostrarOpciones As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnAsociarCliente As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GeneralImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents xLayControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents TxtNombreEmisor As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents Root1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents xLayControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtRFCEmisor As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEdit1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtRFCReceptor As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEdit2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEdit3 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.EmptySpaceItem
End Class
