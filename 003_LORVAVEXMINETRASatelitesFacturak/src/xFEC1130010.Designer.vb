Imports LORVAVEX.MINETRA
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.eF.Core

Partial Public Class xFEC1130010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC1130010))
        Me.GridViewClientes = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.ColumnSelect = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEditCL = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.ColumnCliente = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColumnVenta = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColumnId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColumnIdC = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColumnLugar = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColumnMoneda = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColumnCurrid = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColumnFechaDoc = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColumnFechaVto = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColumnVencido = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridReporte = New DevExpress.XtraGrid.GridControl()
        Me.GridViewReporte = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn7 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn9 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn11 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn12 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn13 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn14 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn15 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn16 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn17 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn18 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn19 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn20 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn21 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn22 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn24 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn25 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn26 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn27 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn28 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.PageRecibos = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.rpgLista = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.bbiBuscar = New DevExpress.XtraBars.BarButtonItem()
        Me.bcConsultar = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.bcInsertar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnEliminar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnEditar = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.btnEliminarItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.btnInsertarItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.btnEditarItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.btnBuscarItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem5 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.GridLista = New DevExpress.XtraGrid.GridControl()
        Me.GridViewC = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn5 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn6 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.GridColumn23 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn8 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn10 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.ComboBoxEditMes = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlFiltro = New DevExpress.XtraLayout.LayoutControl()
        Me.SpinEditAnio = New DevExpress.XtraEditors.SpinEdit()
        Me.btnMostrar = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlGroupFiltro = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemAnio = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemMes = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemMostrar = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LabelTitulo = New DevExpress.XtraEditors.LabelControl()
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
        Me.RibbonImageCollectionXLarge = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewClientes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditCL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridReporte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewReporte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnEliminarItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnInsertarItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnEditarItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnBuscarItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridLista, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComboBoxEditMes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlFiltro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlFiltro.SuspendLayout()
        CType(Me.SpinEditAnio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroupFiltro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemAnio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemMes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemMostrar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonImageCollectionXLarge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbiBuscar})
        Me.RibbonControl.LargeImages = Me.RibbonImageCollectionXLarge
        Me.RibbonControl.MaxItemId = 10
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.PageRecibos})
        Me.RibbonControl.Size = New System.Drawing.Size(1061, 131)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.LabelTitulo)
        Me.ClientPanel.Controls.Add(Me.GridReporte)
        Me.ClientPanel.Controls.Add(Me.LayoutControl1)
        Me.ClientPanel.Controls.Add(Me.LayoutControlFiltro)
        Me.ClientPanel.Controls.Add(Me.GridLista)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 131)
        Me.ClientPanel.Size = New System.Drawing.Size(1061, 378)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "")
        Me.GeneralSmallImageCollection.Images.SetKeyName(4, "")
        '
        'GridViewClientes
        '
        Me.GridViewClientes.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ColumnSelect, Me.ColumnCliente, Me.ColumnVenta, Me.ColumnId, Me.ColumnIdC, Me.ColumnLugar, Me.ColumnMoneda, Me.ColumnCurrid, Me.ColumnFechaDoc, Me.ColumnFechaVto, Me.ColumnVencido})
        Me.GridViewClientes.GridControl = Me.GridReporte
        Me.GridViewClientes.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        Me.GridViewClientes.Name = "GridViewClientes"
        Me.GridViewClientes.OptionsView.ColumnAutoWidth = False
        '
        'ColumnSelect
        '
        Me.ColumnSelect.Caption = "S"
        Me.ColumnSelect.ColumnEdit = Me.RepositoryItemCheckEditCL
        Me.ColumnSelect.FieldName = "Select"
        Me.ColumnSelect.Name = "ColumnSelect"
        Me.ColumnSelect.Visible = True
        Me.ColumnSelect.VisibleIndex = 0
        Me.ColumnSelect.Width = 25
        '
        'RepositoryItemCheckEditCL
        '
        Me.RepositoryItemCheckEditCL.AutoHeight = False
        Me.RepositoryItemCheckEditCL.Name = "RepositoryItemCheckEditCL"
        '
        'ColumnCliente
        '
        Me.ColumnCliente.Caption = "Cliente"
        Me.ColumnCliente.FieldName = "Cliente"
        Me.ColumnCliente.Name = "ColumnCliente"
        Me.ColumnCliente.OptionsColumn.AllowEdit = False
        Me.ColumnCliente.Visible = True
        Me.ColumnCliente.VisibleIndex = 1
        Me.ColumnCliente.Width = 130
        '
        'ColumnVenta
        '
        Me.ColumnVenta.Caption = "Venta"
        Me.ColumnVenta.FieldName = "Venta"
        Me.ColumnVenta.Name = "ColumnVenta"
        Me.ColumnVenta.OptionsColumn.AllowEdit = False
        Me.ColumnVenta.Visible = True
        Me.ColumnVenta.VisibleIndex = 2
        Me.ColumnVenta.Width = 40
        '
        'ColumnId
        '
        Me.ColumnId.Caption = "TC"
        Me.ColumnId.FieldName = "TC"
        Me.ColumnId.Name = "ColumnId"
        Me.ColumnId.OptionsColumn.AllowEdit = False
        Me.ColumnId.Visible = True
        Me.ColumnId.VisibleIndex = 3
        Me.ColumnId.Width = 40
        '
        'ColumnIdC
        '
        Me.ColumnIdC.Caption = "CLIORDV"
        Me.ColumnIdC.FieldName = "CLIORDV"
        Me.ColumnIdC.Name = "ColumnIdC"
        Me.ColumnIdC.OptionsColumn.AllowEdit = False
        Me.ColumnIdC.Width = 40
        '
        'ColumnLugar
        '
        Me.ColumnLugar.Caption = "LUGAR"
        Me.ColumnLugar.FieldName = "LUGAR"
        Me.ColumnLugar.Name = "ColumnLugar"
        Me.ColumnLugar.OptionsColumn.AllowEdit = False
        Me.ColumnLugar.Width = 40
        '
        'ColumnMoneda
        '
        Me.ColumnMoneda.Caption = "MONEDA"
        Me.ColumnMoneda.FieldName = "MONEDA"
        Me.ColumnMoneda.Name = "ColumnMoneda"
        Me.ColumnMoneda.OptionsColumn.AllowEdit = False
        Me.ColumnMoneda.Width = 40
        '
        'ColumnCurrid
        '
        Me.ColumnCurrid.Caption = "TIPCAM"
        Me.ColumnCurrid.DisplayFormat.FormatString = "n2"
        Me.ColumnCurrid.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.ColumnCurrid.FieldName = "TIPCAM"
        Me.ColumnCurrid.Name = "ColumnCurrid"
        Me.ColumnCurrid.OptionsColumn.AllowEdit = False
        Me.ColumnCurrid.Visible = True
        Me.ColumnCurrid.VisibleIndex = 4
        Me.ColumnCurrid.Width = 40
        '
        'ColumnFechaDoc
        '
        Me.ColumnFechaDoc.Caption = "FECHDOC"
        Me.ColumnFechaDoc.DisplayFormat.FormatString = "n2"
        Me.ColumnFechaDoc.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.ColumnFechaDoc.FieldName = "FECHDOC"
        Me.ColumnFechaDoc.Name = "ColumnFechaDoc"
        Me.ColumnFechaDoc.OptionsColumn.AllowEdit = False
        Me.ColumnFechaDoc.Visible = True
        Me.ColumnFechaDoc.VisibleIndex = 5
        Me.ColumnFechaDoc.Width = 80
        '
        'ColumnFechaVto
        '
        Me.ColumnFechaVto.Caption = "FECHVTO"
        Me.ColumnFechaVto.DisplayFormat.FormatString = "n2"
        Me.ColumnFechaVto.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.ColumnFechaVto.FieldName = "FECHVTO"
        Me.ColumnFechaVto.Name = "ColumnFechaVto"
        Me.ColumnFechaVto.OptionsColumn.AllowEdit = False
        Me.ColumnFechaVto.Visible = True
        Me.ColumnFechaVto.VisibleIndex = 6
        Me.ColumnFechaVto.Width = 80
        '
        'ColumnVencido
        '
        Me.ColumnVencido.Caption = "VENCIDO"
        Me.ColumnVencido.DisplayFormat.FormatString = "n2"
        Me.ColumnVencido.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.ColumnVencido.FieldName = "VENCIDO"
        Me.ColumnVencido.Name = "ColumnVencido"
        Me.ColumnVencido.OptionsColumn.AllowEdit = False
        Me.ColumnVencido.Visible = True
        Me.ColumnVencido.VisibleIndex = 7
        Me.ColumnVencido.Width = 80
        '
        'GridReporte
        '
        Me.GridReporte.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        GridLevelNode1.LevelTemplate = Me.GridViewClientes
        GridLevelNode1.RelationName = ""
        Me.GridReporte.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1})
        Me.GridReporte.Location = New System.Drawing.Point(520, 62)
        Me.GridReporte.MainView = Me.GridViewReporte
        Me.GridReporte.MenuManager = Me.RibbonControl
        Me.GridReporte.Name = "GridReporte"
        Me.GridReporte.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEditCL})
        Me.GridReporte.Size = New System.Drawing.Size(530, 302)
        Me.GridReporte.TabIndex = 13
        Me.GridReporte.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewReporte, Me.GridViewClientes})
        '
        'GridViewReporte
        '
        Me.GridViewReporte.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn7, Me.GridColumn9, Me.GridColumn11, Me.GridColumn12, Me.GridColumn13, Me.GridColumn14, Me.GridColumn15, Me.GridColumn16, Me.GridColumn17, Me.GridColumn18, Me.GridColumn19, Me.GridColumn20, Me.GridColumn21, Me.GridColumn22, Me.GridColumn24, Me.GridColumn25, Me.GridColumn26, Me.GridColumn27, Me.GridColumn28})
        Me.GridViewReporte.GridControl = Me.GridReporte
        Me.GridViewReporte.Name = "GridViewReporte"
        '
        'GridColumn7
        '
        Me.GridColumn7.Caption = ""
        Me.GridColumn7.FieldName = ""
        Me.GridColumn7.Name = "GridColumn7"
        '
        'GridColumn9
        '
        Me.GridColumn9.Caption = ""
        Me.GridColumn9.FieldName = ""
        Me.GridColumn9.Name = "GridColumn9"
        Me.GridColumn9.OptionsColumn.AllowEdit = False
        Me.GridColumn9.Visible = True
        Me.GridColumn9.VisibleIndex = 0
        Me.GridColumn9.Width = 85
        '
        'GridColumn11
        '
        Me.GridColumn11.Caption = ""
        Me.GridColumn11.FieldName = ""
        Me.GridColumn11.Name = "GridColumn11"
        Me.GridColumn11.OptionsColumn.AllowEdit = False
        Me.GridColumn11.Visible = True
        Me.GridColumn11.VisibleIndex = 1
        Me.GridColumn11.Width = 71
        '
        'GridColumn12
        '
        Me.GridColumn12.Caption = ""
        Me.GridColumn12.FieldName = ""
        Me.GridColumn12.Name = "GridColumn12"
        Me.GridColumn12.OptionsColumn.AllowEdit = False
        Me.GridColumn12.Visible = True
        Me.GridColumn12.VisibleIndex = 2
        Me.GridColumn12.Width = 71
        '
        'GridColumn13
        '
        Me.GridColumn13.Caption = ""
        Me.GridColumn13.FieldName = ""
        Me.GridColumn13.Name = "GridColumn13"
        Me.GridColumn13.OptionsColumn.AllowEdit = False
        Me.GridColumn13.Visible = True
        Me.GridColumn13.VisibleIndex = 3
        Me.GridColumn13.Width = 71
        '
        'GridColumn14
        '
        Me.GridColumn14.Caption = ""
        Me.GridColumn14.FieldName = ""
        Me.GridColumn14.Name = "GridColumn14"
        Me.GridColumn14.OptionsColumn.AllowEdit = False
        Me.GridColumn14.Visible = True
        Me.GridColumn14.VisibleIndex = 4
        Me.GridColumn14.Width = 71
        '
        'GridColumn15
        '
        Me.GridColumn15.Caption = ""
        Me.GridColumn15.DisplayFormat.FormatString = "n2"
        Me.GridColumn15.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn15.FieldName = ""
        Me.GridColumn15.Name = "GridColumn15"
        Me.GridColumn15.Visible = True
        Me.GridColumn15.VisibleIndex = 5
        Me.GridColumn15.Width = 71
        '
        'GridColumn16
        '
        Me.GridColumn16.Caption = ""
        Me.GridColumn16.FieldName = ""
        Me.GridColumn16.Name = "GridColumn16"
        Me.GridColumn16.OptionsColumn.AllowEdit = False
        '
        'GridColumn17
        '
        Me.GridColumn17.Caption = ""
        Me.GridColumn17.FieldName = ""
        Me.GridColumn17.Name = "GridColumn17"
        Me.GridColumn17.OptionsColumn.AllowEdit = False
        '
        'GridColumn18
        '
        Me.GridColumn18.Caption = ""
        Me.GridColumn18.FieldName = ""
        Me.GridColumn18.Name = "GridColumn18"
        Me.GridColumn18.OptionsColumn.AllowEdit = False
        '
        'GridColumn19
        '
        Me.GridColumn19.Caption = ""
        Me.GridColumn19.FieldName = ""
        Me.GridColumn19.Name = "GridColumn19"
        Me.GridColumn19.OptionsColumn.AllowEdit = False
        '
        'GridColumn20
        '
        Me.GridColumn20.Caption = ""
        Me.GridColumn20.FieldName = ""
        Me.GridColumn20.Name = "GridColumn20"
        Me.GridColumn20.OptionsColumn.AllowEdit = False
        '
        'GridColumn21
        '
        Me.GridColumn21.Caption = ""
        Me.GridColumn21.FieldName = ""
        Me.GridColumn21.Name = "GridColumn21"
        Me.GridColumn21.OptionsColumn.AllowEdit = False
        '
        'GridColumn22
        '
        Me.GridColumn22.Caption = ""
        Me.GridColumn22.FieldName = ""
        Me.GridColumn22.Name = "GridColumn22"
        Me.GridColumn22.OptionsColumn.AllowEdit = False
        '
        'GridColumn24
        '
        Me.GridColumn24.Caption = ""
        Me.GridColumn24.FieldName = ""
        Me.GridColumn24.Name = "GridColumn24"
        Me.GridColumn24.OptionsColumn.AllowEdit = False
        '
        'GridColumn25
        '
        Me.GridColumn25.Caption = ""
        Me.GridColumn25.FieldName = ""
        Me.GridColumn25.Name = "GridColumn25"
        Me.GridColumn25.OptionsColumn.AllowEdit = False
        '
        'GridColumn26
        '
        Me.GridColumn26.Caption = ""
        Me.GridColumn26.FieldName = ""
        Me.GridColumn26.Name = "GridColumn26"
        Me.GridColumn26.OptionsColumn.AllowEdit = False
        '
        'GridColumn27
        '
        Me.GridColumn27.Caption = ""
        Me.GridColumn27.FieldName = ""
        Me.GridColumn27.Name = "GridColumn27"
        Me.GridColumn27.OptionsColumn.AllowEdit = False
        '
        'GridColumn28
        '
        Me.GridColumn28.Caption = ""
        Me.GridColumn28.DisplayFormat.FormatString = ""
        Me.GridColumn28.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.GridColumn28.FieldName = ""
        Me.GridColumn28.Name = "GridColumn28"
        Me.GridColumn28.OptionsColumn.AllowEdit = False
        Me.GridColumn28.Visible = True
        Me.GridColumn28.VisibleIndex = 6
        Me.GridColumn28.Width = 72
        '
        'PageRecibos
        '
        Me.PageRecibos.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.rpgLista})
        Me.PageRecibos.Name = "PageRecibos"
        Me.PageRecibos.Text = "Comprasr"
        '
        'rpgLista
        '
        Me.rpgLista.ItemLinks.Add(Me.bbiBuscar)
        Me.rpgLista.Name = "rpgLista"
        Me.rpgLista.Text = "Operaciones"
        '
        'bbiBuscar
        '
        Me.bbiBuscar.Caption = "Buscar"
        Me.bbiBuscar.Id = 9
        Me.bbiBuscar.LargeImageIndex = 2
        Me.bbiBuscar.Name = "bbiBuscar"
        '
        'bcConsultar
        '
        Me.bcConsultar.Image = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.eFacturasWinForms.Bus_Setup_32
        Me.bcConsultar.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.bcConsultar.Location = New System.Drawing.Point(12, 12)
        Me.bcConsultar.Name = "bcConsultar"
        Me.bcConsultar.Size = New System.Drawing.Size(34, 30)
        Me.bcConsultar.StyleController = Me.LayoutControl1
        ToolTipTitleItem1.Text = "Buscar"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Buscar Factura"
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "F9"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.bcConsultar.SuperTip = SuperToolTip1
        Me.bcConsultar.TabIndex = 2
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LayoutControl1.Controls.Add(Me.bcConsultar)
        Me.LayoutControl1.Controls.Add(Me.bcInsertar)
        Me.LayoutControl1.Controls.Add(Me.btnEliminar)
        Me.LayoutControl1.Controls.Add(Me.btnEditar)
        Me.LayoutControl1.Location = New System.Drawing.Point(468, 52)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(1029, 151, 250, 350))
        Me.LayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl1.Root = Me.LayoutControlGroup3
        Me.LayoutControl1.Size = New System.Drawing.Size(58, 195)
        Me.LayoutControl1.TabIndex = 17
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'bcInsertar
        '
        Me.bcInsertar.Image = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.eFacturasWinForms.Service_16
        Me.bcInsertar.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.bcInsertar.Location = New System.Drawing.Point(12, 153)
        Me.bcInsertar.Name = "btnEliminar"
        Me.bcInsertar.Size = New System.Drawing.Size(34, 30)
        Me.bcInsertar.StyleController = Me.LayoutControl1
        ToolTipTitleItem3.Text = "Eliminar Item"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Elimina producto seleccionado"
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = "F9"
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.Items.Add(ToolTipTitleItem4)
        Me.bcInsertar.SuperTip = SuperToolTip2
        Me.bcInsertar.TabIndex = 2
        '
        'btnEliminar
        '
        Me.btnEliminar.Image = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.eFacturasWinForms.Error_New_32
        Me.btnEliminar.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnEliminar.Location = New System.Drawing.Point(12, 46)
        Me.btnEliminar.Name = "btnInsertar"
        Me.btnEliminar.Size = New System.Drawing.Size(34, 30)
        Me.btnEliminar.StyleController = Me.LayoutControl1
        ToolTipTitleItem5.Text = "Insertar Producto [Servicio]"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Añade producto seleccionado"
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = "F9"
        SuperToolTip3.Items.Add(ToolTipTitleItem5)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipTitleItem6)
        Me.btnEliminar.SuperTip = SuperToolTip3
        Me.btnEliminar.TabIndex = 5
        '
        'btnEditar
        '
        Me.btnEditar.Image = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.eFacturasWinForms.edit_icono_8005_24
        Me.btnEditar.ImageList = Me.GeneralSmallImageCollection
        Me.btnEditar.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnEditar.Location = New System.Drawing.Point(12, 80)
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(34, 30)
        Me.btnEditar.StyleController = Me.LayoutControl1
        ToolTipTitleItem7.Text = "Modificar Producto"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Modifica Producto seleccionado"
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "F9"
        SuperToolTip4.Items.Add(ToolTipTitleItem7)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.Items.Add(ToolTipTitleItem8)
        Me.btnEditar.SuperTip = SuperToolTip4
        Me.btnEditar.TabIndex = 18
        '
        'LayoutControlGroup3
        '
        Me.LayoutControlGroup3.CustomizationFormText = "Root"
        Me.LayoutControlGroup3.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup3.GroupBordersVisible = False
        Me.LayoutControlGroup3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.btnEliminarItem, Me.btnInsertarItem, Me.btnEditarItem, Me.btnBuscarItem, Me.EmptySpaceItem5})
        Me.LayoutControlGroup3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup3.Name = "Root"
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(58, 195)
        Me.LayoutControlGroup3.Text = "Root"
        Me.LayoutControlGroup3.TextVisible = False
        '
        'btnEliminarItem
        '
        Me.btnEliminarItem.Control = Me.btnEditar
        Me.btnEliminarItem.CustomizationFormText = "btnEliminarItem"
        Me.btnEliminarItem.Location = New System.Drawing.Point(0, 68)
        Me.btnEliminarItem.Name = "btnEliminarItem"
        Me.btnEliminarItem.Size = New System.Drawing.Size(38, 34)
        Me.btnEliminarItem.Text = "btnEliminarItem"
        Me.btnEliminarItem.TextSize = New System.Drawing.Size(0, 0)
        Me.btnEliminarItem.TextToControlDistance = 0
        Me.btnEliminarItem.TextVisible = False
        '
        'btnInsertarItem
        '
        Me.btnInsertarItem.Control = Me.btnEliminar
        Me.btnInsertarItem.CustomizationFormText = "btnInsertarItem"
        Me.btnInsertarItem.Location = New System.Drawing.Point(0, 34)
        Me.btnInsertarItem.Name = "btnInsertarItem"
        Me.btnInsertarItem.Size = New System.Drawing.Size(38, 34)
        Me.btnInsertarItem.Text = "btnInsertarItem"
        Me.btnInsertarItem.TextSize = New System.Drawing.Size(0, 0)
        Me.btnInsertarItem.TextToControlDistance = 0
        Me.btnInsertarItem.TextVisible = False
        '
        'btnEditarItem
        '
        Me.btnEditarItem.Control = Me.bcConsultar
        Me.btnEditarItem.CustomizationFormText = "btnEditarItem"
        Me.btnEditarItem.Location = New System.Drawing.Point(0, 0)
        Me.btnEditarItem.Name = "btnEditarItem"
        Me.btnEditarItem.Size = New System.Drawing.Size(38, 34)
        Me.btnEditarItem.Text = "btnEditarItem"
        Me.btnEditarItem.TextSize = New System.Drawing.Size(0, 0)
        Me.btnEditarItem.TextToControlDistance = 0
        Me.btnEditarItem.TextVisible = False
        '
        'btnBuscarItem
        '
        Me.btnBuscarItem.Control = Me.bcInsertar
        Me.btnBuscarItem.CustomizationFormText = "btnBuscarItem"
        Me.btnBuscarItem.Location = New System.Drawing.Point(0, 141)
        Me.btnBuscarItem.Name = "btnBuscarItem"
        Me.btnBuscarItem.Size = New System.Drawing.Size(38, 34)
        Me.btnBuscarItem.Text = "btnBuscarItem"
        Me.btnBuscarItem.TextSize = New System.Drawing.Size(0, 0)
        Me.btnBuscarItem.TextToControlDistance = 0
        Me.btnBuscarItem.TextVisible = False
        Me.btnBuscarItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.OnlyInCustomization
        '
        'EmptySpaceItem5
        '
        Me.EmptySpaceItem5.AllowHotTrack = False
        Me.EmptySpaceItem5.CustomizationFormText = "EmptySpaceItem5"
        Me.EmptySpaceItem5.Location = New System.Drawing.Point(0, 102)
        Me.EmptySpaceItem5.Name = "EmptySpaceItem5"
        Me.EmptySpaceItem5.Size = New System.Drawing.Size(38, 39)
        Me.EmptySpaceItem5.Text = "EmptySpaceItem5"
        Me.EmptySpaceItem5.TextSize = New System.Drawing.Size(0, 0)
        '
        'GridLista
        '
        Me.GridLista.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GridLista.Location = New System.Drawing.Point(9, 62)
        Me.GridLista.MainView = Me.GridViewC
        Me.GridLista.MenuManager = Me.RibbonControl
        Me.GridLista.Name = "GridLista"
        Me.GridLista.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEdit2})
        Me.GridLista.Size = New System.Drawing.Size(464, 301)
        Me.GridLista.TabIndex = 3
        Me.GridLista.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewC})
        '
        'GridViewC
        '
        Me.GridViewC.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn1, Me.GridColumn2, Me.GridColumn3, Me.GridColumn4, Me.GridColumn5, Me.GridColumn6, Me.GridColumn23, Me.GridColumn8, Me.GridColumn10})
        Me.GridViewC.GridControl = Me.GridLista
        Me.GridViewC.Name = "GridViewC"
        Me.GridViewC.OptionsView.ColumnAutoWidth = False
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "Cliente"
        Me.GridColumn1.FieldName = "Cliente"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.OptionsColumn.AllowEdit = False
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 0
        Me.GridColumn1.Width = 170
        '
        'GridColumn2
        '
        Me.GridColumn2.Caption = "Orden"
        Me.GridColumn2.FieldName = "Orden"
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.OptionsColumn.AllowEdit = False
        Me.GridColumn2.Visible = True
        Me.GridColumn2.VisibleIndex = 1
        Me.GridColumn2.Width = 45
        '
        'GridColumn3
        '
        Me.GridColumn3.Caption = "TC"
        Me.GridColumn3.FieldName = "Serie"
        Me.GridColumn3.Name = "GridColumn3"
        Me.GridColumn3.OptionsColumn.AllowEdit = False
        Me.GridColumn3.Visible = True
        Me.GridColumn3.VisibleIndex = 2
        Me.GridColumn3.Width = 45
        '
        'GridColumn4
        '
        Me.GridColumn4.Caption = "Guia"
        Me.GridColumn4.FieldName = "Guia"
        Me.GridColumn4.Name = "GridColumn4"
        Me.GridColumn4.OptionsColumn.AllowEdit = False
        Me.GridColumn4.Visible = True
        Me.GridColumn4.VisibleIndex = 3
        Me.GridColumn4.Width = 55
        '
        'GridColumn5
        '
        Me.GridColumn5.Caption = "Factura"
        Me.GridColumn5.DisplayFormat.FormatString = "n2"
        Me.GridColumn5.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn5.FieldName = "Factura"
        Me.GridColumn5.Name = "GridColumn5"
        Me.GridColumn5.OptionsColumn.AllowEdit = False
        Me.GridColumn5.Visible = True
        Me.GridColumn5.VisibleIndex = 4
        Me.GridColumn5.Width = 55
        '
        'GridColumn6
        '
        Me.GridColumn6.Caption = "F"
        Me.GridColumn6.ColumnEdit = Me.RepositoryItemCheckEdit2
        Me.GridColumn6.FieldName = "F"
        Me.GridColumn6.Name = "GridColumn6"
        Me.GridColumn6.OptionsColumn.AllowEdit = False
        Me.GridColumn6.Visible = True
        Me.GridColumn6.VisibleIndex = 5
        Me.GridColumn6.Width = 45
        '
        'RepositoryItemCheckEdit2
        '
        Me.RepositoryItemCheckEdit2.AutoHeight = False
        Me.RepositoryItemCheckEdit2.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.RepositoryItemCheckEdit2.Name = "RepositoryItemCheckEdit2"
        Me.RepositoryItemCheckEdit2.PictureChecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.eFacturasWinForms.OK_16
        Me.RepositoryItemCheckEdit2.PictureUnchecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.eFacturasWinForms.cancel_16
        '
        'GridColumn23
        '
        Me.GridColumn23.Caption = "Cia"
        Me.GridColumn23.FieldName = "Cia"
        Me.GridColumn23.Name = "GridColumn23"
        Me.GridColumn23.OptionsColumn.AllowEdit = False
        Me.GridColumn23.Width = 45
        '
        'GridColumn8
        '
        Me.GridColumn8.Caption = "SUNAT"
        Me.GridColumn8.FieldName = "SUNAT"
        Me.GridColumn8.Name = "GridColumn8"
        Me.GridColumn8.OptionsColumn.AllowEdit = False
        Me.GridColumn8.Width = 45
        '
        'GridColumn10
        '
        Me.GridColumn10.Caption = "DATAFLUX"
        Me.GridColumn10.FieldName = "DATAFLUX"
        Me.GridColumn10.Name = "GridColumn10"
        Me.GridColumn10.OptionsColumn.AllowEdit = False
        Me.GridColumn10.Width = 45
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.SimpleButton1)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(1232, 22, 250, 350))
        Me.LayoutControl2.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl2.Root = Me.LayoutControlGroup2
        Me.LayoutControl2.Size = New System.Drawing.Size(394, 97)
        Me.LayoutControl2.TabIndex = 0
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Location = New System.Drawing.Point(294, 63)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(88, 22)
        Me.SimpleButton1.StyleController = Me.LayoutControl2
        Me.SimpleButton1.TabIndex = 6
        Me.SimpleButton1.Text = "SimpleButton1"
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.CustomizationFormText = "Root"
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem2, Me.EmptySpaceItem1})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "Root"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(394, 97)
        Me.LayoutControlGroup2.Text = "Root"
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.CustomizationFormText = ""
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(374, 51)
        Me.LayoutControlItem1.Text = ""
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(46, 13)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.SimpleButton1
        Me.LayoutControlItem2.CustomizationFormText = "LayoutControlItem2"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(282, 51)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(92, 26)
        Me.LayoutControlItem2.Text = "LayoutControlItem2"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextToControlDistance = 0
        Me.LayoutControlItem2.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 51)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(282, 26)
        Me.EmptySpaceItem1.Text = "EmptySpaceItem1"
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'ComboBoxEditMes
        '
        Me.ComboBoxEditMes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxEditMes.Location = New System.Drawing.Point(135, 12)
        Me.ComboBoxEditMes.Name = "ComboBoxEditMes"
        Me.ComboBoxEditMes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ComboBoxEditMes.Properties.Items.AddRange(New Object() {"", "", "", "", "", "", "", "", "", "", "", ""})
        Me.ComboBoxEditMes.Size = New System.Drawing.Size(95, 20)
        Me.ComboBoxEditMes.StyleController = Me.LayoutControlFiltro
        Me.ComboBoxEditMes.TabIndex = 11
        '
        'LayoutControlFiltro
        '
        Me.LayoutControlFiltro.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LayoutControlFiltro.Controls.Add(Me.ComboBoxEditMes)
        Me.LayoutControlFiltro.Controls.Add(Me.SpinEditAnio)
        Me.LayoutControlFiltro.Controls.Add(Me.btnMostrar)
        Me.LayoutControlFiltro.Location = New System.Drawing.Point(0, 10)
        Me.LayoutControlFiltro.Name = "LayoutControlFiltro"
        Me.LayoutControlFiltro.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControlFiltro.Root = Me.LayoutControlGroupFiltro
        Me.LayoutControlFiltro.Size = New System.Drawing.Size(326, 46)
        Me.LayoutControlFiltro.TabIndex = 16
        Me.LayoutControlFiltro.Text = "LayoutControlFiltro"
        '
        'SpinEditAnio
        '
        Me.SpinEditAnio.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SpinEditAnio.EditValue = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.SpinEditAnio.Location = New System.Drawing.Point(38, 12)
        Me.SpinEditAnio.Name = "SpinEditAnio"
        Me.SpinEditAnio.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.SpinEditAnio.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.SpinEditAnio.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.SpinEditAnio.Properties.IsFloatValue = False
        Me.SpinEditAnio.Properties.Mask.EditMask = ""
        Me.SpinEditAnio.Properties.MaxLength = 4
        Me.SpinEditAnio.Properties.MaxValue = New Decimal(New Integer() {2100, 0, 0, 0})
        Me.SpinEditAnio.Properties.MinValue = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.SpinEditAnio.Size = New System.Drawing.Size(67, 20)
        Me.SpinEditAnio.StyleController = Me.LayoutControlFiltro
        Me.SpinEditAnio.TabIndex = 9
        '
        'btnMostrar
        '
        Me.btnMostrar.Location = New System.Drawing.Point(234, 12)
        Me.btnMostrar.Name = "btnMostrar"
        Me.btnMostrar.Size = New System.Drawing.Size(80, 22)
        Me.btnMostrar.StyleController = Me.LayoutControlFiltro
        Me.btnMostrar.TabIndex = 7
        Me.btnMostrar.Text = ""
        '
        'LayoutControlGroupFiltro
        '
        Me.LayoutControlGroupFiltro.CustomizationFormText = "LayoutControlGroupFiltro"
        Me.LayoutControlGroupFiltro.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroupFiltro.GroupBordersVisible = False
        Me.LayoutControlGroupFiltro.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemAnio, Me.ItemMes, Me.ItemMostrar})
        Me.LayoutControlGroupFiltro.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroupFiltro.Name = "LayoutControlGroupFiltro"
        Me.LayoutControlGroupFiltro.Size = New System.Drawing.Size(326, 46)
        Me.LayoutControlGroupFiltro.Text = "LayoutControlGroupFiltro"
        Me.LayoutControlGroupFiltro.TextVisible = False
        '
        'ItemAnio
        '
        Me.ItemAnio.Control = Me.SpinEditAnio
        Me.ItemAnio.CustomizationFormText = ""
        Me.ItemAnio.Location = New System.Drawing.Point(0, 0)
        Me.ItemAnio.Name = "ItemAnio"
        Me.ItemAnio.Size = New System.Drawing.Size(97, 26)
        Me.ItemAnio.Text = ""
        Me.ItemAnio.TextSize = New System.Drawing.Size(23, 13)
        '
        'ItemMes
        '
        Me.ItemMes.Control = Me.ComboBoxEditMes
        Me.ItemMes.CustomizationFormText = ""
        Me.ItemMes.Location = New System.Drawing.Point(97, 0)
        Me.ItemMes.Name = "ItemMes"
        Me.ItemMes.Size = New System.Drawing.Size(125, 26)
        Me.ItemMes.Text = ""
        Me.ItemMes.TextSize = New System.Drawing.Size(23, 13)
        '
        'ItemMostrar
        '
        Me.ItemMostrar.Control = Me.btnMostrar
        Me.ItemMostrar.CustomizationFormText = "ItemMostrar"
        Me.ItemMostrar.Location = New System.Drawing.Point(222, 0)
        Me.ItemMostrar.Name = "ItemMostrar"
        Me.ItemMostrar.Size = New System.Drawing.Size(84, 26)
        Me.ItemMostrar.Text = "ItemMostrar"
        Me.ItemMostrar.TextSize = New System.Drawing.Size(0, 0)
        Me.ItemMostrar.TextToControlDistance = 0
        Me.ItemMostrar.TextVisible = False
        '
        'LabelTitulo
        '
        Me.LabelTitulo.Appearance.Font = New System.Drawing.Font("", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitulo.Location = New System.Drawing.Point(542, 17)
        Me.LabelTitulo.Name = "LabelTitulo"
        Me.LabelTitulo.Size = New System.Drawing.Size(225, 23)
        Me.LabelTitulo.TabIndex = 14
        Me.LabelTitulo.Text = ""
        '
        'RibbonImageCollectionXLarge
        '
        Me.RibbonImageCollectionXLarge.ImageSize = New System.Drawing.Size(32, 32)
        Me.RibbonImageCollectionXLarge.ImageStream = CType(resources.GetObject("RibbonImageCollectionXLarge.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.RibbonImageCollectionXLarge.Images.SetKeyName(0, "")
        Me.RibbonImageCollectionXLarge.Images.SetKeyName(1, "")
        Me.RibbonImageCollectionXLarge.Images.SetKeyName(2, "")
        '
        'xFEC1130010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1061, 540)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "xFEC1130010"
        Me.Text = "xFEC1130010"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        Me.ClientPanel.PerformLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewClientes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditCL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridReporte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewReporte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnEliminarItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnInsertarItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnEditarItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnBuscarItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridLista, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComboBoxEditMes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlFiltro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlFiltro.ResumeLayout(False)
        CType(Me.SpinEditAnio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroupFiltro, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemAnio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemMes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemMostrar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonImageCollectionXLarge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GridViewClientes As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents ColumnSelect As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEditCL As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents ColumnCliente As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ColumnVenta As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ColumnId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ColumnIdC As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ColumnLugar As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ColumnMoneda As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ColumnCurrid As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ColumnFechaDoc As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ColumnFechaVto As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ColumnVencido As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridReporte As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewReporte As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn7 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn9 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn11 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn12 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn13 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn14 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn15 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn16 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn17 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn18 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn19 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn20 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn21 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn22 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn24 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn25 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn26 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn27 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn28 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents PageRecibos As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents rpgLista As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bbiBuscar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bcConsultar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents bcInsertar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnEliminar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnEditar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlGroup3 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents btnEliminarItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnInsertarItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnEditarItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnBuscarItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem5 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents GridLista As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewC As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn5 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn6 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents GridColumn23 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn8 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn10 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LayoutControl2 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents ComboBoxEditMes As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlFiltro As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents SpinEditAnio As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents btnMostrar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlGroupFiltro As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ItemAnio As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemMes As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemMostrar As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LabelTitulo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents RibbonImageCollectionXLarge As DevExpress.Utils.ImageCollection

End Class
