Namespace Forms
Partial Class xRALVONEX
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xRALVONEX))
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
        Dim ToolTipSeparatorItem9 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem18 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.FacturaGridControl = New DevExpress.XtraGrid.GridControl()
        Me.FacturaGridView = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridView()
        Me.GridBand1 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colUuid = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colFechaEmision = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridColumn2 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridColumn3 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridColumn4 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridColumn5 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridColumn6 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridColumn9 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridColumn10 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridColumn11 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridBand2 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.GridColumn14 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridColumn21 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridColumn8 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridColumn1 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.GridColumn20 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridColumn19 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridControlRepositoryLookUpEdit = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.GridColumn18 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridColumn17 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridColumn16 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridColumn15 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridControlRepositoryTextEdit = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.GridControlRepositoryMemoEdit = New DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit()
        Me.RepositoryItemMRUEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemMRUEdit()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem5 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem6 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup4 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BarButtonItem8 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemPopupContainerEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit()
        Me.RibbonPageGroup7 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BarButtonItem7 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEditItem11 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemPopupContainerEdit11 = New DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit()
        Me.RibbonPageGroup8 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BarButtonItem14 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup5 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BarButtonItem9 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem10 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEditItem2 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemDateEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.BarEditItem3 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemDateEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.RibbonPageGroup6 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BarButtonItem11 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem12 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem13 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem16 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem17 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BarButtonItem18 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem19 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem20 = New DevExpress.XtraBars.BarButtonItem()
        Me.RepositoryItemMemoExEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit()
        Me.RepositoryItemMemoEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        Me.RepositoryItemPopupContainerEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.XtraProgressControl1 = New LORVAVEX.MINETRA.WinForms.XtraProgressControl()
        Me.RepositoryItemTextEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.RepositoryItemPopupContainerEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit()
        Me.RepositoryItemRichTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemRichTextEdit()
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(Global.WaitForm1), True, True)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FacturaGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FacturaGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControlRepositoryLookUpEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControlRepositoryTextEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControlRepositoryMemoEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMRUEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPopupContainerEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPopupContainerEdit11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit1.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit2.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMemoExEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMemoEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPopupContainerEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XtraProgressControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPopupContainerEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemRichTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItem2, Me.BarButtonItem3, Me.BarButtonItem4, Me.BarButtonItem1, Me.BarButtonItem5, Me.BarButtonItem11, Me.BarButtonItem12, Me.BarButtonItem13, Me.BarButtonItem9, Me.BarEditItem2, Me.BarEditItem3, Me.BarButtonItem10, Me.BarButtonItem7, Me.BarEditItem11, Me.BarButtonItem8, Me.BarEditItem1, Me.BarButtonItem16, Me.BarButtonItem6, Me.BarButtonItem17, Me.BarButtonItem18, Me.BarButtonItem19, Me.BarButtonItem20, Me.BarButtonItem14})
        Me.RibbonControl.LargeImages = Me.ImageCollection1
        Me.RibbonControl.MaxItemId = 40
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemDateEdit1, Me.RepositoryItemDateEdit2, Me.RepositoryItemMemoEdit1, Me.RepositoryItemPopupContainerEdit2, Me.RepositoryItemMemoExEdit2, Me.RepositoryItemPopupContainerEdit3, Me.RepositoryItemTextEdit2, Me.RepositoryItemRichTextEdit1, Me.RepositoryItemPopupContainerEdit11, Me.RepositoryItemPopupContainerEdit1})
        Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.RibbonControl.SearchEditItem.EditWidth = 150
        Me.RibbonControl.SearchEditItem.Id = -5000
        Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.RibbonControl.Size = New System.Drawing.Size(1121, 130)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.XtraProgressControl1)
        Me.ClientPanel.Controls.Add(Me.FacturaGridControl)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
        Me.ClientPanel.Size = New System.Drawing.Size(1121, 418)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "New_16x16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "Print_16x16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "Search_16x16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Report_16x16.png")
        '
        'FacturaGridControl
        '
        Me.FacturaGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FacturaGridControl.Location = New System.Drawing.Point(0, 0)
        Me.FacturaGridControl.MainView = Me.FacturaGridView
        Me.FacturaGridControl.MenuManager = Me.RibbonControl
        Me.FacturaGridControl.Name = "FacturaGridControl"
        Me.FacturaGridControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.GridControlRepositoryLookUpEdit, Me.GridControlRepositoryTextEdit, Me.RepositoryItemMRUEdit1, Me.GridControlRepositoryMemoEdit, Me.RepositoryItemTextEdit1})
        Me.FacturaGridControl.Size = New System.Drawing.Size(1121, 418)
        Me.FacturaGridControl.TabIndex = 0
        Me.FacturaGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.FacturaGridView})
        '
        'FacturaGridView
        '
        Me.FacturaGridView.Bands.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.GridBand1, Me.GridBand2})
        Me.FacturaGridView.Columns.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() {Me.colUuid, Me.colFechaEmision, Me.GridColumn2, Me.GridColumn3, Me.GridColumn4, Me.GridColumn5, Me.GridColumn6, Me.GridColumn9, Me.GridColumn10, Me.GridColumn11, Me.GridColumn19, Me.GridColumn18, Me.GridColumn17, Me.GridColumn20, Me.GridColumn1, Me.GridColumn21, Me.GridColumn8, Me.GridColumn16, Me.GridColumn15, Me.GridColumn14})
        Me.FacturaGridView.CustomizationFormBounds = New System.Drawing.Rectangle(907, 461, 266, 208)
        Me.FacturaGridView.GridControl = Me.FacturaGridControl
        Me.FacturaGridView.GroupPanelText = "Agrupe por:"
        Me.FacturaGridView.GroupSummary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Total", Me.GridColumn9, "{0:n2}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Subtotal", Me.GridColumn10, "{0:n2}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TotalMonedaNacional", Me.GridColumn11, "{0:n2}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "CveTran", Me.GridColumn3, "")})
        Me.FacturaGridView.Name = "FacturaGridView"
        Me.FacturaGridView.OptionsView.ShowFooter = True
        '
        'GridBand1
        '
        Me.GridBand1.Caption = ""
        Me.GridBand1.Columns.Add(Me.colUuid)
        Me.GridBand1.Columns.Add(Me.colFechaEmision)
        Me.GridBand1.Columns.Add(Me.GridColumn2)
        Me.GridBand1.Columns.Add(Me.GridColumn3)
        Me.GridBand1.Columns.Add(Me.GridColumn4)
        Me.GridBand1.Columns.Add(Me.GridColumn5)
        Me.GridBand1.Columns.Add(Me.GridColumn6)
        Me.GridBand1.Columns.Add(Me.GridColumn9)
        Me.GridBand1.Columns.Add(Me.GridColumn10)
        Me.GridBand1.Columns.Add(Me.GridColumn11)
        Me.GridBand1.Name = ""
        Me.GridBand1.VisibleIndex = 0
        Me.GridBand1.Width = 734
        '
        'colUuid
        '
        Me.colUuid.Caption = "UUID"
        Me.colUuid.FieldName = "Uuid"
        Me.colUuid.Name = "colUuid"
        Me.colUuid.OptionsColumn.ReadOnly = True
        Me.colUuid.Visible = True
        Me.colUuid.Width = 70
        '
        'colFechaEmision
        '
        Me.colFechaEmision.Caption = "Fecha de Emision"
        Me.colFechaEmision.FieldName = "FechaEmision"
        Me.colFechaEmision.Name = "colFechaEmision"
        Me.colFechaEmision.OptionsColumn.ReadOnly = True
        Me.colFechaEmision.Visible = True
        '
        'GridColumn2
        '
        Me.GridColumn2.Caption = "CveMoneda"
        Me.GridColumn2.FieldName = "CveMoneda"
        Me.GridColumn2.Name = "GridColumn7"
        Me.GridColumn2.OptionsColumn.ReadOnly = True
        Me.GridColumn2.Visible = True
        Me.GridColumn2.Width = 70
        '
        'GridColumn3
        '
        Me.GridColumn3.Caption = "CveTran"
        Me.GridColumn3.FieldName = "CveTran"
        Me.GridColumn3.Name = "CveTran"
        Me.GridColumn3.OptionsColumn.ReadOnly = True
        Me.GridColumn3.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "CveTran", "")})
        Me.GridColumn3.Visible = True
        Me.GridColumn3.Width = 70
        '
        'GridColumn4
        '
        Me.GridColumn4.Caption = "CveUsuario"
        Me.GridColumn4.FieldName = "CveUsuario"
        Me.GridColumn4.Name = "GridColumn13"
        Me.GridColumn4.OptionsColumn.ReadOnly = True
        Me.GridColumn4.Visible = True
        '
        'GridColumn5
        '
        Me.GridColumn5.Caption = "FactMaestra"
        Me.GridColumn5.FieldName = "FactMaestra"
        Me.GridColumn5.Name = "GridColumn14"
        Me.GridColumn5.OptionsColumn.ReadOnly = True
        Me.GridColumn5.Visible = True
        '
        'GridColumn6
        '
        Me.GridColumn6.Caption = "Cantidad"
        Me.GridColumn6.FieldName = "Cantidad"
        Me.GridColumn6.Name = "GridColumn15"
        Me.GridColumn6.OptionsColumn.ReadOnly = True
        Me.GridColumn6.Visible = True
        '
        'GridColumn9
        '
        Me.GridColumn9.Caption = "Precio"
        Me.GridColumn9.DisplayFormat.FormatString = "{0:n2}"
        Me.GridColumn9.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn9.FieldName = "Total"
        Me.GridColumn9.Name = "GridColumn16"
        Me.GridColumn9.OptionsColumn.ReadOnly = True
        Me.GridColumn9.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Total", "{0:n2}")})
        Me.GridColumn9.Visible = True
        Me.GridColumn9.Width = 70
        '
        'GridColumn10
        '
        Me.GridColumn10.Caption = "Subtotal"
        Me.GridColumn10.DisplayFormat.FormatString = "{0:n2}"
        Me.GridColumn10.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn10.FieldName = "Subtotal"
        Me.GridColumn10.Name = "GridColumn17"
        Me.GridColumn10.OptionsColumn.ReadOnly = True
        Me.GridColumn10.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Subtotal", "{0:n2}")})
        Me.GridColumn10.Visible = True
        Me.GridColumn10.Width = 70
        '
        'GridColumn11
        '
        Me.GridColumn11.Caption = "Total"
        Me.GridColumn11.DisplayFormat.FormatString = "{0:n2}"
        Me.GridColumn11.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn11.FieldName = "TotalMonedaNacional"
        Me.GridColumn11.Name = "GridColumn18"
        Me.GridColumn11.OptionsColumn.ReadOnly = True
        Me.GridColumn11.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TotalMonedaNacional", "{0:n2}")})
        Me.GridColumn11.Visible = True
        Me.GridColumn11.Width = 84
        '
        'GridBand2
        '
        Me.GridBand2.Caption = "Datos"
        Me.GridBand2.Columns.Add(Me.GridColumn14)
        Me.GridBand2.Columns.Add(Me.GridColumn21)
        Me.GridBand2.Columns.Add(Me.GridColumn8)
        Me.GridBand2.Columns.Add(Me.GridColumn1)
        Me.GridBand2.Columns.Add(Me.GridColumn20)
        Me.GridBand2.Columns.Add(Me.GridColumn19)
        Me.GridBand2.Columns.Add(Me.GridColumn18)
        Me.GridBand2.Columns.Add(Me.GridColumn17)
        Me.GridBand2.Columns.Add(Me.GridColumn16)
        Me.GridBand2.Columns.Add(Me.GridColumn15)
        Me.GridBand2.Name = "GridColumn13"
        Me.GridBand2.VisibleIndex = 1
        Me.GridBand2.Width = 691
        '
        'GridColumn14
        '
        Me.GridColumn14.Caption = "Concepto"
        Me.GridColumn14.FieldName = "Concepto"
        Me.GridColumn14.Name = "Concepto"
        Me.GridColumn14.Visible = True
        '
        'GridColumn21
        '
        Me.GridColumn21.Caption = "Impuesto"
        Me.GridColumn21.FieldName = "Impuesto"
        Me.GridColumn21.Name = "Impuesto"
        Me.GridColumn21.OptionsColumn.ReadOnly = True
        Me.GridColumn21.Visible = True
        '
        'GridColumn8
        '
        Me.GridColumn8.Caption = "Cve. SAT"
        Me.GridColumn8.FieldName = "CveProdServSAT"
        Me.GridColumn8.Name = "CveProdServSAT"
        Me.GridColumn8.OptionsColumn.ReadOnly = True
        Me.GridColumn8.Visible = True
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "Monto"
        Me.GridColumn1.ColumnEdit = Me.RepositoryItemTextEdit1
        Me.GridColumn1.FieldName = "Monto"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.OptionsColumn.ReadOnly = True
        Me.GridColumn1.Visible = True
        Me.GridColumn1.Width = 61
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'GridColumn20
        '
        Me.GridColumn20.Caption = "CveUnidad"
        Me.GridColumn20.FieldName = "CveUnidad"
        Me.GridColumn20.Name = "GridColumn20"
        Me.GridColumn20.OptionsColumn.ReadOnly = True
        Me.GridColumn20.Visible = True
        Me.GridColumn20.Width = 61
        '
        'GridColumn19
        '
        Me.GridColumn19.Caption = "CveProducto"
        Me.GridColumn19.ColumnEdit = Me.GridControlRepositoryLookUpEdit
        Me.GridColumn19.FieldName = "CveProducto"
        Me.GridColumn19.Name = "GridColumn19"
        Me.GridColumn19.OptionsColumn.ReadOnly = True
        Me.GridColumn19.Visible = True
        Me.GridColumn19.Width = 61
        '
        'GridControlRepositoryLookUpEdit
        '
        Me.GridControlRepositoryLookUpEdit.AutoHeight = False
        Me.GridControlRepositoryLookUpEdit.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.GridControlRepositoryLookUpEdit.Name = "GridControlRepositoryLookUpEdit"
        '
        'GridColumn18
        '
        Me.GridColumn18.Caption = "TipoCambio"
        Me.GridColumn18.FieldName = "TipoCambio"
        Me.GridColumn18.Name = "GridColumn22"
        Me.GridColumn18.OptionsColumn.ReadOnly = True
        Me.GridColumn18.Visible = True
        Me.GridColumn18.Width = 61
        '
        'GridColumn17
        '
        Me.GridColumn17.Caption = "CveConcepto"
        Me.GridColumn17.FieldName = "CveConcepto"
        Me.GridColumn17.Name = "GridColumn23"
        Me.GridColumn17.OptionsColumn.ReadOnly = True
        Me.GridColumn17.Visible = True
        Me.GridColumn17.Width = 72
        '
        'GridColumn16
        '
        Me.GridColumn16.Caption = "Descripcion"
        Me.GridColumn16.FieldName = "Descripcion"
        Me.GridColumn16.Name = "Descripcion"
        Me.GridColumn16.OptionsColumn.ReadOnly = True
        Me.GridColumn16.Visible = True
        '
        'GridColumn15
        '
        Me.GridColumn15.Caption = "Unidad"
        Me.GridColumn15.FieldName = "Unidad"
        Me.GridColumn15.Name = "GridColumn24"
        Me.GridColumn15.OptionsColumn.ReadOnly = True
        Me.GridColumn15.Visible = True
        '
        'GridControlRepositoryTextEdit
        '
        Me.GridControlRepositoryTextEdit.AutoHeight = False
        Me.GridControlRepositoryTextEdit.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.GridControlRepositoryTextEdit.Items.AddRange(New Object() {"", "Mensual", "Psa/pro"})
        Me.GridControlRepositoryTextEdit.Name = "GridControlRepositoryTextEdit"
        '
        'GridControlRepositoryMemoEdit
        '
        Me.GridControlRepositoryMemoEdit.AutoHeight = False
        Me.GridControlRepositoryMemoEdit.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph)})
        Me.GridControlRepositoryMemoEdit.LookAndFeel.SkinName = "DevExpress Style"
        Me.GridControlRepositoryMemoEdit.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GridControlRepositoryMemoEdit.Name = "GridControlRepositoryMemoEdit"
        '
        'RepositoryItemMRUEdit1
        '
        Me.RepositoryItemMRUEdit1.AutoHeight = False
        Me.RepositoryItemMRUEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemMRUEdit1.Name = "RepositoryItemMemoExEdit1"
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1, Me.RibbonPageGroup3, Me.RibbonPageGroup4, Me.RibbonPageGroup7, Me.RibbonPageGroup8, Me.RibbonPageGroup5, Me.RibbonPageGroup6, Me.RibbonPageGroup2})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Factura"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItem1)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Estado"
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "Estado"
        Me.BarButtonItem1.Id = 11
        Me.BarButtonItem1.ImageOptions.LargeImageIndex = 8
        Me.BarButtonItem1.Name = ""
        ToolTipTitleItem1.Text = "Estado"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "está pendiente de enviar al SAT."
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "Abre la representación impresa"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.BarButtonItem1.SuperTip = SuperToolTip1
        '
        'RibbonPageGroup3
        '
        Me.RibbonPageGroup3.ItemLinks.Add(Me.BarButtonItem2)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.BarButtonItem3)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.BarButtonItem4)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.BarButtonItem5)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.BarButtonItem6)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.Text = "Factura"
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "XML"
        Me.BarButtonItem2.Id = 8
        Me.BarButtonItem2.ImageOptions.LargeImageIndex = 0
        Me.BarButtonItem2.Name = ""
        ToolTipTitleItem3.Text = "XML"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Imprime la factura electrónica en formato XML."
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = "Abre la representación impresa"
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip2.Items.Add(ToolTipTitleItem4)
        Me.BarButtonItem2.SuperTip = SuperToolTip2
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Caption = "PDF"
        Me.BarButtonItem3.Id = 9
        Me.BarButtonItem3.ImageOptions.LargeImageIndex = 2
        Me.BarButtonItem3.Name = ""
        ToolTipTitleItem5.Text = "PDF"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Envia la factura al correo electrónico del cliente"
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = "Abre la representación impresa"
        SuperToolTip3.Items.Add(ToolTipTitleItem5)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem3)
        SuperToolTip3.Items.Add(ToolTipTitleItem6)
        Me.BarButtonItem3.SuperTip = SuperToolTip3
        '
        'BarButtonItem4
        '
        Me.BarButtonItem4.Caption = "Correo"
        Me.BarButtonItem4.Id = 10
        Me.BarButtonItem4.ImageOptions.LargeImageIndex = 1
        Me.BarButtonItem4.Name = ""
        ToolTipTitleItem7.Text = "Correo"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Abre la representación impresa de seleccionada"
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "Abre la representación impresa"
        SuperToolTip4.Items.Add(ToolTipTitleItem7)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.Items.Add(ToolTipSeparatorItem4)
        SuperToolTip4.Items.Add(ToolTipTitleItem8)
        Me.BarButtonItem4.SuperTip = SuperToolTip4
        '
        'BarButtonItem5
        '
        Me.BarButtonItem5.Caption = "Inicializar"
        Me.BarButtonItem5.Id = 12
        Me.BarButtonItem5.ImageOptions.LargeImageIndex = 4
        Me.BarButtonItem5.Name = ""
        ToolTipTitleItem9.Text = "Inicializar"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Regresa el estado a Generar"
        ToolTipTitleItem10.LeftIndent = 6
        ToolTipTitleItem10.Text = "Abre la representación impresa"
        SuperToolTip5.Items.Add(ToolTipTitleItem9)
        SuperToolTip5.Items.Add(ToolTipItem5)
        SuperToolTip5.Items.Add(ToolTipSeparatorItem5)
        SuperToolTip5.Items.Add(ToolTipTitleItem10)
        Me.BarButtonItem5.SuperTip = SuperToolTip5
        '
        'BarButtonItem6
        '
        Me.BarButtonItem6.Caption = "Ver Archivo"
        Me.BarButtonItem6.Id = 33
        Me.BarButtonItem6.Name = ""
        '
        'RibbonPageGroup4
        '
        Me.RibbonPageGroup4.ItemLinks.Add(Me.BarButtonItem8)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.BarEditItem1)
        Me.RibbonPageGroup4.Name = "RibbonPageGroup4"
        Me.RibbonPageGroup4.Text = "Lista"
        '
        'BarButtonItem8
        '
        Me.BarButtonItem8.Caption = "Actualizar"
        Me.BarButtonItem8.Id = 30
        Me.BarButtonItem8.ImageOptions.LargeImageIndex = 16
        Me.BarButtonItem8.Name = ""
        '
        'BarEditItem1
        '
        Me.BarEditItem1.Caption = "Periodo"
        Me.BarEditItem1.Edit = Me.RepositoryItemPopupContainerEdit1
        Me.BarEditItem1.EditWidth = 200
        Me.BarEditItem1.Id = 31
        Me.BarEditItem1.Name = "BarEditItem1"
        Me.BarEditItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'RepositoryItemPopupContainerEdit1
        '
        Me.RepositoryItemPopupContainerEdit1.AutoHeight = False
        Me.RepositoryItemPopupContainerEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemPopupContainerEdit1.Name = "RepositoryItemPopupContainerEdit11"
        '
        'RibbonPageGroup7
        '
        Me.RibbonPageGroup7.ItemLinks.Add(Me.BarButtonItem7)
        Me.RibbonPageGroup7.ItemLinks.Add(Me.BarEditItem11)
        Me.RibbonPageGroup7.Name = ""
        Me.RibbonPageGroup7.Text = ""
        '
        'BarButtonItem7
        '
        Me.BarButtonItem7.Caption = "Cancelar Factura"
        Me.BarButtonItem7.Id = 22
        Me.BarButtonItem7.ImageOptions.LargeImageIndex = 13
        Me.BarButtonItem7.Name = ""
        '
        'BarEditItem11
        '
        Me.BarEditItem11.Caption = "Periodo"
        Me.BarEditItem11.Edit = Me.RepositoryItemPopupContainerEdit11
        Me.BarEditItem11.EditWidth = 200
        Me.BarEditItem11.Id = 29
        Me.BarEditItem11.Name = "BarEditItem11"
        Me.BarEditItem11.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'RepositoryItemPopupContainerEdit11
        '
        Me.RepositoryItemPopupContainerEdit11.AutoHeight = False
        Me.RepositoryItemPopupContainerEdit11.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemPopupContainerEdit11.Name = "RepositoryItemPopupContainerEdit11"
        '
        'RibbonPageGroup8
        '
        Me.RibbonPageGroup8.ItemLinks.Add(Me.BarButtonItem14)
        Me.RibbonPageGroup8.Name = ""
        Me.RibbonPageGroup8.Text = ""
        '
        'BarButtonItem14
        '
        Me.BarButtonItem14.Caption = "Aceptar"
        Me.BarButtonItem14.Id = 39
        Me.BarButtonItem14.ImageOptions.Image = CType(resources.GetObject(""), System.Drawing.Image)
        Me.BarButtonItem14.ImageOptions.LargeImage = CType(resources.GetObject(""), System.Drawing.Image)
        Me.BarButtonItem14.Name = ""
        ToolTipTitleItem11.Text = "Aceptar"
        ToolTipItem6.Text = "Pasa a producción"
        ToolTipTitleItem12.Text = "Abre la representación impresa"
        SuperToolTip6.Items.Add(ToolTipTitleItem11)
        SuperToolTip6.Items.Add(ToolTipItem6)
        SuperToolTip6.Items.Add(ToolTipSeparatorItem6)
        SuperToolTip6.Items.Add(ToolTipTitleItem12)
        Me.BarButtonItem14.SuperTip = SuperToolTip6
        '
        'RibbonPageGroup5
        '
        Me.RibbonPageGroup5.ItemLinks.Add(Me.BarButtonItem9)
        Me.RibbonPageGroup5.ItemLinks.Add(Me.BarButtonItem10)
        Me.RibbonPageGroup5.ItemLinks.Add(Me.BarEditItem2)
        Me.RibbonPageGroup5.ItemLinks.Add(Me.BarEditItem3)
        Me.RibbonPageGroup5.Name = "RibbonPageGroup5"
        Me.RibbonPageGroup5.Text = "Ventas"
        '
        'BarButtonItem9
        '
        Me.BarButtonItem9.Caption = "Consultar Estado"
        Me.BarButtonItem9.Id = 16
        Me.BarButtonItem9.ImageOptions.LargeImageIndex = 9
        Me.BarButtonItem9.Name = ""
        '
        'BarButtonItem10
        '
        Me.BarButtonItem10.Caption = "Mensajes"
        Me.BarButtonItem10.Id = 19
        Me.BarButtonItem10.ImageOptions.LargeImageIndex = 12
        Me.BarButtonItem10.Name = ""
        '
        'BarEditItem2
        '
        Me.BarEditItem2.Caption = "BarEditItem2"
        Me.BarEditItem2.Edit = Me.RepositoryItemDateEdit1
        Me.BarEditItem2.EditWidth = 100
        Me.BarEditItem2.Id = 17
        Me.BarEditItem2.Name = "BarEditItem2"
        '
        'RepositoryItemDateEdit1
        '
        Me.RepositoryItemDateEdit1.AutoHeight = False
        Me.RepositoryItemDateEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit1.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemDateEdit1.Name = "RepositoryItemDateEdit1"
        '
        'BarEditItem3
        '
        Me.BarEditItem3.Caption = "BarEditItem3"
        Me.BarEditItem3.Edit = Me.RepositoryItemDateEdit2
        Me.BarEditItem3.EditWidth = 100
        Me.BarEditItem3.Id = 18
        Me.BarEditItem3.Name = "BarEditItem3"
        '
        'RepositoryItemDateEdit2
        '
        Me.RepositoryItemDateEdit2.AutoHeight = False
        Me.RepositoryItemDateEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit2.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemDateEdit2.Name = "RepositoryItemDateEdit2"
        '
        'RibbonPageGroup6
        '
        Me.RibbonPageGroup6.ItemLinks.Add(Me.BarButtonItem11)
        Me.RibbonPageGroup6.ItemLinks.Add(Me.BarButtonItem12)
        Me.RibbonPageGroup6.ItemLinks.Add(Me.BarButtonItem13)
        Me.RibbonPageGroup6.ItemLinks.Add(Me.BarButtonItem16)
        Me.RibbonPageGroup6.ItemLinks.Add(Me.BarButtonItem17)
        Me.RibbonPageGroup6.Name = "RibbonPageGroup6"
        Me.RibbonPageGroup6.Text = "Flujo"
        '
        'BarButtonItem11
        '
        Me.BarButtonItem11.Caption = "Copiar Factura"
        Me.BarButtonItem11.Id = 13
        Me.BarButtonItem11.ImageOptions.LargeImageIndex = 7
        Me.BarButtonItem11.Name = ""
        ToolTipTitleItem13.Text = "Copiar Factura"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Copia el contenido de la factura"
        ToolTipTitleItem14.LeftIndent = 6
        ToolTipTitleItem14.Text = "Abre la representación impresa"
        SuperToolTip7.Items.Add(ToolTipTitleItem13)
        SuperToolTip7.Items.Add(ToolTipItem7)
        SuperToolTip7.Items.Add(ToolTipSeparatorItem7)
        SuperToolTip7.Items.Add(ToolTipTitleItem14)
        Me.BarButtonItem11.SuperTip = SuperToolTip7
        '
        'BarButtonItem12
        '
        Me.BarButtonItem12.Caption = "Bitácora"
        Me.BarButtonItem12.Id = 14
        Me.BarButtonItem12.ImageOptions.LargeImageIndex = 6
        Me.BarButtonItem12.Name = ""
        ToolTipTitleItem15.Text = "Bitácora"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Muestra la bitácora de la factura"
        ToolTipTitleItem16.LeftIndent = 6
        ToolTipTitleItem16.Text = "Abre la representación impresa"
        SuperToolTip8.Items.Add(ToolTipTitleItem15)
        SuperToolTip8.Items.Add(ToolTipItem8)
        SuperToolTip8.Items.Add(ToolTipSeparatorItem8)
        SuperToolTip8.Items.Add(ToolTipTitleItem16)
        Me.BarButtonItem12.SuperTip = SuperToolTip8
        '
        'BarButtonItem13
        '
        Me.BarButtonItem13.Caption = "Correspondencia"
        Me.BarButtonItem13.Id = 15
        Me.BarButtonItem13.ImageOptions.LargeImageIndex = 5
        Me.BarButtonItem13.Name = ""
        ToolTipTitleItem17.Text = "Correspondencia"
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "Muestra la correspondencia de la factura"
        ToolTipTitleItem18.LeftIndent = 6
        ToolTipTitleItem18.Text = "Abre la representación impresa"
        SuperToolTip9.Items.Add(ToolTipTitleItem17)
        SuperToolTip9.Items.Add(ToolTipItem9)
        SuperToolTip9.Items.Add(ToolTipSeparatorItem9)
        SuperToolTip9.Items.Add(ToolTipTitleItem18)
        Me.BarButtonItem13.SuperTip = SuperToolTip9
        '
        'BarButtonItem16
        '
        Me.BarButtonItem16.Caption = "Observaciones"
        Me.BarButtonItem16.Id = 32
        Me.BarButtonItem16.ImageOptions.LargeImage = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.Notes_32x32
        Me.BarButtonItem16.Name = "BarButtonItem16"
        '
        'BarButtonItem17
        '
        Me.BarButtonItem17.Caption = "Descarga Archivos"
        Me.BarButtonItem17.Id = 35
        Me.BarButtonItem17.ImageOptions.LargeImage = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.Download_32x32
        Me.BarButtonItem17.Name = "BarButtonItem17"
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.BarButtonItem18)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.BarButtonItem19)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.BarButtonItem20)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Exportar"
        '
        'BarButtonItem18
        '
        Me.BarButtonItem18.Caption = "PDF"
        Me.BarButtonItem18.Id = 36
        Me.BarButtonItem18.ImageOptions.Image = CType(resources.GetObject("BarButtonItem18.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem18.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItem18.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItem18.Name = "BarButtonItem18"
        '
        'BarButtonItem19
        '
        Me.BarButtonItem19.Caption = "Excel"
        Me.BarButtonItem19.Id = 37
        Me.BarButtonItem19.ImageOptions.Image = CType(resources.GetObject("BarButtonItem19.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem19.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItem19.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItem19.Name = "BarButtonItem19"
        '
        'BarButtonItem20
        '
        Me.BarButtonItem20.Caption = "Html"
        Me.BarButtonItem20.Id = 38
        Me.BarButtonItem20.ImageOptions.Image = CType(resources.GetObject("BarButtonItem20.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem20.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItem20.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItem20.Name = "BarButtonItem20"
        '
        'RepositoryItemMemoExEdit2
        '
        Me.RepositoryItemMemoExEdit2.AutoHeight = False
        Me.RepositoryItemMemoExEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemMemoExEdit2.Name = "RepositoryItemMemoExEdit1"
        Me.RepositoryItemMemoExEdit2.PopupResizeMode = DevExpress.XtraEditors.Controls.ResizeMode.LiveResize
        Me.RepositoryItemMemoExEdit2.WordWrap = False
        '
        'RepositoryItemMemoEdit1
        '
        Me.RepositoryItemMemoEdit1.Name = "RepositoryItemMemoEdit2"
        '
        'RepositoryItemPopupContainerEdit2
        '
        Me.RepositoryItemPopupContainerEdit2.AutoHeight = False
        Me.RepositoryItemPopupContainerEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemPopupContainerEdit2.Name = "RepositoryItemPopupContainerEdit2"
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "logo_24.jpg")
        Me.ImageCollection1.Images.SetKeyName(1, "pdf.jpeg")
        Me.ImageCollection1.Images.SetKeyName(2, "pdf2.jpg")
        Me.ImageCollection1.Images.SetKeyName(3, "pdf3.jpg")
        Me.ImageCollection1.Images.SetKeyName(4, "mail_16x16.png")
        Me.ImageCollection1.Images.SetKeyName(5, "xls.png")
        Me.ImageCollection1.Images.SetKeyName(6, "tooling_16x16.png")
        Me.ImageCollection1.Images.SetKeyName(7, "pdf4.bmp")
        Me.ImageCollection1.Images.SetKeyName(8, "pdf7.png")
        Me.ImageCollection1.Images.SetKeyName(9, "Return_16x16.png")
        Me.ImageCollection1.Images.SetKeyName(10, "forward_16x16.png")
        Me.ImageCollection1.Images.SetKeyName(11, "refresh_16x16.png")
        Me.ImageCollection1.Images.SetKeyName(12, "clear_16x16.png")
        Me.ImageCollection1.Images.SetKeyName(13, "printer_16x16.png")
        Me.ImageCollection1.Images.SetKeyName(14, "xlsx.ico")
        Me.ImageCollection1.Images.SetKeyName(15, "html_16x16.png")
        Me.ImageCollection1.Images.SetKeyName(16, "search_16x16.png")
        '
        'XtraProgressControl1
        '
        Me.XtraProgressControl1.Location = New System.Drawing.Point(322, 92)
        Me.XtraProgressControl1.MaxValue = 100
        Me.XtraProgressControl1.MinValue = 0
        Me.XtraProgressControl1.Name = "XtraProgressControl1"
        Me.XtraProgressControl1.ShowPorcentage = False
        Me.XtraProgressControl1.Size = New System.Drawing.Size(150, 150)
        Me.XtraProgressControl1.Step = 0
        Me.XtraProgressControl1.TabIndex = 1
        Me.XtraProgressControl1.Value = 0
        Me.XtraProgressControl1.Visible = False
        '
        'RepositoryItemTextEdit2
        '
        Me.RepositoryItemTextEdit2.AutoHeight = False
        Me.RepositoryItemTextEdit2.Name = "RepositoryItemTextEdit2"
        '
        'RepositoryItemPopupContainerEdit3
        '
        Me.RepositoryItemPopupContainerEdit3.AutoHeight = False
        Me.RepositoryItemPopupContainerEdit3.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemPopupContainerEdit3.Name = "RepositoryItemPopupContainerEdit31"
        '
        'RepositoryItemRichTextEdit1
        '
        Me.RepositoryItemRichTextEdit1.Name = "RepositoryItemRichTextEdit1"
        Me.RepositoryItemRichTextEdit1.ShowCaretInReadOnly = False
        '
        'xRALVONEX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1121, 579)
        Me.IconOptions.Icon = CType(resources.GetObject("xRALVONEX.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "xRALVONEX"
        Me.Text = "Aseguradora Modelo"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FacturaGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FacturaGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlRepositoryLookUpEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlRepositoryTextEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlRepositoryMemoEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMRUEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPopupContainerEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPopupContainerEdit11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit1.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit2.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMemoExEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMemoEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPopupContainerEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XtraProgressControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPopupContainerEdit3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemRichTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FacturaGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents FacturaGridView As DevExpress.XtraGrid.Views.BandedGrid.BandedGridView
    Friend WithEvents colUuid As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents colFechaEmision As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridColumn3 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridColumn4 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridColumn5 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridColumn6 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridColumn9 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridColumn10 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridColumn11 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridColumn14 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridColumn21 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridColumn8 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridColumn20 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridColumn19 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridControlRepositoryLookUpEdit As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents GridColumn18 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridColumn17 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridColumn16 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridColumn15 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridControlRepositoryTextEdit As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents GridControlRepositoryMemoEdit As DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit
    Friend WithEvents BarEditItem11 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemPopupContainerEdit11 As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Friend WithEvents BarButtonItem14 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem10 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem3 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarButtonItem11 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem12 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem13 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem16 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem17 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem18 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem19 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem20 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemMemoExEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit
    Friend WithEvents RepositoryItemMemoEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
    Friend WithEvents RepositoryItemTextEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents RepositoryItemRichTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemRichTextEdit
    Friend WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents txtFacFija As New DevExpress.XtraBars.BarEditItem()
    Friend WithEvents txtReplace As New DevExpress.XtraBars.BarEditItem()
    Friend WithEvents txtInvoiceDateIni As New DevExpress.XtraBars.BarEditItem()
    Friend WithEvents txtInvoiceDateFn As New DevExpress.XtraBars.BarEditItem()
    Friend WithEvents btnCustSelection As New DevExpress.XtraBars.BarButtonItem()
    Friend WithEvents btnReemplazarConfirmar As New DevExpress.XtraBars.BarButtonItem()
    Friend WithEvents bbiSearchFrecuentes As New DevExpress.XtraBars.BarButtonItem() With {.Caption = "Frecuentes"}
    Friend WithEvents bbiSearchStatus As New DevExpress.XtraBars.BarButtonItem() With {.Caption = "Estatus"}
    Friend WithEvents bbiExpandAll As New DevExpress.XtraBars.BarButtonItem()
    Friend WithEvents bbiGenerateFrecuentes As New DevExpress.XtraBars.BarEditItem() With {.Edit = New DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit(), .Visibility = DevExpress.XtraBars.BarItemVisibility.Never}
    Friend WithEvents bbiChangeStatus As New DevExpress.XtraBars.BarEditItem() With {.Edit = New DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit(), .Visibility = DevExpress.XtraBars.BarItemVisibility.Never}
    Friend WithEvents RepositoryUC As New DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit()
    Friend WithEvents RepositoryTipo As New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
    Friend WithEvents AccionBarButtonItem As New DevExpress.XtraBars.BarButtonItem()
    Friend WithEvents colCliente As New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
    Friend WithEvents colGridCheck As New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
    Friend WithEvents col_Inideta As New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
    Friend WithEvents col_Enddeta As New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
    Friend WithEvents GVIdFacturaFijaCol As New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() With {.FieldName = "NumDocto"}
    Friend WithEvents GVHeaderIDCol As New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() With {.FieldName = "NUM_DOC"}
    Friend WithEvents NumDoctoBandedGridColumn As New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() With {.FieldName = "NumDocto"}
End Class
End Namespace
