Partial Class xFEC500213
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim BarLargeButtonItem1 As DevExpress.XtraBars.BarLargeButtonItem
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC500213))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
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
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem16 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem17 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem18 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem10 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem19 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip11 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem20 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem11 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem21 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.Icons = New DevExpress.Utils.ImageCollection(Me.components)
        Me.pnlTitle = New DevExpress.XtraEditors.PanelControl()
        Me.DetailPanel = New DevExpress.XtraEditors.PanelControl()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn_Slctn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_Nmrtr = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_Srs = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_Fch = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_RcpttCl = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_RcpttAccnt = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_RcpttNm = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_RcpttFlNm = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_Ttl = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_CrrnTp = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_Stts = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_Pdo = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_crtdDt = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_rltdTpApyd = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_rltdCFDIUUID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_rltdTpRlcn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.bbi_Lstr = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.bbi_RptMltsr = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.bbi_Albm = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.bbi_Excel = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.bbi_CnfSM = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.bbi_SndMlWzrd = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.bbi_Mngmnt = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.bbi_MntrCl = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.bbi_Ntlct1 = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.bbi_Ntlct2 = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.bbi_CnfgMlSrvr = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.bsi_lbDcmnt = New DevExpress.XtraBars.BarStaticItem()
        Me.bsi_Usr = New DevExpress.XtraBars.BarStaticItem()
        Me.Bar3 = New DevExpress.XtraBars.Bar()
        Me.bbi_Tmprls = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.IconsSmall = New DevExpress.Utils.ImageCollection(Me.components)
        Me.bbi_Actlzr = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.bsi_Accss = New DevExpress.XtraBars.BarStaticItem()
        Me.bbi_PrfrnsSlt = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.bbi_Ntlct3 = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.bbi_Ntlct4 = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.bbi_Ntlct5 = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.ReposProgressBar_Prcntg = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.ReposProgressBar = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.ReposCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.NavBarControl1 = New DevExpress.XtraNavBar.NavBarControl()
        Me.NavBarGroup_Prmtrs = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarGroupControlContainer_Prmtrs = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.btnDscrgrSlccn = New DevExpress.XtraEditors.SimpleButton()
        Me.cbe_Ttls = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.lblRcptRcpt = New DevExpress.XtraEditors.LabelControl()
        Me.cbe_EmsrRcp = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblTpCrrn = New DevExpress.XtraEditors.LabelControl()
        Me.NavBarItem1 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBrGrpCntnr_Updts = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.lbHstryTbl = New DevExpress.XtraEditors.LabelControl()
        Me.lbHstry = New DevExpress.XtraEditors.LabelControl()
        Me.NvBrGrp_Updts = New DevExpress.XtraNavBar.NavBarGroup()
        Me.Prgrss = New LORVAVEX.MINETRA.WinForms.XtraProgressControl()
        Me.dfltLkndFl = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.CachedRpt_Fctrk_CFDsListado1 = New CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado2 = New CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado3 = New CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado4 = New CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado5 = New CachedRpt_Fctrk_CFDsListado()
        BarLargeButtonItem1 = New DevExpress.XtraBars.BarLargeButtonItem()
        CType(Me.Icons, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DetailPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DetailPanel.SuspendLayout()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IconsSmall, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReposProgressBar_Prcntg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReposProgressBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReposCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NavBarControl1.SuspendLayout()
        Me.NavBarGroupControlContainer_Prmtrs.SuspendLayout()
        CType(Me.cbe_Ttls.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbe_EmsrRcp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NavBrGrpCntnr_Updts.SuspendLayout()
        Me.SuspendLayout()
        '
        'BarLargeButtonItem1
        '
        BarLargeButtonItem1.Id = 26
        BarLargeButtonItem1.Name = "BarLargeButtonItem1"
        '
        'Icons
        '
        Me.Icons.ImageSize = New System.Drawing.Size(32, 32)
        Me.Icons.ImageStream = CType(resources.GetObject("Icons.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.Icons.Images.SetKeyName(0, "exit.gif")
        Me.Icons.Images.SetKeyName(1, "management.gif")
        Me.Icons.Images.SetKeyName(2, "managementXpress.gif")
        Me.Icons.Images.SetKeyName(3, "refresh.gif")
        Me.Icons.Images.SetKeyName(4, "MailServer_Start.gif")
        Me.Icons.Images.SetKeyName(5, "notelect_2.gif")
        Me.Icons.Images.SetKeyName(6, "exportToExcel.gif")
        Me.Icons.Images.SetKeyName(7, "notelect_2_Gray.gif")
        Me.Icons.Images.SetKeyName(8, "notelect_2_Gray.gif")
        Me.Icons.Images.SetKeyName(9, "MailServer_Start_Configuration.gif")
        Me.Icons.Images.SetKeyName(10, "notelect_2_Gray.gif")
        Me.Icons.Images.SetKeyName(11, "notelect_2_Gray.gif")
        Me.Icons.Images.SetKeyName(12, "SendMailDocuRcptsWzrd.ico")
        '
        'pnlTitle
        '
        Me.pnlTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitle.Location = New System.Drawing.Point(0, 104)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(933, 33)
        Me.pnlTitle.TabIndex = 0
        Me.pnlTitle.Visible = False
        '
        'DetailPanel
        '
        Me.DetailPanel.Controls.Add(Me.Prgrss)
        Me.DetailPanel.Controls.Add(Me.GridControl1)
        Me.DetailPanel.Controls.Add(Me.NavBarControl1)
        Me.DetailPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailPanel.Location = New System.Drawing.Point(0, 137)
        Me.DetailPanel.Name = "DetailPanel"
        Me.DetailPanel.Size = New System.Drawing.Size(933, 302)
        Me.DetailPanel.TabIndex = 1
        '
        'GridControl1
        '
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(205, 2)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.MenuManager = Me.BarManager1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.ReposProgressBar_Prcntg})
        Me.GridControl1.Size = New System.Drawing.Size(726, 298)
        Me.GridControl1.TabIndex = 1
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn_Slctn, Me.GridColumn_Nmrtr, Me.GridColumn_Srs, Me.GridColumn_Fch, Me.GridColumn_RcpttCl, Me.GridColumn_RcpttAccnt, Me.GridColumn_RcpttNm, Me.GridColumn_RcpttFlNm, Me.GridColumn_Ttl, Me.GridColumn_CrrnTp, Me.GridColumn_Stts, Me.GridColumn_Pdo, Me.GridColumn_crtdDt, Me.GridColumn_rltdTpApyd, Me.GridColumn_rltdCFDIUUID, Me.GridColumn_rltdTpRlcn})
        Me.GridView1.CustomizationFormBounds = New System.Drawing.Rectangle(424, 261, 216, 178)
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.GroupPanelText = "."
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ColumnAutoWidth = False
        Me.GridView1.OptionsView.ShowFooter = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'GridColumn_Slctn
        '
        Me.GridColumn_Slctn.Caption = "Selección"
        Me.GridColumn_Slctn.FieldName = "Slctn"
        Me.GridColumn_Slctn.Name = "GridColumn_Slctn"
        Me.GridColumn_Slctn.OptionsColumn.AllowEdit = False
        Me.GridColumn_Slctn.OptionsColumn.AllowFocus = False
        Me.GridColumn_Slctn.OptionsColumn.ReadOnly = True
        Me.GridColumn_Slctn.Visible = True
        Me.GridColumn_Slctn.VisibleIndex = 0
        Me.GridColumn_Slctn.Width = 32
        '
        'GridColumn_Nmrtr
        '
        Me.GridColumn_Nmrtr.Caption = "#"
        Me.GridColumn_Nmrtr.FieldName = "#"
        Me.GridColumn_Nmrtr.Name = "GridColumn_Nmrtr"
        Me.GridColumn_Nmrtr.OptionsColumn.AllowEdit = False
        Me.GridColumn_Nmrtr.OptionsColumn.AllowFocus = False
        Me.GridColumn_Nmrtr.OptionsColumn.ReadOnly = True
        Me.GridColumn_Nmrtr.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "#", "{0:d}")})
        Me.GridColumn_Nmrtr.Visible = True
        Me.GridColumn_Nmrtr.VisibleIndex = 1
        Me.GridColumn_Nmrtr.Width = 27
        '
        'GridColumn_Srs
        '
        Me.GridColumn_Srs.Caption = "Serie"
        Me.GridColumn_Srs.DisplayFormat.FormatString = "n0"
        Me.GridColumn_Srs.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.GridColumn_Srs.FieldName = "Srs"
        Me.GridColumn_Srs.Name = "GridColumn_Srs"
        Me.GridColumn_Srs.OptionsColumn.AllowEdit = False
        Me.GridColumn_Srs.OptionsColumn.AllowFocus = False
        Me.GridColumn_Srs.OptionsColumn.ReadOnly = True
        Me.GridColumn_Srs.Visible = True
        Me.GridColumn_Srs.VisibleIndex = 2
        Me.GridColumn_Srs.Width = 32
        '
        'GridColumn_Fch
        '
        Me.GridColumn_Fch.Caption = "F&ech&a"
        Me.GridColumn_Fch.FieldName = "F&ech&a"
        Me.GridColumn_Fch.Name = "GridColumn_Fch"
        Me.GridColumn_Fch.OptionsColumn.AllowEdit = False
        Me.GridColumn_Fch.OptionsColumn.AllowFocus = False
        Me.GridColumn_Fch.OptionsColumn.ReadOnly = True
        Me.GridColumn_Fch.Visible = True
        Me.GridColumn_Fch.VisibleIndex = 3
        Me.GridColumn_Fch.Width = 32
        '
        'GridColumn_RcpttCl
        '
        Me.GridColumn_RcpttCl.Caption = "Cliente"
        Me.GridColumn_RcpttCl.FieldName = "Cliente"
        Me.GridColumn_RcpttCl.Name = "GridColumn_RcpttCl"
        Me.GridColumn_RcpttCl.OptionsColumn.AllowEdit = False
        Me.GridColumn_RcpttCl.OptionsColumn.AllowFocus = False
        Me.GridColumn_RcpttCl.OptionsColumn.FixedWidth = True
        Me.GridColumn_RcpttCl.OptionsColumn.ReadOnly = True
        Me.GridColumn_RcpttCl.Visible = True
        Me.GridColumn_RcpttCl.VisibleIndex = 4
        Me.GridColumn_RcpttCl.Width = 72
        '
        'GridColumn_RcpttAccnt
        '
        Me.GridColumn_RcpttAccnt.Caption = "Cliente"
        Me.GridColumn_RcpttAccnt.FieldName = "Rn"
        Me.GridColumn_RcpttAccnt.Name = "GridColumn_RcpttAccnt"
        Me.GridColumn_RcpttAccnt.OptionsColumn.AllowEdit = False
        Me.GridColumn_RcpttAccnt.OptionsColumn.AllowFocus = False
        Me.GridColumn_RcpttAccnt.OptionsColumn.ReadOnly = True
        Me.GridColumn_RcpttAccnt.Visible = True
        Me.GridColumn_RcpttAccnt.VisibleIndex = 5
        Me.GridColumn_RcpttAccnt.Width = 31
        '
        'GridColumn_RcpttNm
        '
        Me.GridColumn_RcpttNm.Caption = "Nombre"
        Me.GridColumn_RcpttNm.FieldName = "Nombre"
        Me.GridColumn_RcpttNm.Name = "GridColumn_RcpttNm"
        Me.GridColumn_RcpttNm.OptionsColumn.AllowEdit = False
        Me.GridColumn_RcpttNm.OptionsColumn.AllowFocus = False
        Me.GridColumn_RcpttNm.OptionsColumn.ReadOnly = True
        Me.GridColumn_RcpttNm.Visible = True
        Me.GridColumn_RcpttNm.VisibleIndex = 6
        Me.GridColumn_RcpttNm.Width = 31
        '
        'GridColumn_RcpttFlNm
        '
        Me.GridColumn_RcpttFlNm.Caption = "CFD"
        Me.GridColumn_RcpttFlNm.FieldName = "Archi&vo"
        Me.GridColumn_RcpttFlNm.Name = "GridColumn_RcpttFlNm"
        Me.GridColumn_RcpttFlNm.OptionsColumn.AllowEdit = False
        Me.GridColumn_RcpttFlNm.OptionsColumn.AllowFocus = False
        Me.GridColumn_RcpttFlNm.OptionsColumn.ReadOnly = True
        Me.GridColumn_RcpttFlNm.Visible = True
        Me.GridColumn_RcpttFlNm.VisibleIndex = 7
        Me.GridColumn_RcpttFlNm.Width = 31
        '
        'GridColumn_Ttl
        '
        Me.GridColumn_Ttl.Caption = "Total"
        Me.GridColumn_Ttl.DisplayFormat.FormatString = "n2"
        Me.GridColumn_Ttl.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn_Ttl.FieldName = "Total"
        Me.GridColumn_Ttl.Name = "GridColumn_Ttl"
        Me.GridColumn_Ttl.OptionsColumn.AllowEdit = False
        Me.GridColumn_Ttl.OptionsColumn.AllowFocus = False
        Me.GridColumn_Ttl.OptionsColumn.ReadOnly = True
        Me.GridColumn_Ttl.Visible = True
        Me.GridColumn_Ttl.VisibleIndex = 8
        Me.GridColumn_Ttl.Width = 31
        '
        'GridColumn_CrrnTp
        '
        Me.GridColumn_CrrnTp.Caption = "Moneda"
        Me.GridColumn_CrrnTp.DisplayFormat.FormatString = "n2"
        Me.GridColumn_CrrnTp.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn_CrrnTp.FieldName = "CrrnTp"
        Me.GridColumn_CrrnTp.Name = "GridColumn_CrrnTp"
        Me.GridColumn_CrrnTp.OptionsColumn.AllowEdit = False
        Me.GridColumn_CrrnTp.OptionsColumn.AllowFocus = False
        Me.GridColumn_CrrnTp.OptionsColumn.ReadOnly = True
        Me.GridColumn_CrrnTp.Visible = True
        Me.GridColumn_CrrnTp.VisibleIndex = 9
        Me.GridColumn_CrrnTp.Width = 31
        '
        'GridColumn_Stts
        '
        Me.GridColumn_Stts.Caption = "Estado"
        Me.GridColumn_Stts.DisplayFormat.FormatString = "n2"
        Me.GridColumn_Stts.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn_Stts.FieldName = "Estado"
        Me.GridColumn_Stts.Name = "GridColumn_Stts"
        Me.GridColumn_Stts.OptionsColumn.AllowEdit = False
        Me.GridColumn_Stts.OptionsColumn.AllowFocus = False
        Me.GridColumn_Stts.OptionsColumn.ReadOnly = True
        Me.GridColumn_Stts.Visible = True
        Me.GridColumn_Stts.VisibleIndex = 10
        Me.GridColumn_Stts.Width = 66
        '
        'GridColumn_Pdo
        '
        Me.GridColumn_Pdo.Caption = "Periodo"
        Me.GridColumn_Pdo.FieldName = "Pdo"
        Me.GridColumn_Pdo.Name = "GridColumn_Pdo"
        Me.GridColumn_Pdo.OptionsColumn.AllowEdit = False
        Me.GridColumn_Pdo.OptionsColumn.AllowFocus = False
        Me.GridColumn_Pdo.OptionsColumn.ReadOnly = True
        '
        'GridColumn_crtdDt
        '
        Me.GridColumn_crtdDt.Caption = "Creado (fecha)"
        Me.GridColumn_crtdDt.FieldName = "Creado (fecha)"
        Me.GridColumn_crtdDt.Name = "GridColumn_crtdDt"
        Me.GridColumn_crtdDt.OptionsColumn.AllowEdit = False
        Me.GridColumn_crtdDt.OptionsColumn.AllowFocus = False
        Me.GridColumn_crtdDt.OptionsColumn.ReadOnly = True
        '
        'GridColumn_rltdTpApyd
        '
        Me.GridColumn_rltdTpApyd.Caption = "Tipo Apliacion"
        Me.GridColumn_rltdTpApyd.FieldName = "Tipo Apliacion"
        Me.GridColumn_rltdTpApyd.Name = "GridColumn_rltdTpApyd"
        Me.GridColumn_rltdTpApyd.Visible = True
        Me.GridColumn_rltdTpApyd.VisibleIndex = 11
        '
        'GridColumn_rltdCFDIUUID
        '
        Me.GridColumn_rltdCFDIUUID.Caption = "UUID Relacionado"
        Me.GridColumn_rltdCFDIUUID.FieldName = "UUID Relacionado"
        Me.GridColumn_rltdCFDIUUID.Name = "GridColumn_rltdCFDIUUID"
        Me.GridColumn_rltdCFDIUUID.Visible = True
        Me.GridColumn_rltdCFDIUUID.VisibleIndex = 12
        '
        'GridColumn_rltdTpRlcn
        '
        Me.GridColumn_rltdTpRlcn.Caption = "Tipo Relación"
        Me.GridColumn_rltdTpRlcn.FieldName = "Tipo Relación"
        Me.GridColumn_rltdTpRlcn.Name = "GridColumn_rltdTpRlcn"
        Me.GridColumn_rltdTpRlcn.Visible = True
        Me.GridColumn_rltdTpRlcn.VisibleIndex = 13
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1, Me.Bar2, Me.Bar3})
        Me.BarManager1.Categories.AddRange(New DevExpress.XtraBars.BarManagerCategory() {New DevExpress.XtraBars.BarManagerCategory("Acciones", New System.Guid("8c8e4c37-629d-44f1-9669-b8f6e8a947d3"))})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.IconsSmall
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbi_Lstr, Me.bbi_RptMltsr, Me.bbi_MntrCl, Me.bbi_Actlzr, Me.bsi_Accss, Me.bsi_lbDcmnt, Me.bsi_Usr, Me.bbi_CnfSM, Me.bbi_Albm, Me.bbi_Tmprls, Me.bbi_Excel, Me.bbi_Ntlct1, Me.bbi_PrfrnsSlt, Me.bbi_Ntlct3, Me.bbi_CnfgMlSrvr, Me.bbi_Ntlct4, Me.bbi_SndMlWzrd, Me.bbi_Ntlct5, BarLargeButtonItem1, Me.bbi_Mngmnt, Me.bbi_Ntlct2})
        Me.BarManager1.LargeImages = Me.Icons
        Me.BarManager1.MainMenu = Me.Bar1
        Me.BarManager1.MaxItemId = 29
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.ReposProgressBar_Prcntg, Me.ReposProgressBar})
        Me.BarManager1.StatusBar = Me.Bar2
        '
        'Bar1
        '
        Me.Bar1.BarName = "Herramientas"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbi_Lstr), New DevExpress.XtraBars.LinkPersistInfo(Me.bbi_RptMltsr), New DevExpress.XtraBars.LinkPersistInfo(Me.bbi_Albm), New DevExpress.XtraBars.LinkPersistInfo(Me.bbi_Excel), New DevExpress.XtraBars.LinkPersistInfo(Me.bbi_CnfSM), New DevExpress.XtraBars.LinkPersistInfo(Me.bbi_SndMlWzrd), New DevExpress.XtraBars.LinkPersistInfo(Me.bbi_Mngmnt, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbi_MntrCl, True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.bbi_Ntlct1, String.Empty, True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.Standard), New DevExpress.XtraBars.LinkPersistInfo(Me.bbi_Ntlct2), New DevExpress.XtraBars.LinkPersistInfo(Me.bbi_CnfgMlSrvr, True)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.MultiLine = True
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Herramientas"
        '
        'bbi_Lstr
        '
        Me.bbi_Lstr.Caption = "Listar"
        Me.bbi_Lstr.CategoryGuid = New System.Guid("8c8e4c37-629d-44f1-9669-b8f6e8a947d3")
        Me.bbi_Lstr.Enabled = False
        Me.bbi_Lstr.Id = 0
        Me.bbi_Lstr.ImageIndex = 0
        Me.bbi_Lstr.LargeImageIndex = 0
        Me.bbi_Lstr.Name = "bbi_Lstr"
        ToolTipTitleItem1.Text = "Listar"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Listar de la Empresa seleccionada en el Navigador de Empresas."
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "Asistencia"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.bbi_Lstr.SuperTip = SuperToolTip1
        '
        'bbi_RptMltsr
        '
        Me.bbi_RptMltsr.Caption = "Rpt. Multiusuario"
        Me.bbi_RptMltsr.CategoryGuid = New System.Guid("8c8e4c37-629d-44f1-9669-b8f6e8a947d3")
        Me.bbi_RptMltsr.Id = 3
        Me.bbi_RptMltsr.LargeImageIndex = 1
        Me.bbi_RptMltsr.Name = "bbi_RptMltsr"
        ToolTipTitleItem3.Text = "Rpt. Multiusuario"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Envío de correos de los Documentos (CFD y/o CFDI´s Emitidos), al (los) Email(s)" &
    " definido(s) en el (los) Receptor(es) seleccionado(s), con Adxtos."
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = "Asistencia"
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.Items.Add(ToolTipTitleItem4)
        Me.bbi_RptMltsr.SuperTip = SuperToolTip2
        '
        'bbi_Albm
        '
        Me.bbi_Albm.Caption = "Album"
        Me.bbi_Albm.Id = 14
        Me.bbi_Albm.LargeImageIndex = 5
        Me.bbi_Albm.Name = "bbi_Albm"
        ToolTipTitleItem5.Text = "Album"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = ""
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = "Asistencia"
        SuperToolTip3.Items.Add(ToolTipTitleItem5)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipTitleItem6)
        Me.bbi_Albm.SuperTip = SuperToolTip3
        '
        'bbi_Excel
        '
        Me.bbi_Excel.Caption = "Excel"
        Me.bbi_Excel.Id = 16
        Me.bbi_Excel.LargeImageIndex = 6
        Me.bbi_Excel.Name = "bbi_Excel"
        ToolTipTitleItem7.Text = ""
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = ""
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "Asistencia"
        SuperToolTip4.Items.Add(ToolTipTitleItem7)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.Items.Add(ToolTipTitleItem8)
        Me.bbi_Excel.SuperTip = SuperToolTip4
        '
        'bbi_CnfSM
        '
        Me.bbi_CnfSM.Caption = "Conf. S.M."
        Me.bbi_CnfSM.Enabled = False
        Me.bbi_CnfSM.Id = 13
        Me.bbi_CnfSM.LargeImageIndex = 4
        Me.bbi_CnfSM.Name = "bbi_CnfSM"
        ToolTipTitleItem9.Text = "Conf. S.M."
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = ""
        ToolTipTitleItem10.LeftIndent = 6
        ToolTipTitleItem10.Text = "Asistencia"
        SuperToolTip5.Items.Add(ToolTipTitleItem9)
        SuperToolTip5.Items.Add(ToolTipItem5)
        SuperToolTip5.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip5.Items.Add(ToolTipTitleItem10)
        Me.bbi_CnfSM.SuperTip = SuperToolTip5
        Me.bbi_CnfSM.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'bbi_SndMlWzrd
        '
        Me.bbi_SndMlWzrd.Caption = ""
        Me.bbi_SndMlWzrd.Id = 23
        Me.bbi_SndMlWzrd.LargeImageIndex = 12
        Me.bbi_SndMlWzrd.Name = "bbi_SndMlWzrd"
        Me.bbi_SndMlWzrd.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'bbi_Mngmnt
        '
        Me.bbi_Mngmnt.Caption = ""
        Me.bbi_Mngmnt.Id = 27
        Me.bbi_Mngmnt.LargeImageIndex = 1
        Me.bbi_Mngmnt.Name = "bbi_Mngmnt"
        '
        'bbi_MntrCl
        '
        Me.bbi_MntrCl.Caption = "Monit. Cola de Msj´s."
        Me.bbi_MntrCl.Id = 6
        Me.bbi_MntrCl.LargeImageIndex = 2
        Me.bbi_MntrCl.Name = "bbi_MntrCl"
        ToolTipTitleItem11.Text = "Ver el Estado de la Ejecución de la Cola de Mensajes"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Ver el Estado de la Ejecución de la Cola de Mensajes."
        ToolTipTitleItem12.LeftIndent = 6
        ToolTipTitleItem12.Text = "Asistencia"
        SuperToolTip6.Items.Add(ToolTipTitleItem11)
        SuperToolTip6.Items.Add(ToolTipItem6)
        SuperToolTip6.Items.Add(ToolTipTitleItem12)
        Me.bbi_MntrCl.SuperTip = SuperToolTip6
        '
        'bbi_Ntlct1
        '
        Me.bbi_Ntlct1.Caption = ""
        Me.bbi_Ntlct1.Id = 17
        Me.bbi_Ntlct1.LargeImageIndex = 7
        Me.bbi_Ntlct1.LargeImageIndexDisabled = 7
        Me.bbi_Ntlct1.Name = "bbi_Ntlct1"
        ToolTipTitleItem13.Text = ""
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = ""
        ToolTipTitleItem14.LeftIndent = 6
        ToolTipTitleItem14.Text = "Asistencia"
        SuperToolTip7.Items.Add(ToolTipTitleItem13)
        SuperToolTip7.Items.Add(ToolTipItem7)
        SuperToolTip7.Items.Add(ToolTipTitleItem14)
        Me.bbi_Ntlct1.SuperTip = SuperToolTip7
        '
        'bbi_Ntlct2
        '
        Me.bbi_Ntlct2.Caption = ""
        Me.bbi_Ntlct2.Id = 28
        Me.bbi_Ntlct2.LargeImageIndex = 7
        Me.bbi_Ntlct2.LargeImageIndexDisabled = 7
        Me.bbi_Ntlct2.Name = "bbi_Ntlct2"
        '
        'bbi_CnfgMlSrvr
        '
        Me.bbi_CnfgMlSrvr.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbi_CnfgMlSrvr.Caption = ""
        Me.bbi_CnfgMlSrvr.Id = 21
        Me.bbi_CnfgMlSrvr.LargeImageIndex = 9
        Me.bbi_CnfgMlSrvr.Name = "bbi_CnfgMlSrvr"
        '
        'Bar2
        '
        Me.Bar2.BarName = "Barra de estado"
        Me.Bar2.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bsi_lbDcmnt), New DevExpress.XtraBars.LinkPersistInfo(Me.bsi_Usr)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Barra de estado"
        '
        'bsi_lbDcmnt
        '
        Me.bsi_lbDcmnt.Caption = "Empresa Emisora"
        Me.bsi_lbDcmnt.Id = 11
        Me.bsi_lbDcmnt.Name = "bsi_lbDcmnt"
        Me.bsi_lbDcmnt.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'bsi_Usr
        '
        Me.bsi_Usr.Caption = "Debug"
        Me.bsi_Usr.Id = 12
        Me.bsi_Usr.Name = "bsi_Usr"
        Me.bsi_Usr.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'Bar3
        '
        Me.Bar3.BarName = "Custom 3"
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 1
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbi_Tmprls)})
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.Text = "Custom 3"
        '
        'bbi_Tmprls
        '
        Me.bbi_Tmprls.Caption = "Custom 3"
        Me.bbi_Tmprls.Id = 15
        Me.bbi_Tmprls.ImageIndex = 3
        Me.bbi_Tmprls.Name = "bbi_Tmprls"
        ToolTipTitleItem15.Text = "Custom 3"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = ""
        SuperToolTip8.Items.Add(ToolTipTitleItem15)
        SuperToolTip8.Items.Add(ToolTipItem8)
        Me.bbi_Tmprls.SuperTip = SuperToolTip8
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(933, 104)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 439)
        Me.barDockControlBottom.Size = New System.Drawing.Size(933, 25)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 104)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 335)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(933, 104)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 335)
        '
        'IconsSmall
        '
        Me.IconsSmall.ImageStream = CType(resources.GetObject("IconsSmall.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.IconsSmall.Images.SetKeyName(0, "mm_Content.ico")
        Me.IconsSmall.Images.SetKeyName(1, "controlsCFDIs.ico")
        Me.IconsSmall.Images.SetKeyName(2, "Configuration_Printer.ico")
        Me.IconsSmall.Images.SetKeyName(3, "Temporales.ico")
        '
        'bbi_Actlzr
        '
        Me.bbi_Actlzr.Caption = "Actualizar"
        Me.bbi_Actlzr.Enabled = False
        Me.bbi_Actlzr.Id = 7
        Me.bbi_Actlzr.LargeImageIndex = 3
        Me.bbi_Actlzr.Name = "bbi_Actlzr"
        ToolTipTitleItem16.Text = "Actualizar"
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "Actualizar la lista Desplegada en el área activa."
        ToolTipTitleItem17.LeftIndent = 6
        ToolTipTitleItem17.Text = "Asistencia"
        SuperToolTip9.Items.Add(ToolTipTitleItem16)
        SuperToolTip9.Items.Add(ToolTipItem9)
        SuperToolTip9.Items.Add(ToolTipTitleItem17)
        Me.bbi_Actlzr.SuperTip = SuperToolTip9
        Me.bbi_Actlzr.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'bsi_Accss
        '
        Me.bsi_Accss.Caption = ""
        Me.bsi_Accss.Id = 9
        Me.bsi_Accss.Name = "bsi_Accss"
        Me.bsi_Accss.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'bbi_PrfrnsSlt
        '
        Me.bbi_PrfrnsSlt.Caption = "Prefrns.Sl&t."
        Me.bbi_PrfrnsSlt.Enabled = False
        Me.bbi_PrfrnsSlt.Id = 19
        Me.bbi_PrfrnsSlt.LargeImageIndex = 3
        Me.bbi_PrfrnsSlt.Name = "bbi_PrfrnsSlt"
        ToolTipTitleItem18.Text = ""
        ToolTipItem10.LeftIndent = 6
        ToolTipItem10.Text = ""
        ToolTipTitleItem19.LeftIndent = 6
        ToolTipTitleItem19.Text = "Asistencia"
        SuperToolTip10.Items.Add(ToolTipTitleItem18)
        SuperToolTip10.Items.Add(ToolTipItem10)
        SuperToolTip10.Items.Add(ToolTipTitleItem19)
        Me.bbi_PrfrnsSlt.SuperTip = SuperToolTip10
        Me.bbi_PrfrnsSlt.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'bbi_Ntlct3
        '
        Me.bbi_Ntlct3.Caption = ""
        Me.bbi_Ntlct3.Id = 20
        Me.bbi_Ntlct3.LargeImageIndex = 8
        Me.bbi_Ntlct3.Name = "bbi_Ntlct3"
        ToolTipTitleItem20.Text = ""
        ToolTipItem11.LeftIndent = 6
        ToolTipItem11.Text = ""
        ToolTipTitleItem21.LeftIndent = 6
        ToolTipTitleItem21.Text = "Asistencia"
        SuperToolTip11.Items.Add(ToolTipTitleItem20)
        SuperToolTip11.Items.Add(ToolTipItem11)
        SuperToolTip11.Items.Add(ToolTipTitleItem21)
        Me.bbi_Ntlct3.SuperTip = SuperToolTip11
        Me.bbi_Ntlct3.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'bbi_Ntlct4
        '
        Me.bbi_Ntlct4.Caption = ""
        Me.bbi_Ntlct4.Id = 22
        Me.bbi_Ntlct4.LargeImageIndex = 11
        Me.bbi_Ntlct4.Name = "bbi_Ntlct4"
        Me.bbi_Ntlct4.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'bbi_Ntlct5
        '
        Me.bbi_Ntlct5.Caption = ""
        Me.bbi_Ntlct5.Id = 24
        Me.bbi_Ntlct5.LargeImageIndex = 10
        Me.bbi_Ntlct5.Name = "bbi_Ntlct5"
        Me.bbi_Ntlct5.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'ReposProgressBar_Prcntg
        '
        Me.ReposProgressBar_Prcntg.Name = "ReposProgressBar_Prcntg"
        Me.ReposProgressBar_Prcntg.Step = 1
        '
        'ReposProgressBar
        '
        Me.ReposProgressBar.Name = "ReposProgressBar"
        '
        'ReposCheckEdit
        '
        Me.ReposCheckEdit.AutoHeight = False
        Me.ReposCheckEdit.Name = "ReposCheckEdit"
        '
        'NavBarControl1
        '
        Me.NavBarControl1.ActiveGroup = Me.NavBarGroup_Prmtrs
        Me.NavBarControl1.ContentButtonHint = Nothing
        Me.NavBarControl1.Controls.Add(Me.NavBarGroupControlContainer_Prmtrs)
        Me.NavBarControl1.Controls.Add(Me.NavBrGrpCntnr_Updts)
        Me.NavBarControl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.NavBarControl1.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.NavBarGroup_Prmtrs, Me.NvBrGrp_Updts})
        Me.NavBarControl1.Items.AddRange(New DevExpress.XtraNavBar.NavBarItem() {Me.NavBarItem1})
        Me.NavBarControl1.Location = New System.Drawing.Point(2, 2)
        Me.NavBarControl1.Name = "NavBarControl"
        Me.NavBarControl1.OptionsNavPane.ExpandedWidth = 203
        Me.NavBarControl1.Size = New System.Drawing.Size(203, 298)
        Me.NavBarControl1.TabIndex = 0
        Me.NavBarControl1.Text = "NavBarControl"
        Me.NavBarControl1.Visible = False
        '
        'NavBarGroup_Prmtrs
        '
        Me.NavBarGroup_Prmtrs.Caption = "Parámetros del Reporte"
        Me.NavBarGroup_Prmtrs.ControlContainer = Me.NavBarGroupControlContainer_Prmtrs
        Me.NavBarGroup_Prmtrs.Expanded = True
        Me.NavBarGroup_Prmtrs.GroupClientHeight = 99
        Me.NavBarGroup_Prmtrs.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.NavBarGroup_Prmtrs.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem1)})
        Me.NavBarGroup_Prmtrs.Name = "NavBarGroup_Prmtrs"
        '
        'NavBarGroupControlContainer_Prmtrs
        '
        Me.NavBarGroupControlContainer_Prmtrs.Controls.Add(Me.btnDscrgrSlccn)
        Me.NavBarGroupControlContainer_Prmtrs.Controls.Add(Me.cbe_Ttls)
        Me.NavBarGroupControlContainer_Prmtrs.Controls.Add(Me.lblRcptRcpt)
        Me.NavBarGroupControlContainer_Prmtrs.Controls.Add(Me.cbe_EmsrRcp)
        Me.NavBarGroupControlContainer_Prmtrs.Controls.Add(Me.lblTpCrrn)
        Me.NavBarGroupControlContainer_Prmtrs.Name = "NavBarGroupControlContainer_Prmtrs"
        Me.NavBarGroupControlContainer_Prmtrs.Size = New System.Drawing.Size(195, 92)
        Me.NavBarGroupControlContainer_Prmtrs.TabIndex = 0
        '
        'btnDscrgrSlccn
        '
        Me.btnDscrgrSlccn.ImageIndex = 2
        Me.btnDscrgrSlccn.ImageList = Me.IconsSmall
        Me.btnDscrgrSlccn.Location = New System.Drawing.Point(70, 64)
        Me.btnDscrgrSlccn.Name = "btnDscrgrSlccn"
        Me.btnDscrgrSlccn.Size = New System.Drawing.Size(118, 23)
        Me.btnDscrgrSlccn.TabIndex = 5
        Me.btnDscrgrSlccn.Text = "Descargar Selección"
        '
        'cbe_Ttls
        '
        Me.cbe_Ttls.EditValue = String.Empty
        Me.cbe_Ttls.Location = New System.Drawing.Point(70, 38)
        Me.cbe_Ttls.MenuManager = Me.BarManager1
        Me.cbe_Ttls.Name = "cbe_Ttls"
        Me.cbe_Ttls.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbe_Ttls.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Borradores"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Emitidos"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Cancelados")})
        Me.cbe_Ttls.Size = New System.Drawing.Size(118, 20)
        Me.cbe_Ttls.TabIndex = 4
        '
        'lblRcptRcpt
        '
        Me.lblRcptRcpt.Location = New System.Drawing.Point(8, 41)
        Me.lblRcptRcpt.Name = "lblRcptRcpt"
        Me.lblRcptRcpt.Size = New System.Drawing.Size(31, 13)
        Me.lblRcptRcpt.TabIndex = 3
        Me.lblRcptRcpt.Text = "Estado"
        '
        'cbe_EmsrRcp
        '
        Me.cbe_EmsrRcp.Location = New System.Drawing.Point(70, 13)
        Me.cbe_EmsrRcp.MenuManager = Me.BarManager1
        Me.cbe_EmsrRcp.Name = "cbe_EmsrRcp"
        Me.cbe_EmsrRcp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbe_EmsrRcp.Size = New System.Drawing.Size(119, 20)
        Me.cbe_EmsrRcp.TabIndex = 2
        '
        'lblTpCrrn
        '
        Me.lblTpCrrn.Location = New System.Drawing.Point(8, 16)
        Me.lblTpCrrn.Name = "lblTpCrrn"
        Me.lblTpCrrn.Size = New System.Drawing.Size(56, 13)
        Me.lblTpCrrn.TabIndex = 0
        Me.lblTpCrrn.Text = "Tipo moneda"
        '
        'NavBarItem1
        '
        Me.NavBarItem1.Caption = "NavBarItem1"
        Me.NavBarItem1.Name = "NavBarItem1"
        '
        'NavBrGrpCntnr_Updts
        '
        Me.NavBrGrpCntnr_Updts.Controls.Add(Me.lbHstryTbl)
        Me.NavBrGrpCntnr_Updts.Controls.Add(Me.lbHstry)
        Me.NavBrGrpCntnr_Updts.Name = "NavBrGrpCntnr_Updts"
        Me.NavBrGrpCntnr_Updts.Size = New System.Drawing.Size(195, 41)
        Me.NavBrGrpCntnr_Updts.TabIndex = 1
        '
        'lbHstryTbl
        '
        Me.lbHstryTbl.Appearance.BackColor = System.Drawing.Color.White
        Me.lbHstryTbl.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lbHstryTbl.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lbHstryTbl.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        Me.lbHstryTbl.Location = New System.Drawing.Point(104, 11)
        Me.lbHstryTbl.Name = "lbHstryTbl"
        Me.lbHstryTbl.Size = New System.Drawing.Size(84, 21)
        Me.lbHstryTbl.TabIndex = 1
        Me.lbHstryTbl.ToolTip = "Registro(s) Actualizado(s)"
        Me.lbHstryTbl.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        '
        'lbHstry
        '
        Me.lbHstry.Location = New System.Drawing.Point(8, 15)
        Me.lbHstry.Name = "lbHstry"
        Me.lbHstry.Size = New System.Drawing.Size(90, 13)
        Me.lbHstry.TabIndex = 0
        Me.lbHstry.Text = "Actualizado (Fecha):"
        '
        'NvBrGrp_Updts
        '
        Me.NvBrGrp_Updts.Caption = "Actualización Admtva."
        Me.NvBrGrp_Updts.ControlContainer = Me.NavBrGrpCntnr_Updts
        Me.NvBrGrp_Updts.Expanded = True
        Me.NvBrGrp_Updts.GroupClientHeight = 48
        Me.NvBrGrp_Updts.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.NvBrGrp_Updts.Name = "NvBrGrp_Updts"
        Me.NvBrGrp_Updts.NavigationPaneVisible = False
        '
        'Prgrss
        '
        Me.Prgrss.Location = New System.Drawing.Point(316, 104)
        Me.Prgrss.MaxValue = 100
        Me.Prgrss.MinValue = 0
        Me.Prgrss.Name = "Prgrss"
        Me.Prgrss.ShowPorcentage = False
        Me.Prgrss.Size = New System.Drawing.Size(150, 150)
        Me.Prgrss.Step = 0
        Me.Prgrss.TabIndex = 2
        Me.Prgrss.Value = 0
        Me.Prgrss.Visible = False
        '
        'xFEC500213
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(933, 464)
        Me.Controls.Add(Me.DetailPanel)
        Me.Controls.Add(Me.pnlTitle)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("Me.Icon"), System.Drawing.Icon)
        Me.Name = "frmRprt_Fctrk_RcpttCFDIs_ListadoRecsTravels"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Listado de Recepciones de la(s) Empresa(s) Emisora(s)"
        CType(Me.Icons, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DetailPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DetailPanel.ResumeLayout(False)
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IconsSmall, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReposProgressBar_Prcntg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReposProgressBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReposCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NavBarControl1.ResumeLayout(False)
        Me.NavBarGroupControlContainer_Prmtrs.ResumeLayout(False)
        Me.NavBarGroupControlContainer_Prmtrs.PerformLayout()
        CType(Me.cbe_Ttls.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbe_EmsrRcp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NavBrGrpCntnr_Updts.ResumeLayout(False)
        Me.NavBrGrpCntnr_Updts.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
