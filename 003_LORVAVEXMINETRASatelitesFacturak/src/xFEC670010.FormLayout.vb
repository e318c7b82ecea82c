Imports System.ComponentModel

Partial Public Class xFEC670010
	Inherits LORVAVEX.MINETRA.WinForms.MinetraGeneralXtraForm

#Region "Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New Container
        Dim resources As ComponentResourceManager = New ComponentResourceManager(GetType(xFEC670010))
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
        Dim SuperToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem19 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem10 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem10 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem20 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip11 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem21 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem11 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem11 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem22 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip12 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem23 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem12 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem12 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem24 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip13 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem25 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem13 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem13 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem26 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip14 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem27 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem14 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem28 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.ImageCollection2 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.ButtonVisualizar = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.ButtonImprimir = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.ButtonCerrar = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl()
        Me.XtraBarInfo = New DevExpress.XtraBars.BarStaticItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemSpinEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.BarEditItem2 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemComboBox1 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.ButtonApp = New DevExpress.XtraBars.BarButtonItem()
        Me.ButtonAjusteInventario = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.txtFechaAprobacion = New DevExpress.XtraEditors.TextEdit()
        Me.txtFolio = New DevExpress.XtraEditors.TextEdit()
        Me.spGrado = New DevExpress.XtraEditors.SpinEdit()
        Me.ckbEstablecerGrado = New DevExpress.XtraEditors.CheckEdit()
        Me.cboTipoComprobanteCFF = New DevExpress.XtraEditors.ButtonEdit()
        Me.cboSerie = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cbBuscarSerie = New DevExpress.XtraEditors.SimpleButton()
        Me.ckbDecimales = New DevExpress.XtraEditors.CheckEdit()
        Me.ckbGenerarDataMessageXSDHack = New DevExpress.XtraEditors.CheckEdit()
        Me.spDecimales = New DevExpress.XtraEditors.SpinEdit()
        Me.txtNumeroParcialidad = New DevExpress.XtraEditors.ButtonEdit()
        Me.txtPassword = New DevExpress.XtraEditors.TextEdit()
        Me.txtSerie = New DevExpress.XtraEditors.TextEdit()
        Me.cboTipoBusquedaCliente = New DevExpress.XtraEditors.CheckEdit()
        Me.cboBarraBusquedaProducto = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cboAprobacion = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cboTipoComprobante = New DevExpress.XtraEditors.CheckEdit()
        Me.txtFechaHora = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup4 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup6 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.txtFechaAprobacion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFolio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spGrado.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckbEstablecerGrado.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTipoComprobanteCFF.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckbDecimales.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckbGenerarDataMessageXSDHack.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spDecimales.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNumeroParcialidad.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTipoBusquedaCliente.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBarraBusquedaProducto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAprobacion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTipoComprobante.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFechaHora.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusMinetraXtraStatusBar
        '
        Me.StatusMinetraXtraStatusBar.Location = New System.Drawing.Point(0, 570)
        Me.StatusMinetraXtraStatusBar.Size = New System.Drawing.Size(787, 27)
        Me.StatusMinetraXtraStatusBar.Version = "4.0.1.12"
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "Office_Close.ico")
        '
        'ImageCollection2
        '
        Me.ImageCollection2.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageCollection2.ImageStream = CType(resources.GetObject("ImageCollection2.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection2.Images.SetKeyName(0, "Table.png")
        Me.ImageCollection2.Images.SetKeyName(1, "Office_Sheet_ColumnCF_32x32.png")
        Me.ImageCollection2.Images.SetKeyName(2, "Office_Sheet_ColumnCF.png")
        Me.ImageCollection2.Images.SetKeyName(3, "Office_Refresh.png")
        Me.ImageCollection2.Images.SetKeyName(4, "Office_Mail_Send.png")
        Me.ImageCollection2.Images.SetKeyName(5, "Office_Mail_Reply_All_32x32.png")
        Me.ImageCollection2.Images.SetKeyName(6, "Office_Check_32x32.png")
        Me.ImageCollection2.Images.SetKeyName(7, "Office_Sheet_ShowTotalsCF_32x32.png")
        Me.ImageCollection2.Images.SetKeyName(8, "Office_Paste_32x32.png")
        Me.ImageCollection2.Images.SetKeyName(9, "Office_New_32x32.png")
        Me.ImageCollection2.Images.SetKeyName(10, "Office_Delete_32x32.png")
        Me.ImageCollection2.Images.SetKeyName(11, "Office_Save_32x32.png")
        Me.ImageCollection2.Images.SetKeyName(12, "Office_Cash_32x32.png")
        Me.ImageCollection2.Images.SetKeyName(13, "Office_Calculator_32x32.png")
        Me.ImageCollection2.Images.SetKeyName(14, "Office_Remove_32x32.png")
        Me.ImageCollection2.Images.SetKeyName(15, "Office_Copy_32x32.png")
        Me.ImageCollection2.Images.SetKeyName(16, "Customers_32x32.png")
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1, Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.BarDockControl1)
        Me.BarManager1.DockControls.Add(Me.BarDockControl2)
        Me.BarManager1.DockControls.Add(Me.BarDockControl3)
        Me.BarManager1.DockControls.Add(Me.BarDockControl4)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.ImageCollection1
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.XtraBarInfo, Me.BarButtonItem1, Me.BarStaticItem1, Me.ButtonCerrar, Me.BarEditItem1, Me.BarEditItem2, Me.ButtonApp, Me.ButtonVisualizar, Me.ButtonAjusteInventario, Me.ButtonImprimir})
        Me.BarManager1.LargeImages = Me.ImageCollection2
        Me.BarManager1.MainMenu = Me.Bar1
        Me.BarManager1.MaxItemId = 29
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemSpinEdit1, Me.RepositoryItemComboBox1, Me.RepositoryItemTextEdit1})
        '
        'Bar1
        '
        Me.Bar1.BarName = "Main menu"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem1)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.MultiLine = True
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Main menu"
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarStaticItem1.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.BarStaticItem1.Caption = "Facturador Elctronico Version"
        Me.BarStaticItem1.Id = 2
        Me.BarStaticItem1.ItemAppearance.Normal.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BarStaticItem1.ItemAppearance.Normal.Options.UseFont = True
        Me.BarStaticItem1.Name = "BarStaticItem1"
        Me.BarStaticItem1.TextAlignment = System.Drawing.StringAlignment.Center
        Me.BarStaticItem1.Width = 32
        '
        'Bar2
        '
        Me.Bar2.BarName = "Toolbar"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 1
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ButtonVisualizar), New DevExpress.XtraBars.LinkPersistInfo(Me.ButtonImprimir), New DevExpress.XtraBars.LinkPersistInfo(Me.ButtonCerrar)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Toolbar"
        '
        'ButtonVisualizar
        '
        Me.ButtonVisualizar.Caption = "Previsualizar"
        Me.ButtonVisualizar.Id = 26
        Me.ButtonVisualizar.LargeImageIndex = 1
        Me.ButtonVisualizar.Name = "ButtonVisualizar"
        ToolTipTitleItem1.Text = "Previsualizar"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Visualizar Previamente el Documento"
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "minetra - Facturador Electrnico "
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.ButtonVisualizar.SuperTip = SuperToolTip1
        '
        'ButtonImprimir
        '
        Me.ButtonImprimir.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.ButtonImprimir.Caption = "Imprimir"
        Me.ButtonImprimir.Id = 28
        Me.ButtonImprimir.LargeImageIndex = 16
        Me.ButtonImprimir.Name = "ButtonImprimir"
        Me.ButtonImprimir.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'ButtonCerrar
        '
        Me.ButtonCerrar.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.ButtonCerrar.Caption = "Cerrar"
        Me.ButtonCerrar.Id = 16
        Me.ButtonCerrar.LargeImageIndex = 3
        Me.ButtonCerrar.Name = "ButtonCerrar"
        ToolTipTitleItem3.Text = "Cerrar"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Posterga la Ejecucin del proceso en Minetra"
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = "minetra - Facturador Electrnico "
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip2.Items.Add(ToolTipTitleItem4)
        Me.ButtonCerrar.SuperTip = SuperToolTip2
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl1.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl1.Size = New System.Drawing.Size(787, 91)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 597)
        Me.BarDockControl2.Size = New System.Drawing.Size(787, 0)
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl3.Location = New System.Drawing.Point(0, 91)
        Me.BarDockControl3.Size = New System.Drawing.Size(0, 506)
        '
        'BarDockControl4
        '
        Me.BarDockControl4.CausesValidation = False
        Me.BarDockControl4.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl4.Location = New System.Drawing.Point(787, 91)
        Me.BarDockControl4.Size = New System.Drawing.Size(0, 506)
        '
        'XtraBarInfo
        '
        Me.XtraBarInfo.Caption = "Informacion"
        Me.XtraBarInfo.Id = 0
        Me.XtraBarInfo.ItemAppearance.Normal.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XtraBarInfo.ItemAppearance.Normal.Options.UseFont = True
        Me.XtraBarInfo.LargeImageIndex = 0
        Me.XtraBarInfo.Name = "XtraBarInfo"
        Me.XtraBarInfo.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.XtraBarInfo.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "BarButtonItem1"
        Me.BarButtonItem1.Id = 1
        Me.BarButtonItem1.LargeImageIndex = 0
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'BarEditItem1
        '
        Me.BarEditItem1.Caption = "#Serie"
        Me.BarEditItem1.Edit = Me.RepositoryItemSpinEdit1
        Me.BarEditItem1.Id = 21
        Me.BarEditItem1.Name = "BarEditItem1"
        Me.BarEditItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.BarEditItem1.Width = 75
        '
        'RepositoryItemSpinEdit1
        '
        Me.RepositoryItemSpinEdit1.AutoHeight = False
        Me.RepositoryItemSpinEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemSpinEdit1.Name = "RepositoryItemSpinEdit1"
        '
        'BarEditItem2
        '
        Me.BarEditItem2.Caption = "Forma de Pago"
        Me.BarEditItem2.Edit = Me.RepositoryItemComboBox1
        Me.BarEditItem2.Id = 22
        Me.BarEditItem2.Name = "BarEditItem2"
        Me.BarEditItem2.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.BarEditItem2.Width = 100
        '
        'RepositoryItemComboBox1
        '
        Me.RepositoryItemComboBox1.AutoHeight = False
        Me.RepositoryItemComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemComboBox1.Items.AddRange(New Object() {"1. Contado", "2. Credito", "3. Forma de Pago 3", "4. Forma de Pago 4", "5. Forma de Pago 5", "6. Forma de Pago 6", "7. Forma de Pago 7", "8. Forma de Pago 8", "9. Forma de Pago 9", "10. Forma de Pago 10", "11. Forma de Pago 11", "99. Por Definir"})
        Me.RepositoryItemComboBox1.Name = "RepositoryItemComboBox1"
        '
        'ButtonApp
        '
        Me.ButtonApp.Caption = "Procesos de Aplicaciones"
        Me.ButtonApp.Id = 23
        Me.ButtonApp.ImageIndex = 0
        Me.ButtonApp.Name = "ButtonApp"
        '
        'ButtonAjusteInventario
        '
        Me.ButtonAjusteInventario.Caption = "Imprimir"
        Me.ButtonAjusteInventario.Id = 27
        Me.ButtonAjusteInventario.Name = "ButtonAjusteInventario"
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.MaxLength = 50
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'XtraTabControl1
        '
        Me.XtraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraTabControl1.Location = New System.Drawing.Point(0, 91)
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.XtraTabPage1
        Me.XtraTabControl1.Size = New System.Drawing.Size(787, 479)
        Me.XtraTabControl1.TabIndex = 6
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1})
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.LayoutControl1)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(781, 451)
        Me.XtraTabPage1.Text = "CFDI - Comprobante"
        Me.XtraTabPage1.Tooltip = "Pestaa donde escoge datos para el Documento Electrnico"
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.txtFechaAprobacion)
        Me.LayoutControl1.Controls.Add(Me.txtFolio)
        Me.LayoutControl1.Controls.Add(Me.spGrado)
        Me.LayoutControl1.Controls.Add(Me.ckbEstablecerGrado)
        Me.LayoutControl1.Controls.Add(Me.cboTipoComprobanteCFF)
        Me.LayoutControl1.Controls.Add(Me.cboSerie)
        Me.LayoutControl1.Controls.Add(Me.cbBuscarSerie)
        Me.LayoutControl1.Controls.Add(Me.ckbDecimales)
        Me.LayoutControl1.Controls.Add(Me.ckbGenerarDataMessageXSDHack)
        Me.LayoutControl1.Controls.Add(Me.spDecimales)
        Me.LayoutControl1.Controls.Add(Me.txtNumeroParcialidad)
        Me.LayoutControl1.Controls.Add(Me.txtPassword)
        Me.LayoutControl1.Controls.Add(Me.txtSerie)
        Me.LayoutControl1.Controls.Add(Me.cboTipoBusquedaCliente)
        Me.LayoutControl1.Controls.Add(Me.cboBarraBusquedaProducto)
        Me.LayoutControl1.Controls.Add(Me.cboAprobacion)
        Me.LayoutControl1.Controls.Add(Me.cboTipoComprobante)
        Me.LayoutControl1.Controls.Add(Me.txtFechaHora)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(781, 451)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'txtFechaAprobacion
        '
        Me.txtFechaAprobacion.Location = New System.Drawing.Point(257, 255)
        Me.txtFechaAprobacion.MenuManager = Me.BarManager1
        Me.txtFechaAprobacion.Name = "txtFechaAprobacion"
        Me.txtFechaAprobacion.Size = New System.Drawing.Size(500, 20)
        Me.txtFechaAprobacion.StyleController = Me.LayoutControl1
        Me.txtFechaAprobacion.TabIndex = 31
        '
        'txtFolio
        '
        Me.txtFolio.Location = New System.Drawing.Point(257, 140)
        Me.txtFolio.MenuManager = Me.BarManager1
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Size = New System.Drawing.Size(500, 20)
        Me.txtFolio.StyleController = Me.LayoutControl1
        Me.txtFolio.TabIndex = 30
        '
        'spGrado
        '
        Me.spGrado.EditValue = New Decimal(New Integer() {2, 0, 0, 0})
        Me.spGrado.Location = New System.Drawing.Point(635, 116)
        Me.spGrado.MenuManager = Me.BarManager1
        Me.spGrado.Name = "spGrado"
        Me.spGrado.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spGrado.Properties.Mask.EditMask = "\d"
        Me.spGrado.Properties.MaxLength = 1
        Me.spGrado.Properties.MaxValue = New Decimal(New Integer() {6, 0, 0, 0})
        Me.spGrado.Properties.MinValue = New Decimal(New Integer() {2, 0, 0, 0})
        Me.spGrado.Properties.ValidateOnEnterKey = True
        Me.spGrado.Size = New System.Drawing.Size(122, 20)
        Me.spGrado.StyleController = Me.LayoutControl1
        Me.spGrado.TabIndex = 29
        '
        'ckbEstablecerGrado
        '
        Me.ckbEstablecerGrado.Location = New System.Drawing.Point(445, 93)
        Me.ckbEstablecerGrado.MenuManager = Me.BarManager1
        Me.ckbEstablecerGrado.Name = "ckbEstablecerGrado"
        Me.ckbEstablecerGrado.Properties.Caption = "Establecer Grado de Decimales diferente"
        Me.ckbEstablecerGrado.Size = New System.Drawing.Size(312, 19)
        Me.ckbEstablecerGrado.StyleController = Me.LayoutControl1
        Me.ckbEstablecerGrado.TabIndex = 28
        '
        'cboTipoComprobanteCFF
        '
        Me.cboTipoComprobanteCFF.Location = New System.Drawing.Point(257, 322)
        Me.cboTipoComprobanteCFF.MenuManager = Me.BarManager1
        Me.cboTipoComprobanteCFF.Name = "cboTipoComprobanteCFF"
        Me.cboTipoComprobanteCFF.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.cboTipoComprobanteCFF.Size = New System.Drawing.Size(500, 20)
        Me.cboTipoComprobanteCFF.StyleController = Me.LayoutControl1
        ToolTipTitleItem5.Text = "Aprobacion"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Establece el Tipo de Comprobante"
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = "minetra - Facturador Electrnico "
        SuperToolTip3.Items.Add(ToolTipTitleItem5)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem3)
        SuperToolTip3.Items.Add(ToolTipTitleItem6)
        Me.cboTipoComprobanteCFF.SuperTip = SuperToolTip3
        Me.cboTipoComprobanteCFF.TabIndex = 27
        '
        'cboSerie
        '
        Me.cboSerie.Location = New System.Drawing.Point(257, 67)
        Me.cboSerie.MenuManager = Me.BarManager1
        Me.cboSerie.Name = "cboSerie"
        Me.cboSerie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboSerie.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboSerie.Size = New System.Drawing.Size(400, 20)
        Me.cboSerie.StyleController = Me.LayoutControl1
        ToolTipTitleItem7.Text = "Serie"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Establece la Serie del Documento"
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "minetra - Facturador Electrnico "
        SuperToolTip4.Items.Add(ToolTipTitleItem7)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.Items.Add(ToolTipSeparatorItem4)
        SuperToolTip4.Items.Add(ToolTipTitleItem8)
        Me.cboSerie.SuperTip = SuperToolTip4
        Me.cboSerie.TabIndex = 26
        '
        'cbBuscarSerie
        '
        Me.cbBuscarSerie.Location = New System.Drawing.Point(661, 67)
        Me.cbBuscarSerie.Name = "cbBuscarSerie"
        Me.cbBuscarSerie.Size = New System.Drawing.Size(94, 22)
        Me.cbBuscarSerie.StyleController = Me.LayoutControl1
        Me.cbBuscarSerie.TabIndex = 27
        Me.cbBuscarSerie.Text = "Buscar ..."
        '
        'ckbDecimales
        '
        Me.ckbDecimales.Location = New System.Drawing.Point(397, 394)
        Me.ckbDecimales.MenuManager = Me.BarManager1
        Me.ckbDecimales.Name = "ckbDecimales"
        Me.ckbDecimales.Properties.Caption = "Establecer Decimales inmediatamente en Captura"
        Me.ckbDecimales.Size = New System.Drawing.Size(360, 19)
        Me.ckbDecimales.StyleController = Me.LayoutControl1
        ToolTipTitleItem9.Text = "Establecer Decimales inmediatamente en Captura"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Muestra el Importe Final con Decimales"
        ToolTipTitleItem10.LeftIndent = 6
        ToolTipTitleItem10.Text = "minetra - Facturador Electrnico "
        SuperToolTip5.Items.Add(ToolTipTitleItem9)
        SuperToolTip5.Items.Add(ToolTipItem5)
        SuperToolTip5.Items.Add(ToolTipSeparatorItem5)
        SuperToolTip5.Items.Add(ToolTipTitleItem10)
        Me.ckbDecimales.SuperTip = SuperToolTip5
        Me.ckbDecimales.TabIndex = 25
        '
        'ckbGenerarDataMessageXSDHack
        '
        Me.ckbGenerarDataMessageXSDHack.Location = New System.Drawing.Point(24, 394)
        Me.ckbGenerarDataMessageXSDHack.MenuManager = Me.BarManager1
        Me.ckbGenerarDataMessageXSDHack.Name = "ckbGenerarDataMessageXSDHack"
        Me.ckbGenerarDataMessageXSDHack.Properties.Caption = "Generar XML segun XSD"
        Me.ckbGenerarDataMessageXSDHack.Size = New System.Drawing.Size(369, 19)
        Me.ckbGenerarDataMessageXSDHack.StyleController = Me.LayoutControl1
        ToolTipTitleItem11.Text = "Generar XML segun XSD"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Bandera que nos ordena generar un XML de Acuerdo al Esquema XSD"
        ToolTipTitleItem12.LeftIndent = 6
        ToolTipTitleItem12.Text = "minetra - Facturador Electrnico "
        SuperToolTip6.Items.Add(ToolTipTitleItem11)
        SuperToolTip6.Items.Add(ToolTipItem6)
        SuperToolTip6.Items.Add(ToolTipSeparatorItem6)
        SuperToolTip6.Items.Add(ToolTipTitleItem12)
        Me.ckbGenerarDataMessageXSDHack.SuperTip = SuperToolTip6
        Me.ckbGenerarDataMessageXSDHack.TabIndex = 24
        '
        'spDecimales
        '
        Me.spDecimales.EditValue = New Decimal(New Integer() {30, 0, 0, 0})
        Me.spDecimales.Location = New System.Drawing.Point(257, 370)
        Me.spDecimales.MenuManager = Me.BarManager1
        Me.spDecimales.Name = "spDecimales"
        Me.spDecimales.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spDecimales.Properties.Increment = New Decimal(New Integer() {30, 0, 0, 0})
        Me.spDecimales.Properties.IsFloatValue = False
        Me.spDecimales.Properties.Mask.EditMask = "N00"
        Me.spDecimales.Size = New System.Drawing.Size(500, 20)
        Me.spDecimales.StyleController = Me.LayoutControl1
        ToolTipTitleItem13.Text = "Decimales"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = resources.GetString("ToolTipItem6.Text")
        ToolTipTitleItem14.LeftIndent = 6
        ToolTipTitleItem14.Text = "minetra - Facturador Electrnico "
        SuperToolTip7.Items.Add(ToolTipTitleItem13)
        SuperToolTip7.Items.Add(ToolTipItem7)
        SuperToolTip7.Items.Add(ToolTipSeparatorItem7)
        SuperToolTip7.Items.Add(ToolTipTitleItem14)
        Me.spDecimales.SuperTip = SuperToolTip7
        Me.spDecimales.TabIndex = 23
        '
        'txtNumeroParcialidad
        '
        Me.txtNumeroParcialidad.Location = New System.Drawing.Point(257, 346)
        Me.txtNumeroParcialidad.MenuManager = Me.BarManager1
        Me.txtNumeroParcialidad.Name = "txtNumeroParcialidad"
        Me.txtNumeroParcialidad.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtNumeroParcialidad.Size = New System.Drawing.Size(500, 20)
        Me.txtNumeroParcialidad.StyleController = Me.LayoutControl1
        ToolTipTitleItem15.Text = "Numero de parcialidad"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Establece el numero de Parcialidad que desea Facturar en este Documento"
        ToolTipTitleItem16.LeftIndent = 6
        ToolTipTitleItem16.Text = "minetra - Facturador Electrnico "
        SuperToolTip8.Items.Add(ToolTipTitleItem15)
        SuperToolTip8.Items.Add(ToolTipItem8)
        SuperToolTip8.Items.Add(ToolTipSeparatorItem8)
        SuperToolTip8.Items.Add(ToolTipTitleItem16)
        Me.txtNumeroParcialidad.SuperTip = SuperToolTip8
        Me.txtNumeroParcialidad.TabIndex = 22
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(558, 231)
        Me.txtPassword.MenuManager = Me.BarManager1
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Properties.PasswordChar = "*"c
        Me.txtPassword.Size = New System.Drawing.Size(199, 20)
        Me.txtPassword.StyleController = Me.LayoutControl1
        ToolTipTitleItem17.Text = "Contrasena"
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "Establece la Contrasena"
        ToolTipTitleItem18.LeftIndent = 6
        ToolTipTitleItem18.Text = "minetra - Facturador Electrnico "
        SuperToolTip9.Items.Add(ToolTipTitleItem17)
        SuperToolTip9.Items.Add(ToolTipItem9)
        SuperToolTip9.Items.Add(ToolTipSeparatorItem9)
        SuperToolTip9.Items.Add(ToolTipTitleItem18)
        Me.txtPassword.SuperTip = SuperToolTip9
        Me.txtPassword.TabIndex = 21
        '
        'txtSerie
        '
        Me.txtSerie.Location = New System.Drawing.Point(257, 231)
        Me.txtSerie.MenuManager = Me.BarManager1
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(64, 20)
        Me.txtSerie.StyleController = Me.LayoutControl1
        ToolTipTitleItem19.Text = "Serie"
        ToolTipItem10.LeftIndent = 6
        ToolTipItem10.Text = "Establece la SErie del Documento Electrnico"
        ToolTipTitleItem20.LeftIndent = 6
        ToolTipTitleItem20.Text = "minetra - Facturador Electrnico "
        SuperToolTip10.Items.Add(ToolTipTitleItem19)
        SuperToolTip10.Items.Add(ToolTipItem10)
        SuperToolTip10.Items.Add(ToolTipSeparatorItem10)
        SuperToolTip10.Items.Add(ToolTipTitleItem20)
        Me.txtSerie.SuperTip = SuperToolTip10
        Me.txtSerie.TabIndex = 20
        '
        'cboTipoBusquedaCliente
        '
        Me.cboTipoBusquedaCliente.Location = New System.Drawing.Point(325, 207)
        Me.cboTipoBusquedaCliente.MenuManager = Me.BarManager1
        Me.cboTipoBusquedaCliente.Name = "cboTipoBusquedaCliente"
        Me.cboTipoBusquedaCliente.Properties.Caption = "Buscar por Clave Corta"
        Me.cboTipoBusquedaCliente.Size = New System.Drawing.Size(432, 19)
        Me.cboTipoBusquedaCliente.StyleController = Me.LayoutControl1
        ToolTipTitleItem21.Text = "Show Keys"
        ToolTipItem11.LeftIndent = 6
        ToolTipItem11.Text = "Muestra las Llaves de cada Registro"
        ToolTipTitleItem22.LeftIndent = 6
        ToolTipTitleItem22.Text = "minetra - Facturador Electrnico "
        SuperToolTip11.Items.Add(ToolTipTitleItem21)
        SuperToolTip11.Items.Add(ToolTipItem11)
        SuperToolTip11.Items.Add(ToolTipSeparatorItem11)
        SuperToolTip11.Items.Add(ToolTipTitleItem22)
        Me.cboTipoBusquedaCliente.SuperTip = SuperToolTip11
        Me.cboTipoBusquedaCliente.TabIndex = 19
        '
        'cboBarraBusquedaProducto
        '
        Me.cboBarraBusquedaProducto.Location = New System.Drawing.Point(257, 207)
        Me.cboBarraBusquedaProducto.MenuManager = Me.BarManager1
        Me.cboBarraBusquedaProducto.Name = "cboBarraBusquedaProducto"
        Me.cboBarraBusquedaProducto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboBarraBusquedaProducto.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboBarraBusquedaProducto.Size = New System.Drawing.Size(64, 20)
        Me.cboBarraBusquedaProducto.StyleController = Me.LayoutControl1
        ToolTipTitleItem23.Text = "Aprobacion"
        ToolTipItem12.LeftIndent = 6
        ToolTipItem12.Text = "Establece el Tipo de Comprobante"
        ToolTipTitleItem24.LeftIndent = 6
        ToolTipTitleItem24.Text = "minetra - Facturador Electrnico "
        SuperToolTip12.Items.Add(ToolTipTitleItem23)
        SuperToolTip12.Items.Add(ToolTipItem12)
        SuperToolTip12.Items.Add(ToolTipSeparatorItem12)
        SuperToolTip12.Items.Add(ToolTipTitleItem24)
        Me.cboBarraBusquedaProducto.SuperTip = SuperToolTip12
        Me.cboBarraBusquedaProducto.TabIndex = 18
        '
        'cboAprobacion
        '
        Me.cboAprobacion.Location = New System.Drawing.Point(257, 43)
        Me.cboAprobacion.MenuManager = Me.BarManager1
        Me.cboAprobacion.Name = "cboAprobacion"
        Me.cboAprobacion.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboAprobacion.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboAprobacion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboAprobacion.Size = New System.Drawing.Size(500, 20)
        Me.cboAprobacion.StyleController = Me.LayoutControl1
        ToolTipTitleItem25.Text = "Aprobacion"
        ToolTipItem13.LeftIndent = 6
        ToolTipItem13.Text = resources.GetString("ToolTipItem11.Text")
        ToolTipTitleItem26.LeftIndent = 6
        ToolTipTitleItem26.Text = "minetra - Facturador Electrnico "
        SuperToolTip13.Items.Add(ToolTipTitleItem25)
        SuperToolTip13.Items.Add(ToolTipItem13)
        SuperToolTip13.Items.Add(ToolTipSeparatorItem13)
        SuperToolTip13.Items.Add(ToolTipTitleItem26)
        Me.cboAprobacion.SuperTip = SuperToolTip13
        Me.cboAprobacion.TabIndex = 17
        '
        'cboTipoComprobante
        '
        Me.cboTipoComprobante.Location = New System.Drawing.Point(24, 116)
        Me.cboTipoComprobante.MenuManager = Me.BarManager1
        Me.cboTipoComprobante.Name = "cboTipoComprobante"
        Me.cboTipoComprobante.Properties.Caption = "Generar CFDI Desagrupado por Producto Distinto"
        Me.cboTipoComprobante.Size = New System.Drawing.Size(374, 19)
        Me.cboTipoComprobante.StyleController = Me.LayoutControl1
        ToolTipTitleItem27.Text = "Generacion CFDI Desagrupado"
        ToolTipItem14.LeftIndent = 6
        ToolTipItem14.Text = resources.GetString("ToolTipItem13.Text")
        ToolTipTitleItem28.LeftIndent = 6
        ToolTipTitleItem28.Text = "minetra - Facturador Electrnico "
        SuperToolTip14.Items.Add(ToolTipTitleItem27)
        SuperToolTip14.Items.Add(ToolTipItem14)
        SuperToolTip14.Items.Add(ToolTipTitleItem28)
        Me.cboTipoComprobante.SuperTip = SuperToolTip14
        Me.cboTipoComprobante.TabIndex = 16
        '
        'txtFechaHora
        '
        Me.txtFechaHora.Location = New System.Drawing.Point(24, 93)
        Me.txtFechaHora.MenuManager = Me.BarManager1
        Me.txtFechaHora.Name = "txtFechaHora"
        Me.txtFechaHora.Properties.Caption = "Actualizar Fecha y Hora del Sistema"
        Me.txtFechaHora.Size = New System.Drawing.Size(417, 19)
        Me.txtFechaHora.StyleController = Me.LayoutControl1
        Me.txtFechaHora.TabIndex = 15
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "Root"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup2, Me.LayoutControlGroup4, Me.LayoutControlGroup6})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.OptionsItemText.TextToControlDistance = 2
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(781, 451)
        Me.LayoutControlGroup1.Text = "Root"
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.CustomizationFormText = "Datos de Aprobacion"
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem3, Me.LayoutControlItem4, Me.EmptySpaceItem1, Me.LayoutControlItem7, Me.LayoutControlItem5, Me.LayoutControlItem6, Me.LayoutControlItem8})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "LayoutControlGroup3"
        Me.LayoutControlGroup2.OptionsItemText.TextToControlDistance = 2
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(761, 164)
        Me.LayoutControlGroup2.Text = "Datos de Aprobacion"
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.cboAprobacion
        Me.LayoutControlItem1.CustomizationFormText = "Aprobacion"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem3"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(737, 24)
        Me.LayoutControlItem1.Text = "Aprobacion"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(231, 13)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.cboSerie
        Me.LayoutControlItem2.CustomizationFormText = "Barra Busqueda de Productos"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem2.Name = "LayoutControlItem5"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(637, 26)
        Me.LayoutControlItem2.Text = "Busqueda de Clientes"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(231, 13)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.txtFechaHora
        Me.LayoutControlItem3.CustomizationFormText = "LayoutControlItem10"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 50)
        Me.LayoutControlItem3.Name = "LayoutControlItem10"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(421, 23)
        Me.LayoutControlItem3.Text = "LayoutControlItem10"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextToControlDistance = 0
        Me.LayoutControlItem3.TextVisible = False
        Me.LayoutControlItem3.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.cboTipoComprobante
        Me.LayoutControlItem4.CustomizationFormText = "LayoutControlItem12"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 73)
        Me.LayoutControlItem4.Name = "LayoutControlItem12"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(378, 24)
        Me.LayoutControlItem4.Text = "LayoutControlItem12"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextToControlDistance = 0
        Me.LayoutControlItem4.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(735, 24)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(2, 26)
        Me.EmptySpaceItem1.Text = "EmptySpaceItem2"
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.cbBuscarSerie
        Me.LayoutControlItem7.CustomizationFormText = "LayoutControlItem18"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(637, 24)
        Me.LayoutControlItem7.Name = "LayoutControlItem18"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(98, 26)
        Me.LayoutControlItem7.Text = "LayoutControlItem18"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextToControlDistance = 0
        Me.LayoutControlItem7.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.ckbEstablecerGrado
        Me.LayoutControlItem5.CustomizationFormText = "LayoutControlItem16"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(421, 50)
        Me.LayoutControlItem5.Name = "LayoutControlItem16"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(316, 23)
        Me.LayoutControlItem5.Text = "LayoutControlItem16"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextToControlDistance = 0
        Me.LayoutControlItem5.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.spGrado
        Me.LayoutControlItem6.CustomizationFormText = "Barra Busqueda de Productos"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(378, 73)
        Me.LayoutControlItem6.Name = "LayoutControlItem20"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(359, 24)
        Me.LayoutControlItem6.Text = "Tipo de busqueda en Clientes"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(231, 13)
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.txtFolio
        Me.LayoutControlItem8.CustomizationFormText = "Folio"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(0, 97)
        Me.LayoutControlItem8.Name = "LayoutControlItem21"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(737, 24)
        Me.LayoutControlItem8.Text = "Folio"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(231, 13)
        Me.LayoutControlItem8.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'LayoutControlGroup4
        '
        Me.LayoutControlGroup4.CustomizationFormText = "Configuracion"
        Me.LayoutControlGroup4.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem14, Me.LayoutControlItem10, Me.LayoutControlItem11, Me.LayoutControlItem12, Me.LayoutControlItem18})
        Me.LayoutControlGroup4.Location = New System.Drawing.Point(0, 164)
        Me.LayoutControlGroup4.Name = "LayoutControlGroup4"
        Me.LayoutControlGroup4.OptionsItemText.TextToControlDistance = 2
        Me.LayoutControlGroup4.Size = New System.Drawing.Size(761, 115)
        Me.LayoutControlGroup4.Text = "Configuracion"
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.cboBarraBusquedaProducto
        Me.LayoutControlItem14.CustomizationFormText = "Almacen"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem14.MinSize = New System.Drawing.Size(287, 24)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(301, 24)
        Me.LayoutControlItem14.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem14.Text = "Almacen"
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(231, 13)
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.txtSerie
        Me.LayoutControlItem10.CustomizationFormText = "Serie"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem10.Name = "LayoutControlItem8"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(301, 24)
        Me.LayoutControlItem10.Text = "Serie"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(231, 13)
        Me.LayoutControlItem10.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.txtPassword
        Me.LayoutControlItem11.CustomizationFormText = "Recibir Productos Registrados en Punto de Venta"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(301, 24)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(436, 24)
        Me.LayoutControlItem11.Text = "Generar Data Messager sugun XSD"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(231, 13)
        Me.LayoutControlItem11.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.cboTipoBusquedaCliente
        Me.LayoutControlItem12.CustomizationFormText = "LayoutControlItem15"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(301, 0)
        Me.LayoutControlItem12.Name = "LayoutControlItem15"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(436, 24)
        Me.LayoutControlItem12.Text = "LayoutControlItem15"
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextToControlDistance = 0
        Me.LayoutControlItem12.TextVisible = False
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.Control = Me.txtFechaAprobacion
        Me.LayoutControlItem18.CustomizationFormText = "LayoutControlItem18"
        Me.LayoutControlItem18.Location = New System.Drawing.Point(0, 48)
        Me.LayoutControlItem18.Name = "LayoutControlItem6"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(737, 24)
        Me.LayoutControlItem18.Text = "LayoutControlItem18"
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(231, 13)
        Me.LayoutControlItem18.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'LayoutControlGroup6
        '
        Me.LayoutControlGroup6.CustomizationFormText = "Opciones Avanzadas"
        Me.LayoutControlGroup6.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem19, Me.LayoutControlItem15, Me.LayoutControlItem16, Me.LayoutControlItem13, Me.LayoutControlItem17})
        Me.LayoutControlGroup6.Location = New System.Drawing.Point(0, 279)
        Me.LayoutControlGroup6.Name = "LayoutControlGroup6"
        Me.LayoutControlGroup6.OptionsItemText.TextToControlDistance = 2
        Me.LayoutControlGroup6.Size = New System.Drawing.Size(761, 152)
        Me.LayoutControlGroup6.Text = "Opciones Avanzadas"
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.Control = Me.cboTipoComprobanteCFF
        Me.LayoutControlItem19.CustomizationFormText = "Tipo de Comprobante"
        Me.LayoutControlItem19.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem19.Name = "LayoutControlItem1"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(737, 24)
        Me.LayoutControlItem19.Text = "Tipo de Comprobante"
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(231, 13)
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.txtNumeroParcialidad
        Me.LayoutControlItem15.CustomizationFormText = "Numero de Parcialidad"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem15.Name = "LayoutControlItem4"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(737, 24)
        Me.LayoutControlItem15.Text = "Numero de Parcialidad"
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(231, 13)
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.Control = Me.spDecimales
        Me.LayoutControlItem16.CustomizationFormText = "Decimales"
        Me.LayoutControlItem16.Location = New System.Drawing.Point(0, 48)
        Me.LayoutControlItem16.Name = "LayoutControlItem9"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(737, 24)
        Me.LayoutControlItem16.Text = "Decimales"
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(231, 13)
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.ckbGenerarDataMessageXSDHack
        Me.LayoutControlItem13.CustomizationFormText = "LayoutControlItem13"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(0, 72)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(373, 37)
        Me.LayoutControlItem13.Text = "LayoutControlItem13"
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextToControlDistance = 0
        Me.LayoutControlItem13.TextVisible = False
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.Control = Me.ckbDecimales
        Me.LayoutControlItem17.CustomizationFormText = "LayoutControlItem17"
        Me.LayoutControlItem17.Location = New System.Drawing.Point(373, 72)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(364, 37)
        Me.LayoutControlItem17.Text = "LayoutControlItem17"
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem17.TextToControlDistance = 0
        Me.LayoutControlItem17.TextVisible = False
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.cbBuscarSerie
        Me.LayoutControlItem9.CustomizationFormText = "EmptySpaceItem4"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(664, 24)
        Me.LayoutControlItem9.Name = "EmptySpaceItem4"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(83, 26)
        Me.LayoutControlItem9.Text = "EmptySpaceItem4"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextToControlDistance = 0
        Me.LayoutControlItem9.TextVisible = False
        '
        'xFEC670010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(787, 597)
        Me.Controls.Add(Me.XtraTabControl1)
        Me.Controls.Add(Me.BarDockControl3)
        Me.Controls.Add(Me.BarDockControl4)
        Me.Controls.Add(Me.BarDockControl2)
        Me.Controls.Add(Me.BarDockControl1)
        Me.Name = "xFEC670010"
        Me.Controls.SetChildIndex(Me.BarDockControl1, 0)
        Me.Controls.SetChildIndex(Me.BarDockControl2, 0)
        Me.Controls.SetChildIndex(Me.BarDockControl4, 0)
        Me.Controls.SetChildIndex(Me.BarDockControl3, 0)
        Me.Controls.SetChildIndex(Me.StatusMinetraXtraStatusBar, 0)
        Me.Controls.SetChildIndex(Me.XtraTabControl1, 0)
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.txtFechaAprobacion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFolio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spGrado.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckbEstablecerGrado.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTipoComprobanteCFF.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckbDecimales.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckbGenerarDataMessageXSDHack.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spDecimales.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNumeroParcialidad.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTipoBusquedaCliente.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBarraBusquedaProducto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAprobacion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTipoComprobante.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFechaHora.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region
    ''' <summary>
    ''' Toolbar item Ids in use run from 0 to 28 and MaxItemId is 29, so a new item should take Id
    ''' 29 or higher to keep Ids distinct.
    ''' </summary>
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    ''' <summary>
    ''' Docked to fill below the 91-pixel top dock and above the 27-pixel status bar: 91 + 479 + 27
    ''' = 597, the client height. At load, PlaceEditors adds a second page to it.
    ''' </summary>
    Friend WithEvents XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    ''' <summary>
    ''' Selected when the form opens. It holds only LayoutControl1.
    ''' </summary>
    Friend WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    ''' <summary>
    ''' Hosts 18 editors and buttons. Their placement comes from the layout items under the root
    ''' group, not from their own Location values.
    ''' </summary>
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    ''' <summary>
    ''' Borderless root that stacks groups 2, 4 and 6 at y 0, 164 and 279. Their heights add to 164
    ''' + 115 + 152 = 431.
    ''' </summary>
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    ''' <summary>
    ''' This field's Name is "LayoutControlGroup3", and most layout items also carry a different
    ''' Name string. Find them by field, not by Name.
    ''' </summary>
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The text editor is hidden, so a value can only be chosen from its items.
    ''' </summary>
    Friend WithEvents cboAprobacion As DevExpress.XtraEditors.ComboBoxEdit
    ''' <summary>
    ''' A CheckEdit despite its prefix. Its tooltip has no separator item, unlike the other
    ''' tooltips.
    ''' </summary>
    Friend WithEvents cboTipoComprobante As DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' This is a CheckEdit, and its layout item is set to Never, so users never see or change it.
    ''' </summary>
    Friend WithEvents txtFechaHora As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' A 2-pixel separator at x 735. It closes the Serie row after the search button item, which
    ''' spans 637 to 735, up to the 737-pixel group width.
    ''' </summary>
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.SimpleSeparator
    Friend WithEvents LayoutControlGroup4 As DevExpress.XtraLayout.LayoutControlGroup
    ''' <summary>
    ''' A CheckEdit captioned "Buscar por Clave Corta", beside the "Almacen" combo in the
    ''' Configuracion group.
    ''' </summary>
    Friend WithEvents cboTipoBusquedaCliente As DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' Labelled "Almacen" by its layout item. Its text entry is hidden, as in cboAprobacion.
    ''' </summary>
    Friend WithEvents cboBarraBusquedaProducto As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtSerie As DevExpress.XtraEditors.TextEdit
    ''' <summary>
    ''' Input shows as '*', and its layout item is hidden, like the Serie, Folio and approval date
    ''' boxes.
    ''' </summary>
    Friend WithEvents txtPassword As DevExpress.XtraEditors.TextEdit
    ''' <summary>
    ''' Shows spGrado with the label "Tipo de busqueda en Clientes", on the row below
    ''' ckbEstablecerGrado.
    ''' </summary>
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtNumeroParcialidad As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlGroup6 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Small images for BarManager1. It holds one key, "Office_Close.ico".
    ''' </summary>
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    ''' <summary>
    ''' The 32x32 large images. LargeImageIndex 1, 3 and 16 pick the Previsualizar, Cerrar and
    ''' Imprimir pictures.
    ''' </summary>
    Friend WithEvents ImageCollection2 As DevExpress.Utils.ImageCollection
    Friend WithEvents ButtonVisualizar As DevExpress.XtraBars.BarLargeButtonItem
    ''' <summary>
    ''' Set to Never, so the toolbar shows only Previsualizar and Cerrar.
    ''' </summary>
    Friend WithEvents ButtonImprimir As DevExpress.XtraBars.BarLargeButtonItem
    ''' <summary>
    ''' Id 16, aligned right on Bar2. At load, AddSaveButton also attaches _Save to its ItemClick,
    ''' so it runs on every click.
    ''' </summary>
    Friend WithEvents ButtonCerrar As DevExpress.XtraBars.BarLargeButtonItem
    ''' <summary>
    ''' Top dock, 91 pixels high, holding Bar1 in row 0 and Bar2 in row 1. The other three dock
    ''' controls have zero size.
    ''' </summary>
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
    ''' <summary>
    ''' The payment items are plain strings with a number prefix, so the list index is not that
    ''' number: index 11 holds "99. Por Definir".
    ''' </summary>
    Friend WithEvents RepositoryItemComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents ButtonApp As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' Its caption is also "Imprimir". It is registered with BarManager1 but is not linked on Bar1
    ''' or Bar2.
    ''' </summary>
    Friend WithEvents ButtonAjusteInventario As DevExpress.XtraBars.BarLargeButtonItem
    ''' <summary>
    ''' Limits text to 50 characters wherever this repository item is used.
    ''' </summary>
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents LayoutControlItem18 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ckbEstablecerGrado As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Shares the last row of Opciones Avanzadas with the XSD check box; both rows are 37 pixels
    ''' high.
    ''' </summary>
    Friend WithEvents ckbDecimales As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ckbGenerarDataMessageXSDHack As DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' Holds whole numbers only, starts at 30 and steps by 30, so one up-click gives 60; no minimum
    ''' or maximum is set.
    ''' </summary>
    Friend WithEvents spDecimales As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem19 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Id 0, drawn as bold caption text only.
    ''' </summary>
    Friend WithEvents XtraBarInfo As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' A ButtonEdit with one default button, first in Opciones Avanzadas. Its tooltip title reads
    ''' "Aprobacion".
    ''' </summary>
    Friend WithEvents cboTipoComprobanteCFF As DevExpress.XtraEditors.ButtonEdit
    ''' <summary>
    ''' Text entry is hidden, so the value can only come from the list items.
    ''' </summary>
    Friend WithEvents cboSerie As DevExpress.XtraEditors.ComboBoxEdit
    ''' <summary>
    ''' Placed right of cboSerie at x 661 by LayoutControlItem7.
    ''' </summary>
    Friend WithEvents cbBuscarSerie As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtFechaAprobacion As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtFolio As DevExpress.XtraEditors.TextEdit
    ''' <summary>
    ''' Limited to 2 through 6 and starts at 2; the mask and MaxLength allow one digit only.
    ''' </summary>
    Friend WithEvents spGrado As DevExpress.XtraEditors.SpinEdit
End Class
