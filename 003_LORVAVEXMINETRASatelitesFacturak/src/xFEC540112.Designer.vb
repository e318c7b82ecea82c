Partial Class xFEC540112
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC540112))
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
		Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
		Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.GridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.GridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.GridColumn5 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.GridColumn6 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.GridColumn7 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.GridColumn8 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.GridColumn9 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.GridColumn10 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.GridColumn11 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
		Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
		Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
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
		Me.GridColumn23 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.GridColumn24 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.GridColumn25 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.GridColumn26 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.RepositoryItemCheckEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
		Me.GridColumn27 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.RepositoryItemCheckEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
		Me.GridColumn28 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.GridColumn29 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.GridColumn30 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.GridColumn31 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.GridColumn32 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.GridColumn33 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.GridColumn34 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.GridColumn35 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.GridColumn36 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.GridColumn37 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.GridColumn38 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.GridColumn39 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.GridColumn40 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.GridColumn41 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.RepositoryItemCheckEdit4 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
		Me.GridColumn42 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.GridColumn43 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.GridColumn44 = New DevExpress.XtraGrid.Columns.GridColumn()
		Me.RepositoryItemCheckEdit5 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
		Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
		Me.XtraProgressControl1 = New LORVAVEX.MINETRA.WinForms.XtraProgressControl()
		Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
		Me.ComboBoxEdit1 = New DevExpress.XtraEditors.ComboBoxEdit()
		Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
		Me.SpinEdit1 = New DevExpress.XtraEditors.SpinEdit()
		Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
		Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
		Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
		Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
		Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
		Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
		Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem()
		Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem()
		Me.BarButtonItem5 = New DevExpress.XtraBars.BarButtonItem()
		Me.BarButtonItem6 = New DevExpress.XtraBars.BarButtonItem()
		Me.BarButtonItem7 = New DevExpress.XtraBars.BarButtonItem()
		Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
		Me.BarButtonItem8 = New DevExpress.XtraBars.BarButtonItem()
		Me.BarButtonItem9 = New DevExpress.XtraBars.BarButtonItem()
		Me.BarButtonItem10 = New DevExpress.XtraBars.BarButtonItem()
		Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
		Me.BarButtonItem11 = New DevExpress.XtraBars.BarButtonItem()
		Me.BarButtonItem12 = New DevExpress.XtraBars.BarButtonItem()
		Me.BarButtonItem13 = New DevExpress.XtraBars.BarButtonItem()
		Me.BarButtonItem14 = New DevExpress.XtraBars.BarButtonItem()
		Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
		Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
		CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.ClientPanel.SuspendLayout()
		CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.RepositoryItemCheckEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.RepositoryItemCheckEdit4, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.RepositoryItemCheckEdit5, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.PanelControl1.SuspendLayout()
		CType(Me.ComboBoxEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.SpinEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'RibbonControl
		'
		Me.RibbonControl.ExpandCollapseItem.Id = 0
		Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItem5, Me.BarButtonItem9, Me.BarButtonItem12, Me.BarButtonItem13, Me.BarButtonItem10, Me.BarButtonItem14, Me.BarButtonItem11, Me.BarButtonItem8, Me.BarButtonItem6, Me.BarButtonItem7, Me.BarButtonItem2, Me.BarButtonItem3, Me.BarButtonItem4, Me.BarButtonItem1})
		Me.RibbonControl.LargeImages = Me.ImageCollection1
		Me.RibbonControl.MaxItemId = 38
		Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
		Me.RibbonControl.Size = New System.Drawing.Size(1360, 130)
		Me.RibbonControl.Toolbar.ShowCustomizeItem = False
		'
		'ClientPanel
		'
		Me.ClientPanel.Controls.Add(Me.XtraProgressControl1)
		Me.ClientPanel.Controls.Add(Me.GridControl1)
		Me.ClientPanel.Controls.Add(Me.PanelControl1)
		Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
		Me.ClientPanel.Size = New System.Drawing.Size(1360, 418)
		'
		'GeneralSmallImageCollection
		'
		Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject(""), DevExpress.Utils.ImageCollectionStreamer)
		Me.GeneralSmallImageCollection.Images.SetKeyName(0, "")
		Me.GeneralSmallImageCollection.Images.SetKeyName(1, "")
		Me.GeneralSmallImageCollection.Images.SetKeyName(2, "")
		Me.GeneralSmallImageCollection.Images.SetKeyName(3, "")
		Me.GeneralSmallImageCollection.Images.SetKeyName(4, "")
		'
		'GridView2
		'
		Me.GridView2.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn1, Me.GridColumn2, Me.GridColumn3, Me.GridColumn4, Me.GridColumn5, Me.GridColumn6, Me.GridColumn7, Me.GridColumn8, Me.GridColumn9, Me.GridColumn10, Me.GridColumn11})
		Me.GridView2.GridControl = Me.GridControl1
		Me.GridView2.Name = ""
		Me.GridView2.OptionsView.ShowGroupPanel = False
		'
		'GridColumn1
		'
		Me.GridColumn1.Caption = ""
		Me.GridColumn1.FieldName = ""
		Me.GridColumn1.Name = ""
		Me.GridColumn1.Width = 300
		'
		'GridColumn2
		'
		Me.GridColumn2.Caption = ""
		Me.GridColumn2.FieldName = ""
		Me.GridColumn2.Name = ""
		'
		'GridColumn3
		'
		Me.GridColumn3.Caption = ""
		Me.GridColumn3.FieldName = ""
		Me.GridColumn3.Name = ""
		Me.GridColumn3.OptionsColumn.AllowEdit = False
		Me.GridColumn3.OptionsColumn.ReadOnly = True
		Me.GridColumn3.Visible = True
		Me.GridColumn3.VisibleIndex = 1
		Me.GridColumn3.Width = 158
		'
		'GridColumn4
		'
		Me.GridColumn4.Caption = ""
		Me.GridColumn4.DisplayFormat.FormatString = ""
		Me.GridColumn4.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
		Me.GridColumn4.FieldName = ""
		Me.GridColumn4.Name = ""
		Me.GridColumn4.OptionsColumn.AllowEdit = False
		Me.GridColumn4.OptionsColumn.ReadOnly = True
		Me.GridColumn4.Visible = True
		Me.GridColumn4.VisibleIndex = 2
		Me.GridColumn4.Width = 144
		'
		'GridColumn5
		'
		Me.GridColumn5.Caption = ""
		Me.GridColumn5.FieldName = ""
		Me.GridColumn5.Name = ""
		Me.GridColumn5.OptionsColumn.AllowEdit = False
		Me.GridColumn5.OptionsColumn.AllowFocus = False
		Me.GridColumn5.OptionsColumn.ReadOnly = True
		Me.GridColumn5.Visible = True
		Me.GridColumn5.VisibleIndex = 3
		Me.GridColumn5.Width = 126
		'
		'GridColumn6
		'
		Me.GridColumn6.Caption = ""
		Me.GridColumn6.FieldName = ""
		Me.GridColumn6.Name = ""
		'
		'GridColumn7
		'
		Me.GridColumn7.Caption = ""
		Me.GridColumn7.FieldName = ""
		Me.GridColumn7.Name = ""
		Me.GridColumn7.OptionsColumn.AllowEdit = False
		Me.GridColumn7.OptionsColumn.AllowFocus = False
		Me.GridColumn7.OptionsColumn.ReadOnly = True
		Me.GridColumn7.Visible = True
		Me.GridColumn7.VisibleIndex = 4
		Me.GridColumn7.Width = 120
		'
		'GridColumn8
		'
		Me.GridColumn8.Caption = ""
		Me.GridColumn8.FieldName = ""
		Me.GridColumn8.Name = ""
		Me.GridColumn8.OptionsColumn.AllowEdit = False
		Me.GridColumn8.OptionsColumn.ReadOnly = True
		Me.GridColumn8.Visible = True
		Me.GridColumn8.VisibleIndex = 0
		Me.GridColumn8.Width = 336
		'
		'GridColumn9
		'
		Me.GridColumn9.Caption = ""
		Me.GridColumn9.FieldName = ""
		Me.GridColumn9.Name = ""
		Me.GridColumn9.OptionsColumn.AllowEdit = False
		Me.GridColumn9.Visible = True
		Me.GridColumn9.VisibleIndex = 5
		Me.GridColumn9.Width = 133
		'
		'GridColumn10
		'
		Me.GridColumn10.Caption = ""
		Me.GridColumn10.FieldName = ""
		Me.GridColumn10.Name = ""
		Me.GridColumn10.OptionsColumn.AllowEdit = False
		Me.GridColumn10.Visible = True
		Me.GridColumn10.VisibleIndex = 6
		Me.GridColumn10.Width = 175
		'
		'GridColumn11
		'
		Me.GridColumn11.Caption = ""
		Me.GridColumn11.ColumnEdit = Me.RepositoryItemCheckEdit1
		Me.GridColumn11.FieldName = ""
		Me.GridColumn11.Name = ""
		Me.GridColumn11.OptionsColumn.AllowEdit = False
		Me.GridColumn11.OptionsColumn.ReadOnly = True
		Me.GridColumn11.Visible = True
		Me.GridColumn11.VisibleIndex = 7
		Me.GridColumn11.Width = 150
		'
		'RepositoryItemCheckEdit1
		'
		Me.RepositoryItemCheckEdit1.AutoHeight = False
		Me.RepositoryItemCheckEdit1.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
		Me.RepositoryItemCheckEdit1.ImageOptions.ImageChecked = My.Resources.CheckedImage
		Me.RepositoryItemCheckEdit1.Name = ""
		'
		'GridControl1
		'
		Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
		GridLevelNode1.LevelTemplate = Me.GridView2
		GridLevelNode1.RelationName = ""
		Me.GridControl1.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1})
		Me.GridControl1.Location = New System.Drawing.Point(0, 27)
		Me.GridControl1.MainView = Me.GridView1
		Me.GridControl1.Name = ""
		Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEdit2, Me.RepositoryItemCheckEdit3, Me.RepositoryItemCheckEdit5, Me.RepositoryItemCheckEdit4, Me.RepositoryItemCheckEdit1})
		Me.GridControl1.Size = New System.Drawing.Size(1360, 391)
		Me.GridControl1.TabIndex = 9
		Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1, Me.GridView2})
		'
		'GridView1
		'
		Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn12, Me.GridColumn13, Me.GridColumn14, Me.GridColumn15, Me.GridColumn16, Me.GridColumn17, Me.GridColumn18, Me.GridColumn19, Me.GridColumn20, Me.GridColumn21, Me.GridColumn22, Me.GridColumn23, Me.GridColumn24, Me.GridColumn25, Me.GridColumn26, Me.GridColumn27, Me.GridColumn28, Me.GridColumn29, Me.GridColumn30, Me.GridColumn31, Me.GridColumn32, Me.GridColumn33, Me.GridColumn34, Me.GridColumn35, Me.GridColumn36, Me.GridColumn37, Me.GridColumn38, Me.GridColumn39, Me.GridColumn40, Me.GridColumn41, Me.GridColumn42, Me.GridColumn43, Me.GridColumn44})
		Me.GridView1.CustomizationFormBounds = New System.Drawing.Rectangle(607, 480, 216, 183)
		Me.GridView1.GridControl = Me.GridControl1
		Me.GridView1.GroupPanelText = ""
		Me.GridView1.GroupSummary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "", Me.GridColumn23, ""), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "", Me.GridColumn24, ""), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "", Me.GridColumn25, ""), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "", Me.GridColumn37, "")})
		Me.GridView1.Name = ""
		Me.GridView1.OptionsView.ColumnAutoWidth = False
		Me.GridView1.OptionsView.ShowFooter = True
		'
		'GridColumn12
		'
		Me.GridColumn12.Caption = ""
		Me.GridColumn12.FieldName = ""
		Me.GridColumn12.Name = ""
		Me.GridColumn12.OptionsColumn.AllowEdit = False
		'
		'GridColumn13
		'
		Me.GridColumn13.Caption = ""
		Me.GridColumn13.FieldName = ""
		Me.GridColumn13.Name = ""
		Me.GridColumn13.OptionsColumn.AllowEdit = False
		Me.GridColumn13.Visible = True
		Me.GridColumn13.VisibleIndex = 1
		'
		'GridColumn14
		'
		Me.GridColumn14.Caption = ""
		Me.GridColumn14.FieldName = ""
		Me.GridColumn14.Name = ""
		Me.GridColumn14.OptionsColumn.AllowEdit = False
		Me.GridColumn14.Visible = True
		Me.GridColumn14.VisibleIndex = 2
		'
		'GridColumn15
		'
		Me.GridColumn15.Caption = ""
		Me.GridColumn15.FieldName = ""
		Me.GridColumn15.Name = ""
		Me.GridColumn15.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "", "")})
		Me.GridColumn15.Visible = True
		Me.GridColumn15.VisibleIndex = 0
		'
		'GridColumn16
		'
		Me.GridColumn16.Caption = ""
		Me.GridColumn16.FieldName = ""
		Me.GridColumn16.Name = ""
		Me.GridColumn16.OptionsColumn.AllowEdit = False
		Me.GridColumn16.OptionsColumn.ReadOnly = True
		Me.GridColumn16.Visible = True
		Me.GridColumn16.VisibleIndex = 3
		'
		'GridColumn17
		'
		Me.GridColumn17.Caption = ""
		Me.GridColumn17.FieldName = ""
		Me.GridColumn17.Name = ""
		Me.GridColumn17.OptionsColumn.AllowEdit = False
		Me.GridColumn17.OptionsColumn.ReadOnly = True
		Me.GridColumn17.Visible = True
		Me.GridColumn17.VisibleIndex = 4
		'
		'GridColumn18
		'
		Me.GridColumn18.Caption = ""
		Me.GridColumn18.FieldName = ""
		Me.GridColumn18.Name = ""
		Me.GridColumn18.OptionsColumn.AllowEdit = False
		Me.GridColumn18.OptionsColumn.AllowFocus = False
		Me.GridColumn18.OptionsColumn.ReadOnly = True
		Me.GridColumn18.Visible = True
		Me.GridColumn18.VisibleIndex = 5
		'
		'GridColumn19
		'
		Me.GridColumn19.Caption = ""
		Me.GridColumn19.DisplayFormat.FormatString = ""
		Me.GridColumn19.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
		Me.GridColumn19.FieldName = ""
		Me.GridColumn19.Name = ""
		Me.GridColumn19.OptionsColumn.AllowEdit = False
		Me.GridColumn19.OptionsColumn.ReadOnly = True
		Me.GridColumn19.Visible = True
		Me.GridColumn19.VisibleIndex = 6
		'
		'GridColumn20
		'
		Me.GridColumn20.Caption = ""
		Me.GridColumn20.DisplayFormat.FormatString = ""
		Me.GridColumn20.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
		Me.GridColumn20.FieldName = ""
		Me.GridColumn20.Name = ""
		Me.GridColumn20.OptionsColumn.AllowEdit = False
		Me.GridColumn20.OptionsColumn.AllowFocus = False
		Me.GridColumn20.OptionsColumn.ReadOnly = True
		Me.GridColumn20.Visible = True
		Me.GridColumn20.VisibleIndex = 7
		'
		'GridColumn21
		'
		Me.GridColumn21.Caption = ""
		Me.GridColumn21.FieldName = ""
		Me.GridColumn21.Name = ""
		Me.GridColumn21.OptionsColumn.AllowEdit = False
		Me.GridColumn21.OptionsColumn.ReadOnly = True
		Me.GridColumn21.Visible = True
		Me.GridColumn21.VisibleIndex = 8
		'
		'GridColumn22
		'
		Me.GridColumn22.Caption = ""
		Me.GridColumn22.FieldName = ""
		Me.GridColumn22.Name = ""
		Me.GridColumn22.OptionsColumn.AllowEdit = False
		Me.GridColumn22.OptionsColumn.ReadOnly = True
		Me.GridColumn22.Visible = True
		Me.GridColumn22.VisibleIndex = 9
		'
		'GridColumn23
		'
		Me.GridColumn23.Caption = ""
		Me.GridColumn23.DisplayFormat.FormatString = ""
		Me.GridColumn23.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
		Me.GridColumn23.FieldName = ""
		Me.GridColumn23.Name = ""
		Me.GridColumn23.OptionsColumn.AllowEdit = False
		Me.GridColumn23.OptionsColumn.ReadOnly = True
		Me.GridColumn23.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "", "")})
		Me.GridColumn23.Visible = True
		Me.GridColumn23.VisibleIndex = 10
		'
		'GridColumn24
		'
		Me.GridColumn24.Caption = ""
		Me.GridColumn24.DisplayFormat.FormatString = ""
		Me.GridColumn24.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
		Me.GridColumn24.FieldName = ""
		Me.GridColumn24.Name = ""
		Me.GridColumn24.OptionsColumn.AllowEdit = False
		Me.GridColumn24.OptionsColumn.ReadOnly = True
		Me.GridColumn24.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "", "")})
		Me.GridColumn24.Visible = True
		Me.GridColumn24.VisibleIndex = 11
		'
		'GridColumn25
		'
		Me.GridColumn25.Caption = ""
		Me.GridColumn25.DisplayFormat.FormatString = ""
		Me.GridColumn25.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
		Me.GridColumn25.FieldName = ""
		Me.GridColumn25.Name = ""
		Me.GridColumn25.OptionsColumn.AllowEdit = False
		Me.GridColumn25.OptionsColumn.ReadOnly = True
		Me.GridColumn25.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "", "")})
		Me.GridColumn25.Visible = True
		Me.GridColumn25.VisibleIndex = 12
		'
		'GridColumn26
		'
		Me.GridColumn26.Caption = ""
		Me.GridColumn26.ColumnEdit = Me.RepositoryItemCheckEdit2
		Me.GridColumn26.FieldName = ""
		Me.GridColumn26.Name = ""
		Me.GridColumn26.OptionsColumn.AllowEdit = False
		Me.GridColumn26.OptionsColumn.ReadOnly = True
		'
		'RepositoryItemCheckEdit2
		'
		Me.RepositoryItemCheckEdit2.AutoHeight = False
		Me.RepositoryItemCheckEdit2.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
		Me.RepositoryItemCheckEdit2.ImageOptions.ImageChecked = My.Resources.CheckedImage
		Me.RepositoryItemCheckEdit2.Name = ""
		'
		'GridColumn27
		'
		Me.GridColumn27.Caption = ""
		Me.GridColumn27.ColumnEdit = Me.RepositoryItemCheckEdit3
		Me.GridColumn27.FieldName = ""
		Me.GridColumn27.Name = ""
		Me.GridColumn27.OptionsColumn.AllowEdit = False
		Me.GridColumn27.OptionsColumn.ReadOnly = True
		Me.GridColumn27.Visible = True
		Me.GridColumn27.VisibleIndex = 13
		'
		'RepositoryItemCheckEdit3
		'
		Me.RepositoryItemCheckEdit3.AutoHeight = False
		Me.RepositoryItemCheckEdit3.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
		Me.RepositoryItemCheckEdit3.ImageOptions.ImageChecked = My.Resources.CheckedImage2
		Me.RepositoryItemCheckEdit3.Name = ""
		'
		'GridColumn28
		'
		Me.GridColumn28.Caption = ""
		Me.GridColumn28.FieldName = ""
		Me.GridColumn28.Name = ""
		Me.GridColumn28.OptionsColumn.AllowEdit = False
		Me.GridColumn28.OptionsColumn.ReadOnly = True
		Me.GridColumn28.Visible = True
		Me.GridColumn28.VisibleIndex = 14
		'
		'GridColumn29
		'
		Me.GridColumn29.Caption = ""
		Me.GridColumn29.FieldName = ""
		Me.GridColumn29.Name = ""
		Me.GridColumn29.OptionsColumn.AllowEdit = False
		Me.GridColumn29.OptionsColumn.ReadOnly = True
		Me.GridColumn29.Visible = True
		Me.GridColumn29.VisibleIndex = 16
		'
		'GridColumn30
		'
		Me.GridColumn30.Caption = ""
		Me.GridColumn30.FieldName = ""
		Me.GridColumn30.Name = ""
		Me.GridColumn30.OptionsColumn.AllowEdit = False
		Me.GridColumn30.OptionsColumn.AllowFocus = False
		Me.GridColumn30.OptionsColumn.ReadOnly = True
		Me.GridColumn30.Visible = True
		Me.GridColumn30.VisibleIndex = 17
		'
		'GridColumn31
		'
		Me.GridColumn31.Caption = ""
		Me.GridColumn31.FieldName = ""
		Me.GridColumn31.Name = ""
		Me.GridColumn31.OptionsColumn.AllowEdit = False
		Me.GridColumn31.OptionsColumn.ReadOnly = True
		'
		'GridColumn32
		'
		Me.GridColumn32.Caption = ""
		Me.GridColumn32.FieldName = ""
		Me.GridColumn32.Name = ""
		Me.GridColumn32.OptionsColumn.AllowEdit = False
		Me.GridColumn32.OptionsColumn.ReadOnly = True
		'
		'GridColumn33
		'
		Me.GridColumn33.Caption = ""
		Me.GridColumn33.FieldName = ""
		Me.GridColumn33.Name = ""
		Me.GridColumn33.OptionsColumn.AllowEdit = False
		Me.GridColumn33.OptionsColumn.ReadOnly = True
		'
		'GridColumn34
		'
		Me.GridColumn34.Caption = ""
		Me.GridColumn34.FieldName = ""
		Me.GridColumn34.Name = ""
		Me.GridColumn34.OptionsColumn.AllowEdit = False
		Me.GridColumn34.OptionsColumn.ReadOnly = True
		'
		'GridColumn35
		'
		Me.GridColumn35.Caption = ""
		Me.GridColumn35.FieldName = ""
		Me.GridColumn35.Name = ""
		Me.GridColumn35.OptionsColumn.AllowEdit = False
		Me.GridColumn35.OptionsColumn.ReadOnly = True
		'
		'GridColumn36
		'
		Me.GridColumn36.Caption = ""
		Me.GridColumn36.DisplayFormat.FormatString = ""
		Me.GridColumn36.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
		Me.GridColumn36.FieldName = ""
		Me.GridColumn36.Name = ""
		Me.GridColumn36.OptionsColumn.AllowEdit = False
		Me.GridColumn36.OptionsColumn.ReadOnly = True
		'
		'GridColumn37
		'
		Me.GridColumn37.Caption = ""
		Me.GridColumn37.ColumnEdit = Me.RepositoryItemCheckEdit3
		Me.GridColumn37.FieldName = ""
		Me.GridColumn37.Name = ""
		Me.GridColumn37.OptionsColumn.AllowEdit = False
		Me.GridColumn37.OptionsColumn.ReadOnly = True
		Me.GridColumn37.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "", "")})
		Me.GridColumn37.Visible = True
		Me.GridColumn37.VisibleIndex = 15
		'
		'GridColumn38
		'
		Me.GridColumn38.Caption = ""
		Me.GridColumn38.FieldName = ""
		Me.GridColumn38.Name = ""
		'
		'GridColumn39
		'
		Me.GridColumn39.Caption = ""
		Me.GridColumn39.ColumnEdit = Me.RepositoryItemCheckEdit3
		Me.GridColumn39.FieldName = ""
		Me.GridColumn39.Name = ""
		Me.GridColumn39.OptionsColumn.AllowEdit = False
		Me.GridColumn39.OptionsColumn.ReadOnly = True
		Me.GridColumn39.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "", "")})
		Me.GridColumn39.Visible = True
		Me.GridColumn39.VisibleIndex = 18
		'
		'GridColumn40
		'
		Me.GridColumn40.Caption = ""
		Me.GridColumn40.DisplayFormat.FormatString = ""
		Me.GridColumn40.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
		Me.GridColumn40.FieldName = ""
		Me.GridColumn40.Name = ""
		Me.GridColumn40.OptionsColumn.AllowEdit = False
		Me.GridColumn40.OptionsColumn.ReadOnly = True
		Me.GridColumn40.Visible = True
		Me.GridColumn40.VisibleIndex = 19
		'
		'GridColumn41
		'
		Me.GridColumn41.Caption = ""
		Me.GridColumn41.ColumnEdit = Me.RepositoryItemCheckEdit4
		Me.GridColumn41.FieldName = ""
		Me.GridColumn41.Name = ""
		Me.GridColumn41.OptionsColumn.AllowEdit = False
		Me.GridColumn41.OptionsColumn.ReadOnly = True
		Me.GridColumn41.Visible = True
		Me.GridColumn41.VisibleIndex = 20
		'
		'RepositoryItemCheckEdit4
		'
		Me.RepositoryItemCheckEdit4.AutoHeight = False
		Me.RepositoryItemCheckEdit4.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
		Me.RepositoryItemCheckEdit4.ImageOptions.ImageChecked = My.Resources.CheckedImage2
		Me.RepositoryItemCheckEdit4.ImageOptions.ImageGrayed = My.Resources.GrayedImage
		Me.RepositoryItemCheckEdit4.ImageOptions.ImageUnchecked = My.Resources.UncheckedImage
		Me.RepositoryItemCheckEdit4.Name = ""
		'
		'GridColumn42
		'
		Me.GridColumn42.Caption = ""
		Me.GridColumn42.FieldName = ""
		Me.GridColumn42.Name = ""
		'
		'GridColumn43
		'
		Me.GridColumn43.Caption = ""
		Me.GridColumn43.FieldName = ""
		Me.GridColumn43.Name = ""
		'
		'GridColumn44
		'
		Me.GridColumn44.Caption = ""
		Me.GridColumn44.FieldName = ""
		Me.GridColumn44.Name = ""
		Me.GridColumn44.OptionsColumn.ReadOnly = True
		Me.GridColumn44.OptionsEditForm.Visible = DevExpress.Utils.DefaultBoolean.False
		'
		'RepositoryItemCheckEdit5
		'
		Me.RepositoryItemCheckEdit5.AutoHeight = False
		Me.RepositoryItemCheckEdit5.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
		Me.RepositoryItemCheckEdit5.DisplayValueChecked = ""
		Me.RepositoryItemCheckEdit5.DisplayValueGrayed = ""
		Me.RepositoryItemCheckEdit5.Name = ""
		'
		'ImageCollection1
		'
		Me.ImageCollection1.ImageSize = New System.Drawing.Size(32, 32)
		Me.ImageCollection1.ImageStream = CType(resources.GetObject(""), DevExpress.Utils.ImageCollectionStreamer)
		Me.ImageCollection1.Images.SetKeyName(0, "")
		Me.ImageCollection1.Images.SetKeyName(1, "")
		Me.ImageCollection1.Images.SetKeyName(2, "")
		Me.ImageCollection1.Images.SetKeyName(3, "")
		Me.ImageCollection1.Images.SetKeyName(4, "")
		Me.ImageCollection1.Images.SetKeyName(5, "")
		Me.ImageCollection1.Images.SetKeyName(6, "")
		Me.ImageCollection1.Images.SetKeyName(7, "")
		Me.ImageCollection1.Images.SetKeyName(8, "")
		Me.ImageCollection1.Images.SetKeyName(9, "")
		Me.ImageCollection1.Images.SetKeyName(10, "")
		Me.ImageCollection1.Images.SetKeyName(11, "")
		Me.ImageCollection1.Images.SetKeyName(12, "")
		Me.ImageCollection1.Images.SetKeyName(13, "")
		Me.ImageCollection1.Images.SetKeyName(14, "")
		Me.ImageCollection1.Images.SetKeyName(15, "")
		Me.ImageCollection1.Images.SetKeyName(16, "")
		Me.ImageCollection1.Images.SetKeyName(17, "")
		Me.ImageCollection1.Images.SetKeyName(18, "")
		Me.ImageCollection1.Images.SetKeyName(19, "")
		Me.ImageCollection1.Images.SetKeyName(20, "")
		Me.ImageCollection1.Images.SetKeyName(21, "")
		Me.ImageCollection1.Images.SetKeyName(22, "")
		Me.ImageCollection1.Images.SetKeyName(23, "")
		Me.ImageCollection1.Images.SetKeyName(24, "")
		Me.ImageCollection1.Images.SetKeyName(25, "")
		Me.ImageCollection1.Images.SetKeyName(26, "")
		Me.ImageCollection1.Images.SetKeyName(27, "")
		Me.ImageCollection1.Images.SetKeyName(28, "")
		Me.ImageCollection1.Images.SetKeyName(29, "")
		Me.ImageCollection1.Images.SetKeyName(30, "")
		Me.ImageCollection1.Images.SetKeyName(31, "")
		'
		'XtraProgressControl1
		'
		Me.XtraProgressControl1.Location = New System.Drawing.Point(480, 119)
		Me.XtraProgressControl1.MaxValue = 100
		Me.XtraProgressControl1.MinValue = 0
		Me.XtraProgressControl1.Name = ""
		Me.XtraProgressControl1.ShowPorcentage = False
		Me.XtraProgressControl1.Size = New System.Drawing.Size(126, 121)
		Me.XtraProgressControl1.Step = 0
		Me.XtraProgressControl1.TabIndex = 11
		Me.XtraProgressControl1.Value = 0
		Me.XtraProgressControl1.Visible = False
		'
		'PanelControl1
		'
		Me.PanelControl1.Controls.Add(Me.ComboBoxEdit1)
		Me.PanelControl1.Controls.Add(Me.LabelControl1)
		Me.PanelControl1.Controls.Add(Me.SpinEdit1)
		Me.PanelControl1.Controls.Add(Me.LabelControl2)
		Me.PanelControl1.Controls.Add(Me.SimpleButton1)
		Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
		Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
		Me.PanelControl1.Name = ""
		Me.PanelControl1.Size = New System.Drawing.Size(1360, 27)
		Me.PanelControl1.TabIndex = 10
		'
		'ComboBoxEdit1
		'
		Me.ComboBoxEdit1.Location = New System.Drawing.Point(150, 2)
		Me.ComboBoxEdit1.MenuManager = Me.RibbonControl
		Me.ComboBoxEdit1.Name = ""
		Me.ComboBoxEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
		Me.ComboBoxEdit1.Properties.Items.AddRange(New Object() {"", "", "", "", "", "", "", "", "", "", "", ""})
		Me.ComboBoxEdit1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
		Me.ComboBoxEdit1.Size = New System.Drawing.Size(100, 20)
		Me.ComboBoxEdit1.TabIndex = 6
		'
		'LabelControl1
		'
		Me.LabelControl1.Enabled = False
		Me.LabelControl1.Location = New System.Drawing.Point(123, 6)
		Me.LabelControl1.Name = ""
		Me.LabelControl1.Size = New System.Drawing.Size(23, 13)
		Me.LabelControl1.TabIndex = 5
		Me.LabelControl1.Text = ""
		Me.LabelControl1.Visible = False
		'
		'SpinEdit1
		'
		Me.SpinEdit1.EditValue = New Decimal(New Integer() {2000, 0, 0, 0})
		Me.SpinEdit1.Location = New System.Drawing.Point(41, 2)
		Me.SpinEdit1.MenuManager = Me.RibbonControl
		Me.SpinEdit1.Name = ""
		Me.SpinEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		Me.SpinEdit1.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
		Me.SpinEdit1.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
		Me.SpinEdit1.Properties.IsFloatValue = False
		Me.SpinEdit1.Properties.Mask.EditMask = ""
		Me.SpinEdit1.Properties.MaxLength = 4
		Me.SpinEdit1.Properties.MaxValue = New Decimal(New Integer() {2100, 0, 0, 0})
		Me.SpinEdit1.Properties.MinValue = New Decimal(New Integer() {2000, 0, 0, 0})
		Me.SpinEdit1.Properties.ReadOnly = True
		Me.SpinEdit1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
		Me.SpinEdit1.Size = New System.Drawing.Size(61, 20)
		Me.SpinEdit1.TabIndex = 4
		'
		'LabelControl2
		'
		Me.LabelControl2.Location = New System.Drawing.Point(12, 6)
		Me.LabelControl2.Name = ""
		Me.LabelControl2.Size = New System.Drawing.Size(23, 13)
		Me.LabelControl2.TabIndex = 3
		Me.LabelControl2.Text = ""
		'
		'SimpleButton1
		'
		Me.SimpleButton1.Location = New System.Drawing.Point(268, 1)
		Me.SimpleButton1.Name = ""
		Me.SimpleButton1.Size = New System.Drawing.Size(75, 23)
		Me.SimpleButton1.TabIndex = 2
		Me.SimpleButton1.Text = ""
		'
		'RibbonPage1
		'
		Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1, Me.RibbonPageGroup2, Me.RibbonPageGroup3})
		Me.RibbonPage1.Name = ""
		Me.RibbonPage1.Text = ""
		'
		'RibbonPageGroup1
		'
		Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItem1)
		Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItem2)
		Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItem3)
		Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItem4)
		Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItem5)
		Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItem6)
		Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItem7)
		Me.RibbonPageGroup1.Name = ""
		Me.RibbonPageGroup1.Text = ""
		'
		'BarButtonItem1
		'
		Me.BarButtonItem1.Caption = ""
		Me.BarButtonItem1.Id = 37
		Me.BarButtonItem1.ImageOptions.LargeImageIndex = 31
		Me.BarButtonItem1.Name = ""
		'
		'BarButtonItem2
		'
		Me.BarButtonItem2.Caption = ""
		Me.BarButtonItem2.Enabled = False
		Me.BarButtonItem2.Id = 34
		Me.BarButtonItem2.ImageOptions.LargeImageIndex = 0
		Me.BarButtonItem2.Name = ""
		ToolTipTitleItem1.Text = ""
		ToolTipItem1.LeftIndent = 6
		ToolTipItem1.Text = ""
		ToolTipTitleItem2.LeftIndent = 6
		ToolTipTitleItem2.Text = ""
		SuperToolTip1.Items.Add(ToolTipTitleItem1)
		SuperToolTip1.Items.Add(ToolTipItem1)
		SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
		SuperToolTip1.Items.Add(ToolTipTitleItem2)
		Me.BarButtonItem2.SuperTip = SuperToolTip1
		Me.BarButtonItem2.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
		'
		'BarButtonItem3
		'
		Me.BarButtonItem3.Caption = ""
		Me.BarButtonItem3.Enabled = False
		Me.BarButtonItem3.Id = 35
		Me.BarButtonItem3.ImageOptions.LargeImageIndex = 30
		Me.BarButtonItem3.Name = ""
		ToolTipTitleItem3.Text = ""
		ToolTipItem2.LeftIndent = 6
		ToolTipItem2.Text = ""
		ToolTipTitleItem4.LeftIndent = 6
		ToolTipTitleItem4.Text = ""
		SuperToolTip2.Items.Add(ToolTipTitleItem3)
		SuperToolTip2.Items.Add(ToolTipItem2)
		SuperToolTip2.Items.Add(ToolTipSeparatorItem2)
		SuperToolTip2.Items.Add(ToolTipTitleItem4)
		Me.BarButtonItem3.SuperTip = SuperToolTip2
		Me.BarButtonItem3.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
		'
		'BarButtonItem4
		'
		Me.BarButtonItem4.Caption = ""
		Me.BarButtonItem4.Enabled = False
		Me.BarButtonItem4.Id = 36
		Me.BarButtonItem4.ImageOptions.LargeImageIndex = 29
		Me.BarButtonItem4.Name = ""
		ToolTipTitleItem5.Text = ""
		ToolTipItem3.LeftIndent = 6
		ToolTipItem3.Text = ""
		ToolTipTitleItem6.LeftIndent = 6
		ToolTipTitleItem6.Text = ""
		SuperToolTip3.Items.Add(ToolTipTitleItem5)
		SuperToolTip3.Items.Add(ToolTipItem3)
		SuperToolTip3.Items.Add(ToolTipSeparatorItem3)
		SuperToolTip3.Items.Add(ToolTipTitleItem6)
		Me.BarButtonItem4.SuperTip = SuperToolTip3
		Me.BarButtonItem4.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
		'
		'BarButtonItem5
		'
		Me.BarButtonItem5.Caption = ""
		Me.BarButtonItem5.Description = ""
		Me.BarButtonItem5.Id = 11
		Me.BarButtonItem5.ImageOptions.LargeImageIndex = 6
		Me.BarButtonItem5.Name = ""
		ToolTipTitleItem7.Text = ""
		ToolTipItem4.LeftIndent = 6
		ToolTipItem4.Text = ""
		ToolTipTitleItem8.LeftIndent = 6
		ToolTipTitleItem8.Text = ""
		SuperToolTip4.Items.Add(ToolTipTitleItem7)
		SuperToolTip4.Items.Add(ToolTipItem4)
		SuperToolTip4.Items.Add(ToolTipSeparatorItem4)
		SuperToolTip4.Items.Add(ToolTipTitleItem8)
		Me.BarButtonItem5.SuperTip = SuperToolTip4
		Me.BarButtonItem5.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
		'
		'BarButtonItem6
		'
		Me.BarButtonItem6.Caption = ""
		Me.BarButtonItem6.Description = ""
		Me.BarButtonItem6.Id = 24
		Me.BarButtonItem6.ImageOptions.LargeImageIndex = 22
		Me.BarButtonItem6.Name = ""
		'
		'BarButtonItem7
		'
		Me.BarButtonItem7.Caption = ""
		Me.BarButtonItem7.Enabled = False
		Me.BarButtonItem7.Id = 30
		Me.BarButtonItem7.ImageOptions.LargeImageIndex = 27
		Me.BarButtonItem7.Name = ""
		Me.BarButtonItem7.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
		'
		'RibbonPageGroup2
		'
		Me.RibbonPageGroup2.ItemLinks.Add(Me.BarButtonItem8)
		Me.RibbonPageGroup2.ItemLinks.Add(Me.BarButtonItem9)
		Me.RibbonPageGroup2.ItemLinks.Add(Me.BarButtonItem10)
		Me.RibbonPageGroup2.Name = ""
		Me.RibbonPageGroup2.Text = ""
		'
		'BarButtonItem8
		'
		Me.BarButtonItem8.Caption = ""
		Me.BarButtonItem8.Id = 21
		Me.BarButtonItem8.ImageOptions.LargeImageIndex = 18
		Me.BarButtonItem8.Name = ""
		'
		'BarButtonItem9
		'
		Me.BarButtonItem9.Caption = ""
		Me.BarButtonItem9.Description = ""
		Me.BarButtonItem9.Id = 12
		Me.BarButtonItem9.ImageOptions.LargeImageIndex = 17
		Me.BarButtonItem9.Name = ""
		ToolTipTitleItem9.Text = ""
		ToolTipItem5.LeftIndent = 6
		ToolTipItem5.Text = ""
		ToolTipTitleItem10.LeftIndent = 6
		ToolTipTitleItem10.Text = ""
		SuperToolTip5.Items.Add(ToolTipTitleItem9)
		SuperToolTip5.Items.Add(ToolTipItem5)
		SuperToolTip5.Items.Add(ToolTipSeparatorItem5)
		SuperToolTip5.Items.Add(ToolTipTitleItem10)
		Me.BarButtonItem9.SuperTip = SuperToolTip5
		'
		'BarButtonItem10
		'
		Me.BarButtonItem10.Caption = ""
		Me.BarButtonItem10.Description = ""
		Me.BarButtonItem10.Id = 16
		Me.BarButtonItem10.ImageOptions.LargeImageIndex = 19
		Me.BarButtonItem10.Name = ""
		ToolTipTitleItem11.Text = ""
		ToolTipItem6.LeftIndent = 6
		ToolTipItem6.Text = ""
		ToolTipTitleItem12.LeftIndent = 6
		ToolTipTitleItem12.Text = ""
		SuperToolTip6.Items.Add(ToolTipTitleItem11)
		SuperToolTip6.Items.Add(ToolTipItem6)
		SuperToolTip6.Items.Add(ToolTipSeparatorItem6)
		SuperToolTip6.Items.Add(ToolTipTitleItem12)
		Me.BarButtonItem10.SuperTip = SuperToolTip6
		'
		'RibbonPageGroup3
		'
		Me.RibbonPageGroup3.ItemLinks.Add(Me.BarButtonItem11)
		Me.RibbonPageGroup3.ItemLinks.Add(Me.BarButtonItem12)
		Me.RibbonPageGroup3.ItemLinks.Add(Me.BarButtonItem13)
		Me.RibbonPageGroup3.ItemLinks.Add(Me.BarButtonItem14)
		Me.RibbonPageGroup3.Name = ""
		Me.RibbonPageGroup3.Text = ""
		'
		'BarButtonItem11
		'
		Me.BarButtonItem11.Caption = ""
		Me.BarButtonItem11.Id = 19
		Me.BarButtonItem11.ImageOptions.LargeImageIndex = 20
		Me.BarButtonItem11.Name = ""
		Me.BarButtonItem11.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
		'
		'BarButtonItem12
		'
		Me.BarButtonItem12.Caption = ""
		Me.BarButtonItem12.Description = ""
		Me.BarButtonItem12.Id = 13
		Me.BarButtonItem12.ImageOptions.LargeImageIndex = 21
		Me.BarButtonItem12.Name = ""
		ToolTipTitleItem13.Text = ""
		ToolTipItem7.LeftIndent = 6
		ToolTipItem7.Text = ""
		ToolTipTitleItem14.LeftIndent = 6
		ToolTipTitleItem14.Text = ""
		SuperToolTip7.Items.Add(ToolTipTitleItem13)
		SuperToolTip7.Items.Add(ToolTipItem7)
		SuperToolTip7.Items.Add(ToolTipSeparatorItem7)
		SuperToolTip7.Items.Add(ToolTipTitleItem14)
		Me.BarButtonItem12.SuperTip = SuperToolTip7
		Me.BarButtonItem12.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
		'
		'BarButtonItem13
		'
		Me.BarButtonItem13.Caption = ""
		Me.BarButtonItem13.Description = ""
		Me.BarButtonItem13.Id = 14
		Me.BarButtonItem13.ImageOptions.LargeImageIndex = 22
		Me.BarButtonItem13.Name = ""
		ToolTipTitleItem15.Text = ""
		ToolTipItem8.LeftIndent = 6
		ToolTipItem8.Text = ""
		ToolTipTitleItem16.LeftIndent = 6
		ToolTipTitleItem16.Text = ""
		SuperToolTip8.Items.Add(ToolTipTitleItem15)
		SuperToolTip8.Items.Add(ToolTipItem8)
		SuperToolTip8.Items.Add(ToolTipSeparatorItem8)
		SuperToolTip8.Items.Add(ToolTipTitleItem16)
		Me.BarButtonItem13.SuperTip = SuperToolTip8
		'
		'BarButtonItem14
		'
		Me.BarButtonItem14.Caption = ""
		Me.BarButtonItem14.Id = 17
		Me.BarButtonItem14.ImageOptions.LargeImageIndex = 14
		Me.BarButtonItem14.Name = ""
		ToolTipTitleItem17.Text = ""
		ToolTipItem9.LeftIndent = 6
		ToolTipItem9.Text = ""
		ToolTipTitleItem18.LeftIndent = 6
		ToolTipTitleItem18.Text = ""
		SuperToolTip9.Items.Add(ToolTipTitleItem17)
		SuperToolTip9.Items.Add(ToolTipItem9)
		SuperToolTip9.Items.Add(ToolTipTitleItem18)
		Me.BarButtonItem14.SuperTip = SuperToolTip9
		'
		'xFEC540112
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.ClientSize = New System.Drawing.Size(1360, 579)
		Me.DescripcionFormulario = ""
		Me.FechaCreacionFormulario = New Date(2019, 5, 22, 12, 58, 23, 0)
		Me.KeyPreview = True
		Me.Name = ""
		Me.ProgramadorAutor = ""
		Me.Text = ""
		CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ClientPanel.ResumeLayout(False)
		CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.RepositoryItemCheckEdit3, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.RepositoryItemCheckEdit4, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.RepositoryItemCheckEdit5, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.PanelControl1.ResumeLayout(False)
		Me.PanelControl1.PerformLayout()
		CType(Me.ComboBoxEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.SpinEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
	Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
	Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn3 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn4 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn5 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn6 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn7 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn8 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn9 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn10 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn11 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
	Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
	Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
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
	Friend WithEvents GridColumn23 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn24 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn25 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn26 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents RepositoryItemCheckEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
	Friend WithEvents GridColumn27 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents RepositoryItemCheckEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
	Friend WithEvents GridColumn28 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn29 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn30 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn31 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn32 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn33 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn34 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn35 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn36 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn37 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn38 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn39 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn40 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn41 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents RepositoryItemCheckEdit4 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
	Friend WithEvents GridColumn42 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn43 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn44 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents RepositoryItemCheckEdit5 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
	Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
	Friend WithEvents XtraProgressControl1 As LORVAVEX.MINETRA.WinForms.XtraProgressControl
	Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
	Friend WithEvents ComboBoxEdit1 As DevExpress.XtraEditors.ComboBoxEdit
	Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
	Friend WithEvents SpinEdit1 As DevExpress.XtraEditors.SpinEdit
	Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
	Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
	Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
	Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
	Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents BarButtonItem5 As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents BarButtonItem6 As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents BarButtonItem7 As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
	Friend WithEvents BarButtonItem8 As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents BarButtonItem9 As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents BarButtonItem10 As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents RibbonPageGroup3 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
	Friend WithEvents BarButtonItem11 As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents BarButtonItem12 As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents BarButtonItem13 As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents BarButtonItem14 As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
	Friend WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
End Class
