Imports DevExpress.Utils
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Partial Class xFEC640110
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC640110))
        Dim SuperToolTip1 As SuperToolTip = New SuperToolTip()
        Dim ToolTipTitleItem1 As ToolTipTitleItem = New ToolTipTitleItem()
        Dim ToolTipItem1 As ToolTipItem = New ToolTipItem()
        Dim ToolTipSeparatorItem1 As ToolTipSeparatorItem = New ToolTipSeparatorItem()
        Dim ToolTipTitleItem2 As ToolTipTitleItem = New ToolTipTitleItem()
        Dim SuperToolTip2 As SuperToolTip = New SuperToolTip()
        Dim ToolTipTitleItem3 As ToolTipTitleItem = New ToolTipTitleItem()
        Dim ToolTipItem2 As ToolTipItem = New ToolTipItem()
        Dim ToolTipSeparatorItem2 As ToolTipSeparatorItem = New ToolTipSeparatorItem()
        Dim ToolTipTitleItem4 As ToolTipTitleItem = New ToolTipTitleItem()
        Dim SuperToolTip3 As SuperToolTip = New SuperToolTip()
        Dim ToolTipTitleItem5 As ToolTipTitleItem = New ToolTipTitleItem()
        Dim ToolTipItem3 As ToolTipItem = New ToolTipItem()
        Dim ToolTipSeparatorItem3 As ToolTipSeparatorItem = New ToolTipSeparatorItem()
        Dim ToolTipTitleItem6 As ToolTipTitleItem = New ToolTipTitleItem()
        Dim SuperToolTip4 As SuperToolTip = New SuperToolTip()
        Dim ToolTipTitleItem7 As ToolTipTitleItem = New ToolTipTitleItem()
        Dim ToolTipItem4 As ToolTipItem = New ToolTipItem()
        Dim ToolTipSeparatorItem4 As ToolTipSeparatorItem = New ToolTipSeparatorItem()
        Dim ToolTipTitleItem8 As ToolTipTitleItem = New ToolTipTitleItem()
        Dim SuperToolTip5 As SuperToolTip = New SuperToolTip()
        Dim ToolTipTitleItem9 As ToolTipTitleItem = New ToolTipTitleItem()
        Dim ToolTipItem5 As ToolTipItem = New ToolTipItem()
        Dim ToolTipSeparatorItem5 As ToolTipSeparatorItem = New ToolTipSeparatorItem()
        Dim ToolTipTitleItem10 As ToolTipTitleItem = New ToolTipTitleItem()
        Dim SuperToolTip6 As SuperToolTip = New SuperToolTip()
        Dim ToolTipTitleItem11 As ToolTipTitleItem = New ToolTipTitleItem()
        Dim ToolTipItem6 As ToolTipItem = New ToolTipItem()
        Dim ToolTipSeparatorItem6 As ToolTipSeparatorItem = New ToolTipSeparatorItem()
        Dim ToolTipTitleItem12 As ToolTipTitleItem = New ToolTipTitleItem()
        Dim SuperToolTip7 As SuperToolTip = New SuperToolTip()
        Dim ToolTipTitleItem13 As ToolTipTitleItem = New ToolTipTitleItem()
        Dim ToolTipItem7 As ToolTipItem = New ToolTipItem()
        Dim ToolTipSeparatorItem7 As ToolTipSeparatorItem = New ToolTipSeparatorItem()
        Dim ToolTipTitleItem14 As ToolTipTitleItem = New ToolTipTitleItem()
        Dim SuperToolTip8 As SuperToolTip = New SuperToolTip()
        Dim ToolTipTitleItem15 As ToolTipTitleItem = New ToolTipTitleItem()
        Dim ToolTipItem8 As ToolTipItem = New ToolTipItem()
        Dim ToolTipSeparatorItem8 As ToolTipSeparatorItem = New ToolTipSeparatorItem()
        Dim ToolTipTitleItem16 As ToolTipTitleItem = New ToolTipTitleItem()
        Dim SuperToolTip9 As SuperToolTip = New SuperToolTip()
        Dim ToolTipTitleItem17 As ToolTipTitleItem = New ToolTipTitleItem()
        Dim ToolTipItem9 As ToolTipItem = New ToolTipItem()
        Dim ToolTipSeparatorItem9 As ToolTipSeparatorItem = New ToolTipSeparatorItem()
        Dim ToolTipTitleItem18 As ToolTipTitleItem = New ToolTipTitleItem()
        Dim SuperToolTip10 As SuperToolTip = New SuperToolTip()
        Dim ToolTipTitleItem19 As ToolTipTitleItem = New ToolTipTitleItem()
        Dim ToolTipItem10 As ToolTipItem = New ToolTipItem()
        Dim ToolTipSeparatorItem10 As ToolTipSeparatorItem = New ToolTipSeparatorItem()
        Dim ToolTipTitleItem20 As ToolTipTitleItem = New ToolTipTitleItem()
        Dim ConnectionInfo1 As CLS_DatabaseConnectionInfo = New CLS_DatabaseConnectionInfo()
        Dim SuperToolTip11 As SuperToolTip = New SuperToolTip()
        Dim ToolTipTitleItem21 As ToolTipTitleItem = New ToolTipTitleItem()
        Dim ToolTipItem11 As ToolTipItem = New ToolTipItem()
        Dim ToolTipSeparatorItem11 As ToolTipSeparatorItem = New ToolTipSeparatorItem()
        Dim ToolTipTitleItem22 As ToolTipTitleItem = New ToolTipTitleItem()
        Dim SuperToolTip12 As SuperToolTip = New SuperToolTip()
        Dim ToolTipTitleItem23 As ToolTipTitleItem = New ToolTipTitleItem()
        Dim ToolTipItem12 As ToolTipItem = New ToolTipItem()
        Dim ToolTipSeparatorItem12 As ToolTipSeparatorItem = New ToolTipSeparatorItem()
        Dim ToolTipTitleItem24 As ToolTipTitleItem = New ToolTipTitleItem()
        Dim SuperToolTip13 As SuperToolTip = New SuperToolTip()
        Dim ToolTipTitleItem25 As ToolTipTitleItem = New ToolTipTitleItem()
        Dim ToolTipItem13 As ToolTipItem = New ToolTipItem()
        Dim ToolTipSeparatorItem13 As ToolTipSeparatorItem = New ToolTipSeparatorItem()
        Dim ToolTipTitleItem26 As ToolTipTitleItem = New ToolTipTitleItem()
        Me.ImageCollection2 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.DefaultLookAndFeel = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.RibbonPageGroup1Lote = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup2LoteEjecucion = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BarButton = New DevExpress.XtraBars.BarButtonItem()
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.xtpGeneral = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.chkSaltarLineas = New DevExpress.XtraEditors.CheckEdit()
        Me.chkFacturasManuales = New DevExpress.XtraEditors.CheckEdit()
        Me.chkTotalPagado = New DevExpress.XtraEditors.CheckEdit()
        Me.txtTipoCambio = New DevExpress.XtraEditors.SpinEdit()
        Me.chkTipoCambio = New DevExpress.XtraEditors.CheckEdit()
        Me.cbMoneda = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.chkMoneda = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCuenta = New DevExpress.XtraEditors.CheckEdit()
        Me.CTRLMontoBaseLeyenda = New DevExpress.XtraEditors.SpinEdit()
        Me.CTRLNumeroOrden = New DevExpress.XtraEditors.SpinEdit()
        Me.CTRLNumeroOrdenTC = New DevExpress.XtraEditors.TextEdit()
        Me.CTRLBancoBaseLeyenda = New DevExpress.XtraEditors.TextEdit()
        Me.chkBanco = New DevExpress.XtraEditors.CheckEdit()
        Me.CTRLDirectorioSalidaFIEL = New DevExpress.XtraEditors.CheckEdit()
        Me.CTRLDirectorioSalida = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAnioMes = New DevExpress.XtraEditors.ButtonEdit()
        Me.CTRLAnioBase = New DevExpress.XtraEditors.TextEdit()
        Me.CTRLMesBase = New DevExpress.XtraEditors.ButtonEdit()
        Me.CTRLDirectorioSalidaTimbresFiscales = New DevExpress.XtraEditors.ButtonEdit()
        Me.chkMontoBase = New DevExpress.XtraEditors.TextEdit()
        Me.chkSubCuenta = New DevExpress.XtraEditors.CheckEdit()
        Me.chkNumeroOrden = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.chkSaltarCeros = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem37 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem23 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem24 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem25 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem26 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem27 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem28 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem35 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SimpleSeparator1 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.SimpleSeparator2 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.SimpleSeparator3 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.SimpleSeparator4 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.SimpleSeparator5 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage()
        Me.GridControl1 = New System.Windows.Forms.DataGridView()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.CTRLSQLDatabaseConnectionXtraUserControl = New LORVAVEX.MINETRA.WinForms.CTRL_SQLDatabaseConnectionXtraUserControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.CTRLCustomPassword = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.SimpleButton3 = New DevExpress.XtraEditors.SimpleButton()
        Me.CTRLCustomUserName = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.SimpleButton2 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton4 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton5 = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.SimpleLabelItem1 = New DevExpress.XtraLayout.SimpleLabelItem()
        Me.LayoutControlItem30 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem31 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem32 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem33 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem34 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SimpleSeparator6 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.SimpleSeparator7 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.LayoutControlItem39 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem40 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem41 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem42 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.RootLayout1 = New DevExpress.XtraLayout.LayoutControl()
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.xtpGeneral.SuspendLayout()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.chkSaltarLineas.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFacturasManuales.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTotalPagado.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTipoCambio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTipoCambio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbMoneda.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMoneda.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCuenta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CTRLMontoBaseLeyenda.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CTRLNumeroOrden.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CTRLNumeroOrdenTC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CTRLBancoBaseLeyenda.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBanco.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CTRLDirectorioSalidaFIEL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CTRLDirectorioSalida.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAnioMes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CTRLAnioBase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CTRLMesBase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CTRLDirectorioSalidaTimbresFiscales.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMontoBase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubCuenta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNumeroOrden.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSaltarCeros.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem37, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPage2.SuspendLayout()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPage1.SuspendLayout()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.CTRLCustomPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CTRLCustomUserName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleLabelItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem39, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem40, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem41, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem42, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RootLayout1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButton})
        Me.RibbonControl.LargeImages = Me.ImageCollection1
        Me.RibbonControl.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPageGroup1Lote})
        Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Far
        CType(Me.RibbonControl.SearchEditItem, DevExpress.XtraBars.BarEditItem).EditWidth = 150
        Me.RibbonControl.SearchEditItem.Id = -5000
        Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.RibbonControl.Size = New System.Drawing.Size(903, 160)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.XtraTabControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 160)
        Me.ClientPanel.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.ClientPanel.Size = New System.Drawing.Size(903, 463)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "Image0")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "Image1")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "Image2")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Image3")
        '
        'ImageCollection2
        '
        Me.ImageCollection2.ImageStream = CType(resources.GetObject("ImageCollection2.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection2.Images.SetKeyName(0, "Image0")
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "Image0")
        Me.ImageCollection1.Images.SetKeyName(1, "Image1")
        Me.ImageCollection1.Images.SetKeyName(2, "Image2")
        Me.ImageCollection1.Images.SetKeyName(3, "Image3")
        Me.ImageCollection1.Images.SetKeyName(4, "Image4")
        Me.ImageCollection1.Images.SetKeyName(5, "Image5")
        Me.ImageCollection1.Images.SetKeyName(6, "Image6")
        Me.ImageCollection1.Images.SetKeyName(7, "Image7")
        Me.ImageCollection1.Images.SetKeyName(8, "Image8")
        Me.ImageCollection1.Images.SetKeyName(9, "Image9")
        Me.ImageCollection1.Images.SetKeyName(10, "Image10")
        Me.ImageCollection1.Images.SetKeyName(11, "Image11")
        Me.ImageCollection1.Images.SetKeyName(12, "Image12")
        Me.ImageCollection1.Images.SetKeyName(13, "Image13")
        Me.ImageCollection1.Images.SetKeyName(14, "Image14")
        Me.ImageCollection1.Images.SetKeyName(15, "Image15")
        Me.ImageCollection1.Images.SetKeyName(16, "Image16")
        '
        'DefaultLookAndFeel
        '
        Me.DefaultLookAndFeel.LookAndFeel.SkinName = ""
        '
        'RibbonPageGroup1Lote
        '
        Me.RibbonPageGroup1Lote.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup2LoteEjecucion})
        Me.RibbonPageGroup1Lote.Name = "RibbonPageGroup1Lote"
        Me.RibbonPageGroup1Lote.Text = "Acciones Comunes"
        '
        'RibbonPageGroup2LoteEjecucion
        '
        Me.RibbonPageGroup2LoteEjecucion.ItemLinks.Add(Me.BarButton)
        Me.RibbonPageGroup2LoteEjecucion.Name = "RibbonPageGroup2LoteEjecucion"
        Me.RibbonPageGroup2LoteEjecucion.Text = "Ejecución"
        '
        'BarButton
        '
        Me.BarButton.Caption = "Reporte DIOT 1"
        Me.BarButton.Id = 7
        Me.BarButton.ImageOptions.LargeImageIndex = 16
        Me.BarButton.Name = "BarButton"
        '
        'XtraTabControl1
        '
        Me.XtraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.XtraTabControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.xtpGeneral
        Me.XtraTabControl1.Size = New System.Drawing.Size(903, 463)
        Me.XtraTabControl1.TabIndex = 0
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage2, Me.xtpGeneral, Me.XtraTabPage1})
        '
        'xtpGeneral
        '
        Me.xtpGeneral.Controls.Add(Me.LayoutControl1)
        Me.xtpGeneral.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.xtpGeneral.Name = "xtpGeneral"
        Me.xtpGeneral.Size = New System.Drawing.Size(896, 429)
        Me.xtpGeneral.Text = "Cuota"
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.Button1)
        Me.LayoutControl1.Controls.Add(Me.chkSaltarLineas)
        Me.LayoutControl1.Controls.Add(Me.chkFacturasManuales)
        Me.LayoutControl1.Controls.Add(Me.chkTotalPagado)
        Me.LayoutControl1.Controls.Add(Me.txtTipoCambio)
        Me.LayoutControl1.Controls.Add(Me.chkTipoCambio)
        Me.LayoutControl1.Controls.Add(Me.cbMoneda)
        Me.LayoutControl1.Controls.Add(Me.chkMoneda)
        Me.LayoutControl1.Controls.Add(Me.chkCuenta)
        Me.LayoutControl1.Controls.Add(Me.CTRLMontoBaseLeyenda)
        Me.LayoutControl1.Controls.Add(Me.CTRLNumeroOrden)
        Me.LayoutControl1.Controls.Add(Me.CTRLNumeroOrdenTC)
        Me.LayoutControl1.Controls.Add(Me.CTRLBancoBaseLeyenda)
        Me.LayoutControl1.Controls.Add(Me.chkBanco)
        Me.LayoutControl1.Controls.Add(Me.CTRLDirectorioSalidaFIEL)
        Me.LayoutControl1.Controls.Add(Me.CTRLDirectorioSalida)
        Me.LayoutControl1.Controls.Add(Me.chkAnioMes)
        Me.LayoutControl1.Controls.Add(Me.CTRLAnioBase)
        Me.LayoutControl1.Controls.Add(Me.CTRLMesBase)
        Me.LayoutControl1.Controls.Add(Me.CTRLDirectorioSalidaTimbresFiscales)
        Me.LayoutControl1.Controls.Add(Me.chkMontoBase)
        Me.LayoutControl1.Controls.Add(Me.chkSubCuenta)
        Me.LayoutControl1.Controls.Add(Me.chkNumeroOrden)
        Me.LayoutControl1.Controls.Add(Me.chkSaltarCeros)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(901, 317, 250, 350)
        Me.LayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(747, 358)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(188, 10)
        Me.Button1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(201, 21)
        Me.Button1.TabIndex = 25
        Me.Button1.Text = "CFDi 4.0"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'chkSaltarLineas
        '
        Me.chkSaltarLineas.Location = New System.Drawing.Point(328, 286)
        Me.chkSaltarLineas.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkSaltarLineas.MenuManager = Me.RibbonControl
        Me.chkSaltarLineas.Name = "chkSaltarLineas"
        Me.chkSaltarLineas.Properties.Caption = "Omitir líneas cero en los folios"
        Me.chkSaltarLineas.Size = New System.Drawing.Size(268, 17)
        Me.chkSaltarLineas.StyleController = Me.LayoutControl1
        Me.chkSaltarLineas.TabIndex = 24
        '
        'chkFacturasManuales
        '
        Me.chkFacturasManuales.Location = New System.Drawing.Point(307, 223)
        Me.chkFacturasManuales.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkFacturasManuales.MenuManager = Me.RibbonControl
        Me.chkFacturasManuales.Name = "chkFacturasManuales"
        Me.chkFacturasManuales.Properties.Caption = "Activar Validación de Facturas Manual ie."
        Me.chkFacturasManuales.Size = New System.Drawing.Size(288, 17)
        Me.chkFacturasManuales.StyleController = Me.LayoutControl1
        Me.chkFacturasManuales.TabIndex = 23
        '
        'chkTotalPagado
        '
        Me.chkTotalPagado.Location = New System.Drawing.Point(12, 267)
        Me.chkTotalPagado.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkTotalPagado.MenuManager = Me.RibbonControl
        Me.chkTotalPagado.Name = "chkTotalPagado"
        Me.chkTotalPagado.Properties.Caption = "Usar Total Pagado en lugar de Base"
        Me.chkTotalPagado.Size = New System.Drawing.Size(293, 17)
        Me.chkTotalPagado.StyleController = Me.LayoutControl1
        Me.chkTotalPagado.TabIndex = 22
        '
        'txtTipoCambio
        '
        Me.txtTipoCambio.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTipoCambio.Location = New System.Drawing.Point(199, 343)
        Me.txtTipoCambio.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTipoCambio.MenuManager = Me.RibbonControl
        Me.txtTipoCambio.Name = "txtTipoCambio"
        Me.txtTipoCambio.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtTipoCambio.Properties.IsFloatValue = False
        Me.txtTipoCambio.Properties.Mask.EditMask = "n2"
        Me.txtTipoCambio.Size = New System.Drawing.Size(52, 18)
        Me.txtTipoCambio.StyleController = Me.LayoutControl1
        ToolTipTitleItem1.Text = "Número de Folio"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Número de Folio para Tipos de Cambio que requieren normativa del SAT"
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "[EOS]"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.txtTipoCambio.SuperTip = SuperToolTip1
        Me.txtTipoCambio.TabIndex = 18
        '
        'chkTipoCambio
        '
        Me.chkTipoCambio.Location = New System.Drawing.Point(307, 181)
        Me.chkTipoCambio.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkTipoCambio.MenuManager = Me.RibbonControl
        Me.chkTipoCambio.Name = "chkTipoCambio"
        Me.chkTipoCambio.Properties.Caption = "Tipo de Cambio"
        Me.chkTipoCambio.Size = New System.Drawing.Size(157, 17)
        Me.chkTipoCambio.StyleController = Me.LayoutControl1
        Me.chkTipoCambio.TabIndex = 21
        '
        'cbMoneda
        '
        Me.cbMoneda.Location = New System.Drawing.Point(344, 34)
        Me.cbMoneda.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cbMoneda.MenuManager = Me.RibbonControl
        Me.cbMoneda.Name = "cbMoneda"
        Me.cbMoneda.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbMoneda.Size = New System.Drawing.Size(52, 18)
        Me.cbMoneda.StyleController = Me.LayoutControl1
        Me.cbMoneda.TabIndex = 21
        '
        'chkMoneda
        '
        Me.chkMoneda.Location = New System.Drawing.Point(303, 161)
        Me.chkMoneda.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkMoneda.MenuManager = Me.RibbonControl
        Me.chkMoneda.Name = "chkMoneda"
        Me.chkMoneda.Properties.Caption = "Omitir Moneda al Leer el Layout"
        Me.chkMoneda.Size = New System.Drawing.Size(292, 17)
        Me.chkMoneda.StyleController = Me.LayoutControl1
        Me.chkMoneda.TabIndex = 20
        '
        'chkCuenta
        '
        Me.chkCuenta.Location = New System.Drawing.Point(303, 141)
        Me.chkCuenta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkCuenta.MenuManager = Me.RibbonControl
        Me.chkCuenta.Name = "chkCuenta"
        Me.chkCuenta.Properties.Caption = "Mantener al Agregar la Cuenta"
        Me.chkCuenta.Size = New System.Drawing.Size(292, 17)
        Me.chkCuenta.StyleController = Me.LayoutControl1
        Me.chkCuenta.TabIndex = 19
        Me.chkCuenta.ToolTip = "XFEC6401 el nùmero será el nùmero máximo que se tenga en el auxiliar, caso contra" &
    "rio el del monto base leyenda"
        '
        'CTRLMontoBaseLeyenda
        '
        Me.CTRLMontoBaseLeyenda.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.CTRLMontoBaseLeyenda.Location = New System.Drawing.Point(521, 264)
        Me.CTRLMontoBaseLeyenda.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CTRLMontoBaseLeyenda.MenuManager = Me.RibbonControl
        Me.CTRLMontoBaseLeyenda.Name = "CTRLMontoBaseLeyenda"
        Me.CTRLMontoBaseLeyenda.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.CTRLMontoBaseLeyenda.Properties.IsFloatValue = False
        Me.CTRLMontoBaseLeyenda.Properties.Mask.EditMask = "n2"
        Me.CTRLMontoBaseLeyenda.Size = New System.Drawing.Size(52, 18)
        Me.CTRLMontoBaseLeyenda.StyleController = Me.LayoutControl1
        ToolTipTitleItem3.Text = "Monto Base al Leer"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Monto Base al Leer, lo amerita ie. [XFEC640110] [SDCI]  y tiene tolerancia en cer" &
    "o."
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = "[EOS]"
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip2.Items.Add(ToolTipTitleItem4)
        Me.CTRLMontoBaseLeyenda.SuperTip = SuperToolTip2
        Me.CTRLMontoBaseLeyenda.TabIndex = 18
        '
        'CTRLNumeroOrden
        '
        Me.CTRLNumeroOrden.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.CTRLNumeroOrden.Location = New System.Drawing.Point(197, 317)
        Me.CTRLNumeroOrden.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CTRLNumeroOrden.MenuManager = Me.RibbonControl
        Me.CTRLNumeroOrden.Name = "CTRLNumeroOrden"
        Me.CTRLNumeroOrden.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.CTRLNumeroOrden.Properties.IsFloatValue = False
        Me.CTRLNumeroOrden.Properties.Mask.EditMask = "n2"
        Me.CTRLNumeroOrden.Size = New System.Drawing.Size(53, 18)
        Me.CTRLNumeroOrden.StyleController = Me.LayoutControl1
        ToolTipTitleItem5.Text = "Número de Orden"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Número del Registro que se Ingresa al Layout"
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = "[EOS]"
        SuperToolTip3.Items.Add(ToolTipTitleItem5)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem3)
        SuperToolTip3.Items.Add(ToolTipTitleItem6)
        Me.CTRLNumeroOrden.SuperTip = SuperToolTip3
        Me.CTRLNumeroOrden.TabIndex = 17
        '
        'CTRLNumeroOrdenTC
        '
        Me.CTRLNumeroOrdenTC.Location = New System.Drawing.Point(518, 243)
        Me.CTRLNumeroOrdenTC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CTRLNumeroOrdenTC.MenuManager = Me.RibbonControl
        Me.CTRLNumeroOrdenTC.Name = "CTRLNumeroOrdenTC"
        Me.CTRLNumeroOrdenTC.Size = New System.Drawing.Size(78, 18)
        Me.CTRLNumeroOrdenTC.StyleController = Me.LayoutControl1
        ToolTipTitleItem7.Text = ""
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = ""
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "[EOS]"
        SuperToolTip4.Items.Add(ToolTipTitleItem7)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.Items.Add(ToolTipSeparatorItem4)
        SuperToolTip4.Items.Add(ToolTipTitleItem8)
        Me.CTRLNumeroOrdenTC.SuperTip = SuperToolTip4
        Me.CTRLNumeroOrdenTC.TabIndex = 16
        '
        'CTRLBancoBaseLeyenda
        '
        Me.CTRLBancoBaseLeyenda.Location = New System.Drawing.Point(219, 291)
        Me.CTRLBancoBaseLeyenda.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CTRLBancoBaseLeyenda.MenuManager = Me.RibbonControl
        Me.CTRLBancoBaseLeyenda.Name = "CTRLBancoBaseLeyenda"
        Me.CTRLBancoBaseLeyenda.Size = New System.Drawing.Size(121, 18)
        Me.CTRLBancoBaseLeyenda.StyleController = Me.LayoutControl1
        ToolTipTitleItem9.Text = "Nombre del Banco Base"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Nombre del Banco para la Construcción del Layout como Leyenda"
        ToolTipTitleItem10.LeftIndent = 6
        ToolTipTitleItem10.Text = "[EOS]"
        SuperToolTip5.Items.Add(ToolTipTitleItem9)
        SuperToolTip5.Items.Add(ToolTipItem5)
        SuperToolTip5.Items.Add(ToolTipSeparatorItem5)
        SuperToolTip5.Items.Add(ToolTipTitleItem10)
        Me.CTRLBancoBaseLeyenda.SuperTip = SuperToolTip5
        Me.CTRLBancoBaseLeyenda.TabIndex = 15
        '
        'chkBanco
        '
        Me.chkBanco.Location = New System.Drawing.Point(12, 193)
        Me.chkBanco.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkBanco.MenuManager = Me.RibbonControl
        Me.chkBanco.Name = "chkBanco"
        Me.chkBanco.Properties.Caption = "Omitir Banco al Agregar Item"
        Me.chkBanco.Size = New System.Drawing.Size(290, 17)
        Me.chkBanco.StyleController = Me.LayoutControl1
        ToolTipTitleItem11.Text = "Banco en el Panel"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Indique la Cadena del Numero del banco que tendra el detalle, lo amerita"
        ToolTipTitleItem12.LeftIndent = 6
        ToolTipTitleItem12.Text = "[EOS]"
        SuperToolTip6.Items.Add(ToolTipTitleItem11)
        SuperToolTip6.Items.Add(ToolTipItem6)
        SuperToolTip6.Items.Add(ToolTipSeparatorItem6)
        SuperToolTip6.Items.Add(ToolTipTitleItem12)
        Me.chkBanco.SuperTip = SuperToolTip6
        Me.chkBanco.TabIndex = 11
        '
        'CTRLDirectorioSalidaFIEL
        '
        Me.CTRLDirectorioSalidaFIEL.Location = New System.Drawing.Point(12, 169)
        Me.CTRLDirectorioSalidaFIEL.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CTRLDirectorioSalidaFIEL.MenuManager = Me.RibbonControl
        Me.CTRLDirectorioSalidaFIEL.Name = "CTRLDirectorioSalidaFIEL"
        Me.CTRLDirectorioSalidaFIEL.Properties.Caption = "Ver Archivos Composición Fiscal Electrónico"
        Me.CTRLDirectorioSalidaFIEL.Size = New System.Drawing.Size(290, 17)
        Me.CTRLDirectorioSalidaFIEL.StyleController = Me.LayoutControl1
        Me.CTRLDirectorioSalidaFIEL.TabIndex = 10
        Me.CTRLDirectorioSalidaFIEL.ToolTip = ""
        '
        'CTRLDirectorioSalida
        '
        Me.CTRLDirectorioSalida.Location = New System.Drawing.Point(12, 145)
        Me.CTRLDirectorioSalida.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CTRLDirectorioSalida.MenuManager = Me.RibbonControl
        Me.CTRLDirectorioSalida.Name = "CTRLDirectorioSalida"
        Me.CTRLDirectorioSalida.Properties.Caption = "Ver Archivos"
        Me.CTRLDirectorioSalida.Size = New System.Drawing.Size(585, 17)
        Me.CTRLDirectorioSalida.StyleController = Me.LayoutControl1
        Me.CTRLDirectorioSalida.TabIndex = 9
        '
        'chkAnioMes
        '
        Me.chkAnioMes.Location = New System.Drawing.Point(159, 119)
        Me.chkAnioMes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkAnioMes.MenuManager = Me.RibbonControl
        Me.chkAnioMes.Name = "chkAnioMes"
        Me.chkAnioMes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.chkAnioMes.Size = New System.Drawing.Size(463, 18)
        Me.chkAnioMes.StyleController = Me.LayoutControl1
        Me.chkAnioMes.TabIndex = 8
        '
        'CTRLAnioBase
        '
        Me.CTRLAnioBase.Location = New System.Drawing.Point(105, 217)
        Me.CTRLAnioBase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CTRLAnioBase.MenuManager = Me.RibbonControl
        Me.CTRLAnioBase.Name = "CTRLAnioBase"
        Me.CTRLAnioBase.Size = New System.Drawing.Size(216, 18)
        Me.CTRLAnioBase.StyleController = Me.LayoutControl1
        ToolTipTitleItem13.Text = "Año Base"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Año Base para indicar que el Objeto que Instancia el Formulario, tiene su propia " &
    "Validación"
        ToolTipTitleItem14.LeftIndent = 6
        ToolTipTitleItem14.Text = "[EOS]"
        SuperToolTip7.Items.Add(ToolTipTitleItem13)
        SuperToolTip7.Items.Add(ToolTipItem7)
        SuperToolTip7.Items.Add(ToolTipSeparatorItem7)
        SuperToolTip7.Items.Add(ToolTipTitleItem14)
        Me.CTRLAnioBase.SuperTip = SuperToolTip7
        Me.CTRLAnioBase.TabIndex = 12
        '
        'CTRLMesBase
        '
        Me.CTRLMesBase.Location = New System.Drawing.Point(136, 93)
        Me.CTRLMesBase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CTRLMesBase.MenuManager = Me.RibbonControl
        Me.CTRLMesBase.Name = "CTRLMesBase"
        Me.CTRLMesBase.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.CTRLMesBase.Size = New System.Drawing.Size(482, 18)
        Me.CTRLMesBase.StyleController = Me.LayoutControl1
        Me.CTRLMesBase.TabIndex = 7
        '
        'CTRLDirectorioSalidaTimbresFiscales
        '
        Me.CTRLDirectorioSalidaTimbresFiscales.Location = New System.Drawing.Point(147, 67)
        Me.CTRLDirectorioSalidaTimbresFiscales.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CTRLDirectorioSalidaTimbresFiscales.MenuManager = Me.RibbonControl
        Me.CTRLDirectorioSalidaTimbresFiscales.Name = "CTRLDirectorioSalidaTimbresFiscales"
        Me.CTRLDirectorioSalidaTimbresFiscales.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.CTRLDirectorioSalidaTimbresFiscales.Size = New System.Drawing.Size(473, 18)
        Me.CTRLDirectorioSalidaTimbresFiscales.StyleController = Me.LayoutControl1
        Me.CTRLDirectorioSalidaTimbresFiscales.TabIndex = 6
        '
        'chkMontoBase
        '
        Me.chkMontoBase.Location = New System.Drawing.Point(63, 41)
        Me.chkMontoBase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkMontoBase.MenuManager = Me.RibbonControl
        Me.chkMontoBase.Name = "chkMontoBase"
        Me.chkMontoBase.Size = New System.Drawing.Size(133, 18)
        Me.chkMontoBase.StyleController = Me.LayoutControl1
        ToolTipTitleItem15.Text = "Monto Base al Leer"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Indique la Cadena del Numero del banco que tendra el detalle, lo amerita"
        ToolTipTitleItem16.LeftIndent = 6
        ToolTipTitleItem16.Text = "[EOS]"
        SuperToolTip8.Items.Add(ToolTipTitleItem15)
        SuperToolTip8.Items.Add(ToolTipItem8)
        SuperToolTip8.Items.Add(ToolTipSeparatorItem8)
        SuperToolTip8.Items.Add(ToolTipTitleItem16)
        Me.chkMontoBase.SuperTip = SuperToolTip8
        Me.chkMontoBase.TabIndex = 5
        '
        'chkSubCuenta
        '
        Me.chkSubCuenta.Location = New System.Drawing.Point(307, 203)
        Me.chkSubCuenta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkSubCuenta.MenuManager = Me.RibbonControl
        Me.chkSubCuenta.Name = "chkSubCuenta"
        Me.chkSubCuenta.Properties.Caption = "Mantener al Agregar la Sub-Cuenta"
        Me.chkSubCuenta.Size = New System.Drawing.Size(288, 17)
        Me.chkSubCuenta.StyleController = Me.LayoutControl1
        Me.chkSubCuenta.TabIndex = 14
        '
        'chkNumeroOrden
        '
        Me.chkNumeroOrden.Location = New System.Drawing.Point(133, 12)
        Me.chkNumeroOrden.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkNumeroOrden.MenuManager = Me.RibbonControl
        Me.chkNumeroOrden.Name = "chkNumeroOrden"
        Me.chkNumeroOrden.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.chkNumeroOrden.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.chkNumeroOrden.Size = New System.Drawing.Size(74, 18)
        Me.chkNumeroOrden.StyleController = Me.LayoutControl1
        ToolTipTitleItem17.Text = "Número de Orden"
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "Número de Orden para la Construcción del Layout como Leyenda"
        ToolTipTitleItem18.LeftIndent = 6
        ToolTipTitleItem18.Text = "[EOS]"
        SuperToolTip9.Items.Add(ToolTipTitleItem17)
        SuperToolTip9.Items.Add(ToolTipItem9)
        SuperToolTip9.Items.Add(ToolTipSeparatorItem9)
        SuperToolTip9.Items.Add(ToolTipTitleItem18)
        Me.chkNumeroOrden.SuperTip = SuperToolTip9
        Me.chkNumeroOrden.TabIndex = 4
        '
        'chkSaltarCeros
        '
        Me.chkSaltarCeros.Location = New System.Drawing.Point(12, 243)
        Me.chkSaltarCeros.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkSaltarCeros.MenuManager = Me.RibbonControl
        Me.chkSaltarCeros.Name = "chkSaltarCeros"
        Me.chkSaltarCeros.Properties.Caption = "Mantener Folios Cero en el Layout"
        Me.chkSaltarCeros.Size = New System.Drawing.Size(293, 17)
        Me.chkSaltarCeros.StyleController = Me.LayoutControl1
        Me.chkSaltarCeros.TabIndex = 13
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem37, Me.LayoutControlItem10, Me.LayoutControlItem14, Me.LayoutControlItem15, Me.LayoutControlItem11, Me.LayoutControlItem9, Me.LayoutControlItem5, Me.LayoutControlItem23, Me.LayoutControlItem24, Me.LayoutControlItem25, Me.LayoutControlItem26, Me.LayoutControlItem27, Me.LayoutControlItem28, Me.LayoutControlItem13, Me.LayoutControlItem35, Me.SimpleSeparator1, Me.SimpleSeparator2, Me.SimpleSeparator3, Me.SimpleSeparator4, Me.SimpleSeparator5, Me.LayoutControlItem17, Me.LayoutControlItem18, Me.LayoutControlItem19, Me.LayoutControlItem20, Me.LayoutControlItem21, Me.LayoutControlItem22, Me.LayoutControlItem16, Me.LayoutControlItem3, Me.LayoutControlItem12, Me.LayoutControlItem2})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.OptionsItemText.TextToControlDistance = 2
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(726, 377)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem37
        '
        Me.LayoutControlItem37.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem37.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.LayoutControlItem37.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem37.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem37.Control = Me.chkNumeroOrden
        Me.LayoutControlItem37.CustomizationFormText = "Leyenda "
        Me.LayoutControlItem37.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem37.Name = "LayoutControlItem37"
        Me.LayoutControlItem37.Size = New System.Drawing.Size(214, 29)
        Me.LayoutControlItem37.Text = "Leyenda "
        Me.LayoutControlItem37.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem37.TextSize = New System.Drawing.Size(116, 17)
        Me.LayoutControlItem37.TextToControlDistance = 5
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem10.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.LayoutControlItem10.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem10.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem10.Control = Me.chkMontoBase
        Me.LayoutControlItem10.CustomizationFormText = "Número de Orden"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 29)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(214, 26)
        Me.LayoutControlItem10.Text = "Número de Orden"
        Me.LayoutControlItem10.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(46, 17)
        Me.LayoutControlItem10.TextToControlDistance = 5
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.CTRLDirectorioSalidaTimbresFiscales
        Me.LayoutControlItem14.CustomizationFormText = "Monto Base al Leer"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(0, 55)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(706, 26)
        Me.LayoutControlItem14.Text = "Monto Base al Leer"
        Me.LayoutControlItem14.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(130, 16)
        Me.LayoutControlItem14.TextToControlDistance = 5
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.CTRLMesBase
        Me.LayoutControlItem15.CustomizationFormText = "Número de Orden para Leyenda"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(0, 81)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(706, 26)
        Me.LayoutControlItem15.Text = "Número de Orden para Leyenda"
        Me.LayoutControlItem15.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(119, 16)
        Me.LayoutControlItem15.TextToControlDistance = 5
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem11.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.LayoutControlItem11.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem11.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem11.Control = Me.chkAnioMes
        Me.LayoutControlItem11.CustomizationFormText = "Validación de Facturas Manual ie."
        Me.LayoutControlItem11.Location = New System.Drawing.Point(0, 107)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(706, 26)
        Me.LayoutControlItem11.Text = "Validación de Facturas Manual ie."
        Me.LayoutControlItem11.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(142, 17)
        Me.LayoutControlItem11.TextToControlDistance = 5
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.CTRLDirectorioSalida
        Me.LayoutControlItem9.CustomizationFormText = "LayoutControlItem9"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 133)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(706, 24)
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.CTRLDirectorioSalidaFIEL
        Me.LayoutControlItem5.CustomizationFormText = "LayoutControlItem5"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 157)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(352, 24)
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'LayoutControlItem23
        '
        Me.LayoutControlItem23.Control = Me.chkBanco
        Me.LayoutControlItem23.CustomizationFormText = "LayoutControlItem23"
        Me.LayoutControlItem23.Location = New System.Drawing.Point(0, 181)
        Me.LayoutControlItem23.Name = "LayoutControlItem23"
        Me.LayoutControlItem23.Size = New System.Drawing.Size(352, 24)
        Me.LayoutControlItem23.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem23.TextVisible = False
        '
        'LayoutControlItem24
        '
        Me.LayoutControlItem24.Control = Me.CTRLAnioBase
        Me.LayoutControlItem24.CustomizationFormText = "Control de Mes de la Cuenta"
        Me.LayoutControlItem24.Location = New System.Drawing.Point(0, 205)
        Me.LayoutControlItem24.Name = "LayoutControlItem24"
        Me.LayoutControlItem24.Size = New System.Drawing.Size(356, 26)
        Me.LayoutControlItem24.Text = "Control de Mes de la Cuenta"
        Me.LayoutControlItem24.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem24.TextSize = New System.Drawing.Size(88, 16)
        Me.LayoutControlItem24.TextToControlDistance = 5
        '
        'LayoutControlItem25
        '
        Me.LayoutControlItem25.Control = Me.chkSubCuenta
        Me.LayoutControlItem25.CustomizationFormText = "LayoutControlItem25"
        Me.LayoutControlItem25.Location = New System.Drawing.Point(356, 231)
        Me.LayoutControlItem25.Name = "LayoutControlItem25"
        Me.LayoutControlItem25.Size = New System.Drawing.Size(350, 24)
        Me.LayoutControlItem25.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem25.TextVisible = False
        '
        'LayoutControlItem26
        '
        Me.LayoutControlItem26.Control = Me.chkSaltarCeros
        Me.LayoutControlItem26.CustomizationFormText = "LayoutControlItem26"
        Me.LayoutControlItem26.Location = New System.Drawing.Point(0, 231)
        Me.LayoutControlItem26.Name = "LayoutControlItem26"
        Me.LayoutControlItem26.Size = New System.Drawing.Size(356, 24)
        Me.LayoutControlItem26.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem26.TextVisible = False
        '
        'LayoutControlItem27
        '
        Me.LayoutControlItem27.Control = Me.CTRLBancoBaseLeyenda
        Me.LayoutControlItem27.CustomizationFormText = "Tipo de Cambio"
        Me.LayoutControlItem27.Location = New System.Drawing.Point(0, 279)
        Me.LayoutControlItem27.Name = "LayoutControlItem27"
        Me.LayoutControlItem27.Size = New System.Drawing.Size(356, 26)
        Me.LayoutControlItem27.Text = "Tipo de Cambio"
        Me.LayoutControlItem27.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem27.TextSize = New System.Drawing.Size(202, 16)
        Me.LayoutControlItem27.TextToControlDistance = 5
        '
        'LayoutControlItem28
        '
        Me.LayoutControlItem28.Control = Me.CTRLNumeroOrdenTC
        Me.LayoutControlItem28.CustomizationFormText = "Número de Orden para el TC"
        Me.LayoutControlItem28.Location = New System.Drawing.Point(356, 279)
        Me.LayoutControlItem28.Name = "LayoutControlItem28"
        Me.LayoutControlItem28.Size = New System.Drawing.Size(350, 26)
        Me.LayoutControlItem28.Text = "Número de Orden para el TC"
        Me.LayoutControlItem28.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem28.TextSize = New System.Drawing.Size(248, 16)
        Me.LayoutControlItem28.TextToControlDistance = 5
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.CTRLNumeroOrden
        Me.LayoutControlItem13.CustomizationFormText = "Monto Base para la Leyenda"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(0, 305)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(253, 26)
        Me.LayoutControlItem13.Text = "Monto Base para la Leyenda"
        Me.LayoutControlItem13.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(180, 16)
        Me.LayoutControlItem13.TextToControlDistance = 5
        '
        'LayoutControlItem35
        '
        Me.LayoutControlItem35.Control = Me.CTRLMontoBaseLeyenda
        Me.LayoutControlItem35.CustomizationFormText = "Número de Orden para el Realizar los Pagos"
        Me.LayoutControlItem35.Location = New System.Drawing.Point(382, 305)
        Me.LayoutControlItem35.Name = "LayoutControlItem35"
        Me.LayoutControlItem35.Size = New System.Drawing.Size(297, 26)
        Me.LayoutControlItem35.Text = "Número de Orden para el Realizar los Pagos"
        Me.LayoutControlItem35.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem35.TextSize = New System.Drawing.Size(226, 16)
        Me.LayoutControlItem35.TextToControlDistance = 5
        '
        'SimpleSeparator1
        '
        Me.SimpleSeparator1.AllowHotTrack = False
        Me.SimpleSeparator1.CustomizationFormText = "SimpleSeparator1"
        Me.SimpleSeparator1.Location = New System.Drawing.Point(459, 0)
        Me.SimpleSeparator1.Name = "SimpleSeparator1"
        Me.SimpleSeparator1.Size = New System.Drawing.Size(247, 29)
        '
        'SimpleSeparator2
        '
        Me.SimpleSeparator2.AllowHotTrack = False
        Me.SimpleSeparator2.CustomizationFormText = "SimpleSeparator2"
        Me.SimpleSeparator2.Location = New System.Drawing.Point(467, 29)
        Me.SimpleSeparator2.Name = "SimpleSeparator2"
        Me.SimpleSeparator2.Size = New System.Drawing.Size(239, 26)
        '
        'SimpleSeparator3
        '
        Me.SimpleSeparator3.AllowHotTrack = False
        Me.SimpleSeparator3.CustomizationFormText = "SimpleSeparator3"
        Me.SimpleSeparator3.Location = New System.Drawing.Point(548, 205)
        Me.SimpleSeparator3.Name = "SimpleSeparator3"
        Me.SimpleSeparator3.Size = New System.Drawing.Size(158, 26)
        '
        'SimpleSeparator4
        '
        Me.SimpleSeparator4.AllowHotTrack = False
        Me.SimpleSeparator4.CustomizationFormText = "SimpleSeparator4"
        Me.SimpleSeparator4.Location = New System.Drawing.Point(253, 305)
        Me.SimpleSeparator4.Name = "SimpleSeparator4"
        Me.SimpleSeparator4.Size = New System.Drawing.Size(129, 26)
        '
        'SimpleSeparator5
        '
        Me.SimpleSeparator5.AllowHotTrack = False
        Me.SimpleSeparator5.CustomizationFormText = "SimpleSeparator5"
        Me.SimpleSeparator5.Location = New System.Drawing.Point(679, 305)
        Me.SimpleSeparator5.Name = "SimpleSeparator5"
        Me.SimpleSeparator5.Size = New System.Drawing.Size(27, 26)
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.Control = Me.chkCuenta
        Me.LayoutControlItem17.CustomizationFormText = "LayoutControlItem17"
        Me.LayoutControlItem17.Location = New System.Drawing.Point(352, 157)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(354, 24)
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem17.TextVisible = False
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.Control = Me.chkMoneda
        Me.LayoutControlItem18.CustomizationFormText = "LayoutControlItem18"
        Me.LayoutControlItem18.Location = New System.Drawing.Point(352, 181)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(354, 24)
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem18.TextVisible = False
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.Control = Me.cbMoneda
        Me.LayoutControlItem19.CustomizationFormText = ""
        Me.LayoutControlItem19.Location = New System.Drawing.Point(214, 29)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(253, 26)
        Me.LayoutControlItem19.Text = ""
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(185, 16)
        '
        'LayoutControlItem20
        '
        Me.LayoutControlItem20.Control = Me.chkTipoCambio
        Me.LayoutControlItem20.CustomizationFormText = "LayoutControlItem20"
        Me.LayoutControlItem20.Location = New System.Drawing.Point(356, 205)
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Size = New System.Drawing.Size(192, 26)
        Me.LayoutControlItem20.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem20.TextVisible = False
        '
        'LayoutControlItem21
        '
        Me.LayoutControlItem21.CustomizationFormText = "LayoutControlItem21"
        Me.LayoutControlItem21.Location = New System.Drawing.Point(253, 331)
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Size = New System.Drawing.Size(128, 26)
        Me.LayoutControlItem21.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem21.TextVisible = False
        '
        'LayoutControlItem22
        '
        Me.LayoutControlItem22.Control = Me.txtTipoCambio
        Me.LayoutControlItem22.CustomizationFormText = ""
        Me.LayoutControlItem22.Location = New System.Drawing.Point(0, 331)
        Me.LayoutControlItem22.Name = "LayoutControlItem22"
        Me.LayoutControlItem22.Size = New System.Drawing.Size(253, 26)
        Me.LayoutControlItem22.Text = ""
        Me.LayoutControlItem22.TextSize = New System.Drawing.Size(185, 16)
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.Control = Me.chkTotalPagado
        Me.LayoutControlItem16.Location = New System.Drawing.Point(0, 255)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(356, 24)
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem16.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.chkFacturasManuales
        Me.LayoutControlItem3.Location = New System.Drawing.Point(356, 255)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(350, 24)
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.chkSaltarLineas
        Me.LayoutControlItem12.Location = New System.Drawing.Point(381, 331)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(325, 26)
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.Button1
        Me.LayoutControlItem2.Location = New System.Drawing.Point(214, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(245, 29)
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextVisible = False
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Controls.Add(Me.GridControl1)
        Me.XtraTabPage2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.PageVisible = False
        Me.XtraTabPage2.Size = New System.Drawing.Size(903, 482)
        Me.XtraTabPage2.Text = "Reportes del Sistema"
        '
        'GridControl1
        '
        Me.GridControl1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 0)
        Me.GridControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RowHeadersWidth = 51
        Me.GridControl1.Size = New System.Drawing.Size(753, 402)
        Me.GridControl1.TabIndex = 0
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.LayoutControl2)
        Me.XtraTabPage1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(903, 482)
        Me.XtraTabPage1.Text = "Avanzado"
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.SimpleButton1)
        Me.LayoutControl2.Controls.Add(Me.CTRLSQLDatabaseConnectionXtraUserControl)
        Me.LayoutControl2.Controls.Add(Me.LabelControl1)
        Me.LayoutControl2.Controls.Add(Me.CTRLCustomPassword)
        Me.LayoutControl2.Controls.Add(Me.SimpleButton3)
        Me.LayoutControl2.Controls.Add(Me.CTRLCustomUserName)
        Me.LayoutControl2.Controls.Add(Me.SimpleButton2)
        Me.LayoutControl2.Controls.Add(Me.SimpleButton4)
        Me.LayoutControl2.Controls.Add(Me.SimpleButton5)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(757, 259, 394, 350)
        Me.LayoutControl2.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl2.Root = Me.LayoutControlGroup2
        Me.LayoutControl2.Size = New System.Drawing.Size(753, 402)
        Me.LayoutControl2.TabIndex = 0
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Location = New System.Drawing.Point(536, 62)
        Me.SimpleButton1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(82, 23)
        Me.SimpleButton1.StyleController = Me.LayoutControl2
        ToolTipTitleItem19.Text = "Recompilar"
        ToolTipItem10.LeftIndent = 6
        ToolTipItem10.Text = "La Información que Contiene la Base de Datos, se Actualizan a su Dia, Lo Amerita" &
    "."
        ToolTipTitleItem20.LeftIndent = 6
        ToolTipTitleItem20.Text = "[EOS]"
        SuperToolTip10.Items.Add(ToolTipTitleItem19)
        SuperToolTip10.Items.Add(ToolTipItem10)
        SuperToolTip10.Items.Add(ToolTipSeparatorItem10)
        SuperToolTip10.Items.Add(ToolTipTitleItem20)
        Me.SimpleButton1.SuperTip = SuperToolTip10
        Me.SimpleButton1.TabIndex = 25
        Me.SimpleButton1.Text = "Recompilar"
        '
        'CTRLSQLDatabaseConnectionXtraUserControl
        '
        Me.CTRLSQLDatabaseConnectionXtraUserControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        ConnectionInfo1.Database = String.Empty
        ConnectionInfo1.DatabaseType = CLS_DatabaseConnectionInfo.eDatabaseType.SQLServer
        ConnectionInfo1.Id = 0
        ConnectionInfo1.Password = String.Empty
        ConnectionInfo1.ProgramName = String.Empty
        ConnectionInfo1.ProgramSectionName = String.Empty
        ConnectionInfo1.Server = String.Empty
        ConnectionInfo1.UserName = String.Empty
        Me.CTRLSQLDatabaseConnectionXtraUserControl.ConnectionInfo = ConnectionInfo1
        Me.CTRLSQLDatabaseConnectionXtraUserControl.Cursor = System.Windows.Forms.Cursors.Default
        Me.CTRLSQLDatabaseConnectionXtraUserControl.Location = New System.Drawing.Point(12, 105)
        Me.CTRLSQLDatabaseConnectionXtraUserControl.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.CTRLSQLDatabaseConnectionXtraUserControl.Name = "CTRLSQLDatabaseConnectionXtraUserControl"
        Me.CTRLSQLDatabaseConnectionXtraUserControl.ShowGeneralInfoGroup = False
        Me.CTRLSQLDatabaseConnectionXtraUserControl.Size = New System.Drawing.Size(608, 167)
        Me.CTRLSQLDatabaseConnectionXtraUserControl.StatusBar = Nothing
        Me.CTRLSQLDatabaseConnectionXtraUserControl.TabIndex = 24
        '
        'LabelControl1
        '
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl1.Location = New System.Drawing.Point(12, 12)
        Me.LabelControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(523, 68)
        Me.LabelControl1.StyleController = Me.LayoutControl2
        Me.LabelControl1.TabIndex = 15
        Me.LabelControl1.Text = resources.GetString("LabelControl1.Text")
        '
        'CTRLCustomPassword
        '
        Me.CTRLCustomPassword.Location = New System.Drawing.Point(161, 298)
        Me.CTRLCustomPassword.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CTRLCustomPassword.MenuManager = Me.RibbonControl
        Me.CTRLCustomPassword.Name = "CTRLCustomPassword"
        Me.CTRLCustomPassword.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CTRLCustomPassword.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.CTRLCustomPassword.Size = New System.Drawing.Size(88, 18)
        Me.CTRLCustomPassword.StyleController = Me.LayoutControl2
        Me.CTRLCustomPassword.TabIndex = 13
        '
        'SimpleButton3
        '
        Me.SimpleButton3.Location = New System.Drawing.Point(253, 277)
        Me.SimpleButton3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SimpleButton3.Name = "SimpleButton3"
        Me.SimpleButton3.Size = New System.Drawing.Size(73, 23)
        Me.SimpleButton3.StyleController = Me.LayoutControl2
        Me.SimpleButton3.TabIndex = 12
        Me.SimpleButton3.Text = "Password:"
        '
        'CTRLCustomUserName
        '
        Me.CTRLCustomUserName.Location = New System.Drawing.Point(133, 277)
        Me.CTRLCustomUserName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CTRLCustomUserName.MenuManager = Me.RibbonControl
        Me.CTRLCustomUserName.Name = "CTRLCustomUserName"
        Me.CTRLCustomUserName.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CTRLCustomUserName.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.CTRLCustomUserName.Size = New System.Drawing.Size(116, 18)
        Me.CTRLCustomUserName.StyleController = Me.LayoutControl2
        ToolTipTitleItem21.Text = "User Name"
        ToolTipItem11.LeftIndent = 6
        ToolTipItem11.Text = "User Name the Connection the Database"
        ToolTipTitleItem22.LeftIndent = 6
        ToolTipTitleItem22.Text = "[EOS]"
        SuperToolTip11.Items.Add(ToolTipTitleItem21)
        SuperToolTip11.Items.Add(ToolTipItem11)
        SuperToolTip11.Items.Add(ToolTipSeparatorItem11)
        SuperToolTip11.Items.Add(ToolTipTitleItem22)
        Me.CTRLCustomUserName.SuperTip = SuperToolTip11
        Me.CTRLCustomUserName.TabIndex = 11
        '
        'SimpleButton2
        '
        Me.SimpleButton2.Location = New System.Drawing.Point(536, 36)
        Me.SimpleButton2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SimpleButton2.Name = "SimpleButton2"
        Me.SimpleButton2.Size = New System.Drawing.Size(82, 23)
        Me.SimpleButton2.StyleController = Me.LayoutControl2
        ToolTipTitleItem23.Text = "Probar"
        ToolTipItem12.LeftIndent = 6
        ToolTipItem12.Text = "Probar que la Base de Datos es Viable, Continene la Información Necesaria para l" &
    "a Creación de Lotes"
        ToolTipTitleItem24.LeftIndent = 6
        ToolTipTitleItem24.Text = "[EOS]"
        SuperToolTip12.Items.Add(ToolTipTitleItem23)
        SuperToolTip12.Items.Add(ToolTipItem12)
        SuperToolTip12.Items.Add(ToolTipSeparatorItem12)
        SuperToolTip12.Items.Add(ToolTipTitleItem24)
        Me.SimpleButton2.SuperTip = SuperToolTip12
        Me.SimpleButton2.TabIndex = 5
        Me.SimpleButton2.Text = "Probar"
        '
        'SimpleButton4
        '
        Me.SimpleButton4.Location = New System.Drawing.Point(253, 303)
        Me.SimpleButton4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SimpleButton4.Name = "SimpleButton4"
        Me.SimpleButton4.Size = New System.Drawing.Size(73, 23)
        Me.SimpleButton4.StyleController = Me.LayoutControl2
        Me.SimpleButton4.TabIndex = 14
        Me.SimpleButton4.Text = "Password:"
        '
        'SimpleButton5
        '
        Me.SimpleButton5.Location = New System.Drawing.Point(536, 10)
        Me.SimpleButton5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SimpleButton5.Name = "SimpleButton5"
        Me.SimpleButton5.Size = New System.Drawing.Size(82, 23)
        Me.SimpleButton5.StyleController = Me.LayoutControl2
        ToolTipTitleItem25.Text = ""
        ToolTipItem13.LeftIndent = 6
        ToolTipItem13.Text = ""
        ToolTipTitleItem26.LeftIndent = 6
        ToolTipTitleItem26.Text = "[EOS]"
        SuperToolTip13.Items.Add(ToolTipTitleItem25)
        SuperToolTip13.Items.Add(ToolTipItem13)
        SuperToolTip13.Items.Add(ToolTipSeparatorItem13)
        SuperToolTip13.Items.Add(ToolTipTitleItem26)
        Me.SimpleButton5.SuperTip = SuperToolTip13
        Me.SimpleButton5.TabIndex = 6
        Me.SimpleButton5.Text = ""
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.SimpleLabelItem1, Me.LayoutControlItem30, Me.LayoutControlItem31, Me.LayoutControlItem32, Me.LayoutControlItem33, Me.LayoutControlItem34, Me.SimpleSeparator6, Me.SimpleSeparator7, Me.LayoutControlItem39, Me.LayoutControlItem40, Me.LayoutControlItem41, Me.LayoutControlItem42})
        Me.LayoutControlGroup2.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup2.OptionsItemText.TextToControlDistance = 2
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(753, 402)
        Me.LayoutControlGroup2.TextVisible = False
        '
        'SimpleLabelItem1
        '
        Me.SimpleLabelItem1.AllowHotTrack = False
        Me.SimpleLabelItem1.AppearanceItemCaption.BackColor = System.Drawing.Color.LightGray
        Me.SimpleLabelItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SimpleLabelItem1.AppearanceItemCaption.Options.UseBackColor = True
        Me.SimpleLabelItem1.AppearanceItemCaption.Options.UseFont = True
        Me.SimpleLabelItem1.AppearanceItemCaption.Options.UseTextOptions = True
        Me.SimpleLabelItem1.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.SimpleLabelItem1.CustomizationFormText = "Profugo Base de Datos -> SQL"
        Me.SimpleLabelItem1.Location = New System.Drawing.Point(0, 297)
        Me.SimpleLabelItem1.Name = "SimpleLabelItem1"
        Me.SimpleLabelItem1.Size = New System.Drawing.Size(733, 23)
        Me.SimpleLabelItem1.Text = "Profugo Base de Datos -> SQL"
        Me.SimpleLabelItem1.TextSize = New System.Drawing.Size(226, 19)
        '
        'LayoutControlItem30
        '
        Me.LayoutControlItem30.Control = Me.CTRLCustomUserName
        Me.LayoutControlItem30.CustomizationFormText = "Usuario"
        Me.LayoutControlItem30.Location = New System.Drawing.Point(0, 320)
        Me.LayoutControlItem30.Name = "LayoutControlItem30"
        Me.LayoutControlItem30.Size = New System.Drawing.Size(291, 26)
        Me.LayoutControlItem30.Text = "Usuario"
        Me.LayoutControlItem30.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem30.TextSize = New System.Drawing.Size(143, 16)
        Me.LayoutControlItem30.TextToControlDistance = 5
        '
        'LayoutControlItem31
        '
        Me.LayoutControlItem31.Control = Me.SimpleButton3
        Me.LayoutControlItem31.CustomizationFormText = "LayoutControlItem31"
        Me.LayoutControlItem31.Location = New System.Drawing.Point(291, 320)
        Me.LayoutControlItem31.Name = "LayoutControlItem31"
        Me.LayoutControlItem31.Size = New System.Drawing.Size(92, 31)
        Me.LayoutControlItem31.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem31.TextVisible = False
        '
        'LayoutControlItem32
        '
        Me.LayoutControlItem32.Control = Me.CTRLCustomPassword
        Me.LayoutControlItem32.CustomizationFormText = "Password"
        Me.LayoutControlItem32.Location = New System.Drawing.Point(0, 346)
        Me.LayoutControlItem32.Name = "LayoutControlItem32"
        Me.LayoutControlItem32.Size = New System.Drawing.Size(291, 36)
        Me.LayoutControlItem32.Text = "Password"
        Me.LayoutControlItem32.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem32.TextSize = New System.Drawing.Size(176, 16)
        Me.LayoutControlItem32.TextToControlDistance = 5
        '
        'LayoutControlItem33
        '
        Me.LayoutControlItem33.Control = Me.SimpleButton4
        Me.LayoutControlItem33.CustomizationFormText = "LayoutControlItem33"
        Me.LayoutControlItem33.Location = New System.Drawing.Point(291, 351)
        Me.LayoutControlItem33.Name = "LayoutControlItem33"
        Me.LayoutControlItem33.Size = New System.Drawing.Size(92, 31)
        Me.LayoutControlItem33.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem33.TextVisible = False
        '
        'LayoutControlItem34
        '
        Me.LayoutControlItem34.Control = Me.CTRLSQLDatabaseConnectionXtraUserControl
        Me.LayoutControlItem34.CustomizationFormText = "LayoutControlItem34"
        Me.LayoutControlItem34.Location = New System.Drawing.Point(0, 93)
        Me.LayoutControlItem34.Name = "LayoutControlItem34"
        Me.LayoutControlItem34.Size = New System.Drawing.Size(733, 204)
        Me.LayoutControlItem34.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem34.TextVisible = False
        '
        'SimpleSeparator6
        '
        Me.SimpleSeparator6.AllowHotTrack = False
        Me.SimpleSeparator6.CustomizationFormText = "SimpleSeparator6"
        Me.SimpleSeparator6.Location = New System.Drawing.Point(383, 351)
        Me.SimpleSeparator6.Name = "SimpleSeparator6"
        Me.SimpleSeparator6.Size = New System.Drawing.Size(350, 31)
        '
        'SimpleSeparator7
        '
        Me.SimpleSeparator7.AllowHotTrack = False
        Me.SimpleSeparator7.CustomizationFormText = "SimpleSeparator7"
        Me.SimpleSeparator7.Location = New System.Drawing.Point(383, 320)
        Me.SimpleSeparator7.Name = "SimpleSeparator7"
        Me.SimpleSeparator7.Size = New System.Drawing.Size(350, 31)
        '
        'LayoutControlItem39
        '
        Me.LayoutControlItem39.Control = Me.SimpleButton5
        Me.LayoutControlItem39.CustomizationFormText = "LayoutControlItem39"
        Me.LayoutControlItem39.Location = New System.Drawing.Point(631, 0)
        Me.LayoutControlItem39.Name = "LayoutControlItem39"
        Me.LayoutControlItem39.Size = New System.Drawing.Size(102, 31)
        Me.LayoutControlItem39.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem39.TextVisible = False
        '
        'LayoutControlItem40
        '
        Me.LayoutControlItem40.Control = Me.LabelControl1
        Me.LayoutControlItem40.CustomizationFormText = resources.GetString("LayoutControlItem40.CustomizationFormText")
        Me.LayoutControlItem40.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem40.MaxSize = New System.Drawing.Size(0, 85)
        Me.LayoutControlItem40.MinSize = New System.Drawing.Size(471, 85)
        Me.LayoutControlItem40.Name = "LayoutControlItem40"
        Me.LayoutControlItem40.Size = New System.Drawing.Size(631, 93)
        Me.LayoutControlItem40.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem40.Text = resources.GetString("LayoutControlItem40.Text")
        Me.LayoutControlItem40.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem40.TextVisible = False
        '
        'LayoutControlItem41
        '
        Me.LayoutControlItem41.Control = Me.SimpleButton2
        Me.LayoutControlItem41.CustomizationFormText = "LayoutControlItem41"
        Me.LayoutControlItem41.Location = New System.Drawing.Point(631, 31)
        Me.LayoutControlItem41.Name = "LayoutControlItem41"
        Me.LayoutControlItem41.Size = New System.Drawing.Size(102, 31)
        Me.LayoutControlItem41.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem41.TextVisible = False
        '
        'LayoutControlItem42
        '
        Me.LayoutControlItem42.Control = Me.SimpleButton1
        Me.LayoutControlItem42.CustomizationFormText = "LayoutControlItem42"
        Me.LayoutControlItem42.Location = New System.Drawing.Point(631, 62)
        Me.LayoutControlItem42.Name = "LayoutControlItem42"
        Me.LayoutControlItem42.Size = New System.Drawing.Size(102, 31)
        Me.LayoutControlItem42.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem42.TextVisible = False
        '
        'RootLayout1
        '
        Me.RootLayout1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RootLayout1.Location = New System.Drawing.Point(0, 0)
        Me.RootLayout1.Name = "RootLayout1"
        Me.RootLayout1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(847, 402, 250, 350)
        Me.RootLayout1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.RootLayout1.Root = Me.LayoutControlGroup3
        Me.RootLayout1.Size = New System.Drawing.Size(776, 346)
        Me.RootLayout1.TabIndex = 0
        Me.RootLayout1.Text = "RootLayout1"
        '
        'LayoutControlGroup3
        '
        Me.LayoutControlGroup3.CustomizationFormText = "LayoutControlGroup3"
        Me.LayoutControlGroup3.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup3.GroupBordersVisible = False
        Me.LayoutControlGroup3.Name = "LayoutControlGroup3"
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(776, 346)
        Me.LayoutControlGroup3.TextVisible = False
        '
        'xFEC640110
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.ClientSize = New System.Drawing.Size(903, 660)
        Me.IconOptions.Icon = CType(resources.GetObject("xFEC640110.IconOptions.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.Name = "xFEC640110"
        Me.Text = "Ver Pólizas del Sistema Fijas"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.xtpGeneral.ResumeLayout(False)
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.chkSaltarLineas.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFacturasManuales.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTotalPagado.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTipoCambio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTipoCambio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbMoneda.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMoneda.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCuenta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CTRLMontoBaseLeyenda.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CTRLNumeroOrden.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CTRLNumeroOrdenTC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CTRLBancoBaseLeyenda.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBanco.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CTRLDirectorioSalidaFIEL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CTRLDirectorioSalida.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAnioMes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CTRLAnioBase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CTRLMesBase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CTRLDirectorioSalidaTimbresFiscales.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMontoBase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubCuenta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNumeroOrden.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSaltarCeros.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem37, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPage2.ResumeLayout(False)
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPage1.ResumeLayout(False)
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.CTRLCustomPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CTRLCustomUserName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleLabelItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem39, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem40, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem41, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem42, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RootLayout1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageCollection2 As DevExpress.Utils.ImageCollection
    Friend WithEvents DefaultLookAndFeel As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents RibbonPageGroup1Lote As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup2LoteEjecucion As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButton As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents xtpGeneral As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents chkSaltarLineas As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkFacturasManuales As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkTotalPagado As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtTipoCambio As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents chkTipoCambio As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cbMoneda As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents chkMoneda As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCuenta As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CTRLMontoBaseLeyenda As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents CTRLNumeroOrden As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents CTRLNumeroOrdenTC As DevExpress.XtraEditors.TextEdit
    Friend WithEvents CTRLBancoBaseLeyenda As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkBanco As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CTRLDirectorioSalidaFIEL As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CTRLDirectorioSalida As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAnioMes As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents CTRLAnioBase As DevExpress.XtraEditors.TextEdit
    Friend WithEvents CTRLMesBase As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents CTRLDirectorioSalidaTimbresFiscales As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents chkMontoBase As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkSubCuenta As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkNumeroOrden As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents chkSaltarCeros As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents GridControl1 As System.Windows.Forms.DataGridView
    Friend WithEvents LayoutControl2 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents CTRLSQLDatabaseConnectionXtraUserControl As LORVAVEX.MINETRA.WinForms.CTRL_SQLDatabaseConnectionXtraUserControl
    Friend WithEvents CTRLCustomPassword As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents CTRLCustomUserName As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents SimpleButton4 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton5 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem41 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem42 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents RootLayout1 As DevExpress.XtraLayout.LayoutControl
End Class
