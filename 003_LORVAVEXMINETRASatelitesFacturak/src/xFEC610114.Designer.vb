Partial Class xFEC610114
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC610114))
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem32 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem31 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem37 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem34 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem36 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem35 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem41 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem38 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem39 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem40 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem45 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem42 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip11 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem43 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem44 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem49 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem46 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip12 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem47 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem48 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem53 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem50 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip13 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem55 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem56 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem57 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem58 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip17 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem71 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem72 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem75 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem73 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip14 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem59 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem60 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem61 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem62 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip15 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem63 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem64 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem65 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem66 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip16 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem67 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem68 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem69 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem70 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip21 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem85 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem14 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem26 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
	Me.LargeImageCollection=New DevExpress.Utils.ImageCollection(Me.components)
	Me.DefaultLookAndFeel1=New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
	Me.RibbonPageGeneral=New DevExpress.XtraBars.Ribbon.RibbonPage()
	Me.RibbonPageGroup1=New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
	Me.PrintListBarButtonItem=New DevExpress.XtraBars.BarButtonItem()
	Me.RibbonPageGroup2=New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
	Me.SearchBarButtonItem=New DevExpress.XtraBars.BarButtonItem()
	Me.ImportBarButtonItem=New DevExpress.XtraBars.BarButtonItem()
	Me.RibbonPageGroup3=New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
	Me.SendTestMailBarButtonItem=New DevExpress.XtraBars.BarButtonItem()
	Me.SendMailBarButtonItem=New DevExpress.XtraBars.BarButtonItem()
	Me.CloneTaxFormatBarButtonItem=New DevExpress.XtraBars.BarButtonItem()
	Me.ReprintFormatBarButtonItem=New DevExpress.XtraBars.BarButtonItem()
	Me.ImportFECBarButtonItem=New DevExpress.XtraBars.BarButtonItem()
	Me.CompleteInvoicesBarButtonItem=New DevExpress.XtraBars.BarButtonItem()
	Me.ReceiveInvoiceBarButtonItem=New DevExpress.XtraBars.BarButtonItem()
	Me.ReBuildBarButtonItem=New DevExpress.XtraBars.BarButtonItem()
	Me.ReportValidationsBarButtonItem=New DevExpress.XtraBars.BarButtonItem()
	Me.LayoutControl1=New DevExpress.XtraLayout.LayoutControl()
	Me.SearchCFDsButtonEdit=New DevExpress.XtraEditors.ButtonEdit()
	Me.FiltersComboBoxEdit=New DevExpress.XtraEditors.ComboBoxEdit()
	Me.ImportDirectionComboBoxEdit=New DevExpress.XtraEditors.ComboBoxEdit()
	Me.Label2=New DevExpress.XtraEditors.SimpleButton()
	Me.LayoutControlGroup1=New DevExpress.XtraLayout.LayoutControlGroup()
	Me.SourceLayoutControlItem=New DevExpress.XtraLayout.LayoutControlItem()
	Me.ImportDirectionLayoutControlItem=New DevExpress.XtraLayout.LayoutControlItem()
	Me.RecordSourceLayoutControlItem=New DevExpress.XtraLayout.LayoutControlItem()
	Me.SimpleLabelItem1=New DevExpress.XtraLayout.LayoutControlItem()
	Me.SimpleSeparator1=New DevExpress.XtraLayout.SimpleSeparator()
	Me.ImportCFDGrid1=New XtraImportCFDGrid()
	Me.CachedRpt_Fctrk_CFDsListado1=New CachedRpt_Fctrk_CFDsListado()
	Me.CachedRpt_Fctrk_CFDsListado2=New CachedRpt_Fctrk_CFDsListado()
	Me.CachedRpt_Fctrk_CFDsListado3=New CachedRpt_Fctrk_CFDsListado()
	Me.CachedRpt_Fctrk_CFDsListado4=New CachedRpt_Fctrk_CFDsListado()
	Me.CachedRpt_Fctrk_CFDsListado5=New CachedRpt_Fctrk_CFDsListado()
	Me.CachedRpt_Fctrk_CFDsListado6=New CachedRpt_Fctrk_CFDsListado()
	Me.CachedRpt_Fctrk_CFDsListado7=New CachedRpt_Fctrk_CFDsListado()
	Me.SplashScreenManager1=New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
	Me.XtraProgressBar1=New LORVAVEX.MINETRA.WinForms.XtraProgressControl()
	CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit
	CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit
	Me.ClientPanel.SuspendLayout
	CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit
	CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit
	CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).BeginInit
	CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit
	Me.LayoutControl1.SuspendLayout
	CType(Me.SearchCFDsButtonEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit
	CType(Me.FiltersComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit
	CType(Me.ImportDirectionComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit
	CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit
	CType(Me.SourceLayoutControlItem, System.ComponentModel.ISupportInitialize).BeginInit
	CType(Me.ImportDirectionLayoutControlItem, System.ComponentModel.ISupportInitialize).BeginInit
	CType(Me.RecordSourceLayoutControlItem, System.ComponentModel.ISupportInitialize).BeginInit
	CType(Me.SimpleLabelItem1, System.ComponentModel.ISupportInitialize).BeginInit
	CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).BeginInit
	Me.SuspendLayout
	'
	'RibbonControl
	'
	Me.RibbonControl.ApplicationButtonImageOptions.Image=CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"),System.Drawing.Image)
	Me.RibbonControl.ExpandCollapseItem.Id=0
	Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.SearchBarButtonItem, Me.ImportBarButtonItem, Me.SendTestMailBarButtonItem, Me.SendMailBarButtonItem, Me.ReprintFormatBarButtonItem, Me.CompleteInvoicesBarButtonItem, Me.PrintListBarButtonItem, Me.ReceiveInvoiceBarButtonItem, Me.ReBuildBarButtonItem, Me.ReportValidationsBarButtonItem, Me.ImportFECBarButtonItem, Me.CloneTaxFormatBarButtonItem})
	Me.RibbonControl.LargeImages = Me.LargeImageCollection
	Me.RibbonControl.MaxItemId = 19
	Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPageGeneral})
	Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
	Me.RibbonControl.SearchEditItem.EditWidth = 150
	Me.RibbonControl.SearchEditItem.Id = -5000
	Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
	Me.RibbonControl.Size = New System.Drawing.Size(837, 130)
	Me.RibbonControl.Toolbar.ShowCustomizeItem = false
	'
	'ClientPanel
	'
	Me.ClientPanel.Controls.Add(Me.LayoutControl1)
	Me.ClientPanel.Controls.Add(Me.ImportCFDGrid1)
	Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
	Me.ClientPanel.Size = New System.Drawing.Size(837, 418)
	'
	'GeneralSmallImageCollection
	'
	Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"),DevExpress.Utils.ImageCollectionStreamer)
	Me.GeneralSmallImageCollection.Images.SetKeyName(0, "Reserved_00.16x16.png")
	Me.GeneralSmallImageCollection.Images.SetKeyName(1, "Reserved_01.16x16.png")
	Me.GeneralSmallImageCollection.Images.SetKeyName(2, "Reserved_02.16x16.png")
	Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Reserved_03.16x16.png")
	'
	'LargeImageCollection
	'
	Me.LargeImageCollection.ImageSize = New System.Drawing.Size(32, 32)
	Me.LargeImageCollection.ImageStream = CType(resources.GetObject("LargeImageCollection.ImageStream"),DevExpress.Utils.ImageCollectionStreamer)
	Me.LargeImageCollection.Images.SetKeyName(0, "export.png")
	Me.LargeImageCollection.Images.SetKeyName(1, "export_32x32_blue.png")
	Me.LargeImageCollection.Images.SetKeyName(2, "import.png")
	Me.LargeImageCollection.Images.SetKeyName(3, "screw_driver_32.png")
	Me.LargeImageCollection.Images.SetKeyName(4, "metromail_32x32.png")
	Me.LargeImageCollection.Images.SetKeyName(5, "import_32x32_icon_icons.com_61587.png")
	Me.LargeImageCollection.Images.SetKeyName(6, "crystal-report-winform-1998b-32x32.png")
	Me.LargeImageCollection.Images.SetKeyName(7, "preview_016_magnify17_32x32.png")
	Me.LargeImageCollection.Images.SetKeyName(8, "metromail.png")
	Me.LargeImageCollection.Images.SetKeyName(9, "crystal_3_32x32.png")
	Me.LargeImageCollection.Images.SetKeyName(10, "media_play_32x32.png")
	Me.LargeImageCollection.Images.SetKeyName(11, "media_pause_32x32.png")
	Me.LargeImageCollection.Images.SetKeyName(12, "Next_32x32.png")
	Me.LargeImageCollection.Images.SetKeyName(13, "Previous_32x32.png")
	Me.LargeImageCollection.Images.SetKeyName(14, "media_stop_32x32.png")
	Me.LargeImageCollection.Images.SetKeyName(15, "DesignReport_32x32.png")
	Me.LargeImageCollection.Images.SetKeyName(16, "data_into_database_32x32.png")
	Me.LargeImageCollection.Images.SetKeyName(17, "report_32x32.png")
	Me.LargeImageCollection.Images.SetKeyName(18, "database_download_32x32.png")
	Me.LargeImageCollection.Images.SetKeyName(19, "lightning_32x32.png")
	Me.LargeImageCollection.Images.SetKeyName(20, "lightning_32x32.png")
	Me.LargeImageCollection.Images.SetKeyName(21, "service_change_permissions_32x32.png")
	Me.LargeImageCollection.Images.SetKeyName(22, "addgroup_16x16.png")
	Me.LargeImageCollection.Images.SetKeyName(23, "addgroup_16x16.png")
	Me.LargeImageCollection.Images.SetKeyName(24, "addgroup_16x16.png")
	Me.LargeImageCollection.Images.SetKeyName(25, "screw_driver_32.png")
	Me.LargeImageCollection.Images.SetKeyName(26, "screw_driver_32.png")
	Me.LargeImageCollection.Images.SetKeyName(27, "screw_driver_32.png")
	'
	'DefaultLookAndFeel1
	'
	Me.DefaultLookAndFeel1.LookAndFeel.SkinName = ""
	'
	'RibbonPageGeneral
	'
	Me.RibbonPageGeneral.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1, Me.RibbonPageGroup2, Me.RibbonPageGroup3})
	Me.RibbonPageGeneral.Name="RibbonPageGeneral"
	Me.RibbonPageGeneral.Text="General"
	'
	'RibbonPageGroup1
	'
	Me.RibbonPageGroup1.ItemLinks.Add(Me.PrintListBarButtonItem)
	Me.RibbonPageGroup1.Name="RibbonPageGroup1"
	Me.RibbonPageGroup1.Text="Imprimir Listado"
	'
	'PrintListBarButtonItem
	'
	Me.PrintListBarButtonItem.Caption="Imprimir Listado"
	Me.PrintListBarButtonItem.Id=13
	Me.PrintListBarButtonItem.ImageOptions.LargeImageIndex=27
	Me.PrintListBarButtonItem.Name="PrintListBarButtonItem"
	ToolTipTitleItem32.Text="Imprimir Listado"
	ToolTipItem31.LeftIndent=6
	ToolTipItem31.Text="Imprime el listado de CFDs taxativado en el reporte seleccionado."
	ToolTipTitleItem34.LeftIndent=6
	ToolTipTitleItem34.Text="Tecla de Función: F10"
	SuperToolTip8.Items.Add(ToolTipTitleItem32)
	SuperToolTip8.Items.Add(ToolTipItem31)
	SuperToolTip8.Items.Add(ToolTipSeparatorItem37)
	SuperToolTip8.Items.Add(ToolTipTitleItem34)
	Me.PrintListBarButtonItem.SuperTip=SuperToolTip8
	'
	'RibbonPageGroup2
	'
	Me.RibbonPageGroup2.ItemLinks.Add(Me.SearchBarButtonItem)
	Me.RibbonPageGroup2.ItemLinks.Add(Me.ImportBarButtonItem)
	Me.RibbonPageGroup2.Name="RibbonPageGroup2"
	Me.RibbonPageGroup2.Text="Buscar Registro"
	'
	'SearchBarButtonItem
	'
	Me.SearchBarButtonItem.Caption="Buscar"
	Me.SearchBarButtonItem.Id=7
	Me.SearchBarButtonItem.ImageOptions.LargeImageIndex=20
	Me.SearchBarButtonItem.Name="SearchBarButtonItem"
	ToolTipTitleItem36.Text="Buscar"
	ToolTipItem35.LeftIndent=6
	ToolTipItem35.Text="Busca coincidencias en los registros al iniciar, presiones <Enter> o "& _ 
    "al presionar el botón de referencia."
	ToolTipTitleItem38.LeftIndent=6
	ToolTipTitleItem38.Text="Tecla de Función: F10"
	SuperToolTip9.Items.Add(ToolTipTitleItem36)
	SuperToolTip9.Items.Add(ToolTipItem35)
	SuperToolTip9.Items.Add(ToolTipSeparatorItem41)
	SuperToolTip9.Items.Add(ToolTipTitleItem38)
	Me.SearchBarButtonItem.SuperTip=SuperToolTip9
	'
	'ImportBarButtonItem
	'
	Me.ImportBarButtonItem.Caption="Importar"
	Me.ImportBarButtonItem.Id=8
	Me.ImportBarButtonItem.ImageOptions.LargeImageIndex=19
	Me.ImportBarButtonItem.Name="ImportBarButtonItem"
	ToolTipTitleItem39.Text="Importar"
	ToolTipItem40.LeftIndent=6
	ToolTipItem40.Text="Importa archivos al Portal de eBook."
	ToolTipTitleItem42.LeftIndent=6
	ToolTipTitleItem42.Text="Tecla de Función: F10"
	SuperToolTip10.Items.Add(ToolTipTitleItem39)
	SuperToolTip10.Items.Add(ToolTipItem40)
	SuperToolTip10.Items.Add(ToolTipSeparatorItem45)
	SuperToolTip10.Items.Add(ToolTipTitleItem42)
	Me.ImportBarButtonItem.SuperTip=SuperToolTip10
	'
	'RibbonPageGroup3
	'
	Me.RibbonPageGroup3.ItemLinks.Add(Me.SendTestMailBarButtonItem)
	Me.RibbonPageGroup3.ItemLinks.Add(Me.SendMailBarButtonItem)
	Me.RibbonPageGroup3.ItemLinks.Add(Me.CloneTaxFormatBarButtonItem)
	Me.RibbonPageGroup3.ItemLinks.Add(Me.ReprintFormatBarButtonItem)
	Me.RibbonPageGroup3.ItemLinks.Add(Me.ImportFECBarButtonItem)
	Me.RibbonPageGroup3.ItemLinks.Add(Me.CompleteInvoicesBarButtonItem)
	Me.RibbonPageGroup3.ItemLinks.Add(Me.ReceiveInvoiceBarButtonItem)
	Me.RibbonPageGroup3.ItemLinks.Add(Me.ReBuildBarButtonItem)
	Me.RibbonPageGroup3.ItemLinks.Add(Me.ReportValidationsBarButtonItem)
	Me.RibbonPageGroup3.Name="RibbonPageGroup3"
	Me.RibbonPageGroup3.Text="Opciones de Importación"
	'
	'SendTestMailBarButtonItem
	'
	Me.SendTestMailBarButtonItem.Caption="Enviar Correo Prueba"
	Me.SendTestMailBarButtonItem.Id=9
	Me.SendTestMailBarButtonItem.ImageOptions.LargeImageIndex=25
	Me.SendTestMailBarButtonItem.Name="SendTestMailBarButtonItem"
	ToolTipTitleItem43.Text="Enviar Correo Prueba"
	ToolTipItem44.LeftIndent=6
	ToolTipItem44.Text="Envía un correo de prueba a las direcciones de correo electrónico prog"& _ 
    "ramadas"
	ToolTipTitleItem46.LeftIndent=6
	ToolTipTitleItem46.Text="Tecla de Función: F10"
	SuperToolTip11.Items.Add(ToolTipTitleItem43)
	SuperToolTip11.Items.Add(ToolTipItem44)
	SuperToolTip11.Items.Add(ToolTipSeparatorItem49)
	SuperToolTip11.Items.Add(ToolTipTitleItem46)
	Me.SendTestMailBarButtonItem.SuperTip=SuperToolTip11
	Me.SendTestMailBarButtonItem.Visibility=DevExpress.XtraBars.BarItemVisibility.Never
	'
	'SendMailBarButtonItem
	'
	Me.SendMailBarButtonItem.Caption="Caption"
	Me.SendMailBarButtonItem.Id=10
	Me.SendMailBarButtonItem.ImageOptions.LargeImageIndex=21
	Me.SendMailBarButtonItem.Name="SendMailBarButtonItem"
	ToolTipTitleItem47.Text="Internet-MetroMAIL"
	ToolTipItem48.LeftIndent=6
	ToolTipItem48.Text="Comprueba si hay registros en Internet-MetroMAIL y los importa."
	ToolTipTitleItem50.LeftIndent=6
	ToolTipTitleItem50.Text="Tecla de Función: F10"
	SuperToolTip12.Items.Add(ToolTipTitleItem47)
	SuperToolTip12.Items.Add(ToolTipItem48)
	SuperToolTip12.Items.Add(ToolTipSeparatorItem53)
	SuperToolTip12.Items.Add(ToolTipTitleItem50)
	Me.SendMailBarButtonItem.SuperTip=SuperToolTip12
	'
	'CloneTaxFormatBarButtonItem
	'
	Me.CloneTaxFormatBarButtonItem.Caption="Clonar Formato Fiscal"
	Me.CloneTaxFormatBarButtonItem.Id=18
	Me.CloneTaxFormatBarButtonItem.ImageOptions.LargeImageIndex=14
	Me.CloneTaxFormatBarButtonItem.Name="CloneTaxFormatBarButtonItem"
	'
	'ReprintFormatBarButtonItem
	'
	Me.ReprintFormatBarButtonItem.Caption="Reimprimir Formato"
	Me.ReprintFormatBarButtonItem.Id=11
	Me.ReprintFormatBarButtonItem.ImageOptions.LargeImageIndex=18
	Me.ReprintFormatBarButtonItem.Name="ReprintFormatBarButtonItem"
	ToolTipTitleItem55.Text="Reimprimir Formato"
	ToolTipItem56.LeftIndent=6
	ToolTipItem56.Text="Permite reimprimir el formato de los CFDs seleccionados."
	ToolTipTitleItem58.LeftIndent=6
	ToolTipTitleItem58.Text="Tecla de Función: F10"
	SuperToolTip13.Items.Add(ToolTipTitleItem55)
	SuperToolTip13.Items.Add(ToolTipItem56)
	SuperToolTip13.Items.Add(ToolTipSeparatorItem57)
	SuperToolTip13.Items.Add(ToolTipTitleItem58)
	Me.ReprintFormatBarButtonItem.SuperTip=SuperToolTip13
	Me.ReprintFormatBarButtonItem.Visibility=DevExpress.XtraBars.BarItemVisibility.Never
	'
	'ImportFECBarButtonItem
	'
	Me.ImportFECBarButtonItem.Caption="Empaquetar CFDs"
	Me.ImportFECBarButtonItem.Id=17
	Me.ImportFECBarButtonItem.ImageOptions.LargeImageIndex=14
	Me.ImportFECBarButtonItem.Name="ImportFECBarButtonItem"
	Me.ImportFECBarButtonItem.Visibility=DevExpress.XtraBars.BarItemVisibility.Never
	'
	'CompleteInvoicesBarButtonItem
	'
	Me.CompleteInvoicesBarButtonItem.Caption="Completar Facturas"
	Me.CompleteInvoicesBarButtonItem.Id=12
	Me.CompleteInvoicesBarButtonItem.ImageOptions.LargeImageIndex=24
	Me.CompleteInvoicesBarButtonItem.Name="CompleteInvoicesBarButtonItem"
	ToolTipTitleItem71.Text="Completar Facturas"
	ToolTipItem72.LeftIndent=6
	ToolTipItem72.Text="Completar los datos de las facturas correspondientes al CFD."
	ToolTipTitleItem73.LeftIndent=6
	ToolTipTitleItem73.Text="Tecla de Función: F10"
	SuperToolTip17.Items.Add(ToolTipTitleItem71)
	SuperToolTip17.Items.Add(ToolTipItem72)
	SuperToolTip17.Items.Add(ToolTipSeparatorItem75)
	SuperToolTip17.Items.Add(ToolTipTitleItem73)
	Me.CompleteInvoicesBarButtonItem.SuperTip=SuperToolTip17
	'
	'ReceiveInvoiceBarButtonItem
	'
	Me.ReceiveInvoiceBarButtonItem.Caption="Sucursal Factura"
	Me.ReceiveInvoiceBarButtonItem.Enabled=false
	Me.ReceiveInvoiceBarButtonItem.Id=14
	Me.ReceiveInvoiceBarButtonItem.ImageOptions.LargeImageIndex=26
	Me.ReceiveInvoiceBarButtonItem.Name="ReceiveInvoiceBarButtonItem"
	ToolTipTitleItem59.Text="Sucursal Factura"
	ToolTipItem60.LeftIndent=6
	ToolTipItem60.Text="Asigna la sucursal a la que pertenece la factura."
	ToolTipTitleItem62.LeftIndent=6
	ToolTipTitleItem62.Text="Tecla de Función: F10"
	SuperToolTip14.Items.Add(ToolTipTitleItem59)
	SuperToolTip14.Items.Add(ToolTipItem60)
	SuperToolTip14.Items.Add(ToolTipSeparatorItem61)
	SuperToolTip14.Items.Add(ToolTipTitleItem62)
	Me.ReceiveInvoiceBarButtonItem.SuperTip=SuperToolTip14
	'
	'ReBuildBarButtonItem
	'
	Me.ReBuildBarButtonItem.Caption="Empaquetar ZIP"
	Me.ReBuildBarButtonItem.Id=15
	Me.ReBuildBarButtonItem.ImageOptions.LargeImageIndex=23
	Me.ReBuildBarButtonItem.Name="ReBuildBarButtonItem"
	ToolTipTitleItem63.Text="Empaquetar ZIP"
	ToolTipItem64.LeftIndent=6
	ToolTipItem64.Text="Permite empaquetar de nuevo un archivo FEC."
	ToolTipTitleItem66.LeftIndent=6
	ToolTipTitleItem66.Text="Tecla de Función: F10"
	SuperToolTip15.Items.Add(ToolTipTitleItem63)
	SuperToolTip15.Items.Add(ToolTipItem64)
	SuperToolTip15.Items.Add(ToolTipSeparatorItem65)
	SuperToolTip15.Items.Add(ToolTipTitleItem66)
	Me.ReBuildBarButtonItem.SuperTip=SuperToolTip15
	'
	'ReportValidationsBarButtonItem
	'
	Me.ReportValidationsBarButtonItem.Caption="Reporte de Validaciones"
	Me.ReportValidationsBarButtonItem.Id=16
	Me.ReportValidationsBarButtonItem.ImageOptions.LargeImageIndex=7
	Me.ReportValidationsBarButtonItem.Name="ReportValidationsBarButtonItem"
	ToolTipTitleItem67.Text="Reporte de Validaciones"
	ToolTipItem68.LeftIndent=6
	ToolTipItem68.Text="Permite ver el Reporte de Validaciones de los archivos CFDs seleccionados"
	ToolTipTitleItem70.LeftIndent=6
	ToolTipTitleItem70.Text="Tecla de Función: (Control + F1)"
	SuperToolTip16.Items.Add(ToolTipTitleItem67)
	SuperToolTip16.Items.Add(ToolTipItem68)
	SuperToolTip16.Items.Add(ToolTipSeparatorItem69)
	SuperToolTip16.Items.Add(ToolTipTitleItem70)
	Me.ReportValidationsBarButtonItem.SuperTip=SuperToolTip16
	'
	'LayoutControl1
	'
	Me.LayoutControl1.Controls.Add(Me.SearchCFDsButtonEdit)
	Me.LayoutControl1.Controls.Add(Me.FiltersComboBoxEdit)
	Me.LayoutControl1.Controls.Add(Me.ImportDirectionComboBoxEdit)
	Me.LayoutControl1.Controls.Add(Me.Label2)
	Me.LayoutControl1.Dock = DockStyle.Top
	Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
	Me.LayoutControl1.Name = "LayoutControl1"
	Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(236, 259, 250, 350))
	Me.LayoutControl1.OptionsView.UseDefaultDragAndDropRendering = false
	Me.LayoutControl1.Root = Me.LayoutControlGroup1
	Me.LayoutControl1.Size = New System.Drawing.Size(837, 77)
	Me.LayoutControl1.TabIndex = 0
	Me.LayoutControl1.Text = "LayoutControl1"
	'
	'SearchCFDsButtonEdit
	'
	Me.SearchCFDsButtonEdit.Location = New System.Drawing.Point(140, 38)
	Me.SearchCFDsButtonEdit.MenuManager = Me.RibbonControl
	Me.SearchCFDsButtonEdit.Name = "SearchCFDsButtonEdit"
	Me.SearchCFDsButtonEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
	Me.SearchCFDsButtonEdit.Size = New System.Drawing.Size(685, 20)
	Me.SearchCFDsButtonEdit.StyleController = Me.LayoutControl1
	ToolTipTitleItem85.Text="Buscar Registros"
	ToolTipItem5.LeftIndent=6
	ToolTipItem5.Text="Capture el texto a buscar y presione la tecla <Enter> o Presione el bot"& _ 
    "ón de búsqueda."
	ToolTipTitleItem26.LeftIndent=6
	ToolTipTitleItem26.Text="Tecla de Función: F10"
	SuperToolTip21.Items.Add(ToolTipTitleItem85)
	SuperToolTip21.Items.Add(ToolTipItem5)
	SuperToolTip21.Items.Add(ToolTipSeparatorItem14)
	SuperToolTip21.Items.Add(ToolTipTitleItem26)
	Me.SearchCFDsButtonEdit.SuperTip=SuperToolTip21
	Me.SearchCFDsButtonEdit.TabIndex = 7
	'
	'FiltersComboBoxEdit
	'
	Me.FiltersComboBoxEdit.Location = New System.Drawing.Point(304, 12)
	Me.FiltersComboBoxEdit.MenuManager = Me.RibbonControl
	Me.FiltersComboBoxEdit.Name = "FiltersComboBoxEdit"
	Me.FiltersComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
	Me.FiltersComboBoxEdit.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
	Me.FiltersComboBoxEdit.Size = New System.Drawing.Size(92, 20)
	Me.FiltersComboBoxEdit.StyleController = Me.LayoutControl1
	Me.FiltersComboBoxEdit.TabIndex = 5
	'
	'ImportDirectionComboBoxEdit
	'
	Me.ImportDirectionComboBoxEdit.Location = New System.Drawing.Point(81, 12)
	Me.ImportDirectionComboBoxEdit.MenuManager = Me.RibbonControl
	Me.ImportDirectionComboBoxEdit.Name = "RecordSourceComboBoxEdit"
	Me.ImportDirectionComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
	Me.ImportDirectionComboBoxEdit.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
	Me.ImportDirectionComboBoxEdit.Size = New System.Drawing.Size(114, 20)
	Me.ImportDirectionComboBoxEdit.StyleController = Me.LayoutControl1
	Me.ImportDirectionComboBoxEdit.TabIndex = 4
	'
	'Label2
	'
	Me.Label2.Location = New System.Drawing.Point(400, 12)
	Me.Label2.Name = "Label2"
	Me.Label2.Size = New System.Drawing.Size(110, 22)
	Me.Label2.StyleController = Me.LayoutControl1
	Me.Label2.TabIndex = 6
	Me.Label2.Text = "Filtrar:"
	'
	'LayoutControlGroup1
	'
	Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
	Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
	Me.LayoutControlGroup1.GroupBordersVisible = false
	Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.SourceLayoutControlItem, Me.ImportDirectionLayoutControlItem, Me.RecordSourceLayoutControlItem, Me.SimpleLabelItem1, Me.SimpleSeparator1})
	Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
	Me.LayoutControlGroup1.OptionsItemText.TextToControlDistance = 2
	Me.LayoutControlGroup1.Size = New System.Drawing.Size(837, 77)
	Me.LayoutControlGroup1.TextVisible = false
	'
	'SourceLayoutControlItem
	'
	Me.SourceLayoutControlItem.Control = Me.ImportDirectionComboBoxEdit
	Me.SourceLayoutControlItem.CustomizationFormText = "Seleccionar la fuente:"
	Me.SourceLayoutControlItem.Location = New System.Drawing.Point(0, 0)
	Me.SourceLayoutControlItem.Name = "SourceLayoutControlItem"
	Me.SourceLayoutControlItem.Size = New System.Drawing.Size(187, 26)
	Me.SourceLayoutControlItem.Text = "Seleccionar la fuente:"
	Me.SourceLayoutControlItem.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
	Me.SourceLayoutControlItem.TextSize = New System.Drawing.Size(64, 13)
	Me.SourceLayoutControlItem.TextToControlDistance = 5
	'
	'ImportDirectionLayoutControlItem
	'
	Me.ImportDirectionLayoutControlItem.Control = Me.FiltersComboBoxEdit
	Me.ImportDirectionLayoutControlItem.CustomizationFormText = "Dir. de Importación:"
	Me.ImportDirectionLayoutControlItem.Location = New System.Drawing.Point(187, 0)
	Me.ImportDirectionLayoutControlItem.Name = "ImportDirectionLayoutControlItem"
	Me.ImportDirectionLayoutControlItem.Size = New System.Drawing.Size(201, 26)
	Me.ImportDirectionLayoutControlItem.Text = "Dir. de Importación:"
	Me.ImportDirectionLayoutControlItem.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
	Me.ImportDirectionLayoutControlItem.TextSize = New System.Drawing.Size(100, 13)
	Me.ImportDirectionLayoutControlItem.TextToControlDistance = 5
	'
	'RecordSourceLayoutControlItem
	'
	Me.RecordSourceLayoutControlItem.Control = Me.Label2
	Me.RecordSourceLayoutControlItem.CustomizationFormText = "RecordSourceLayoutControlItem"
	Me.RecordSourceLayoutControlItem.Location = New System.Drawing.Point(388, 0)
	Me.RecordSourceLayoutControlItem.Name = "RecordSourceLayoutControlItem"
	Me.RecordSourceLayoutControlItem.Size = New System.Drawing.Size(114, 26)
	Me.RecordSourceLayoutControlItem.TextSize = New System.Drawing.Size(0, 0)
	Me.RecordSourceLayoutControlItem.TextVisible = false
	'
	'SimpleLabelItem1
	'
	Me.SimpleLabelItem1.Control = Me.SearchCFDsButtonEdit
	Me.SimpleLabelItem1.CustomizationFormText = "Buscar Árbol por:"
	Me.SimpleLabelItem1.Location = New System.Drawing.Point(0, 26)
	Me.SimpleLabelItem1.Name = "SimpleLabelItem1"
	Me.SimpleLabelItem1.Size = New System.Drawing.Size(817, 31)
	Me.SimpleLabelItem1.Text = "Buscar por: (Ingrese palabra o frase)"
	Me.SimpleLabelItem1.TextSize = New System.Drawing.Size(126, 13)
	'
	'SimpleSeparator1
	'
	Me.SimpleSeparator1.AllowHotTrack = false
	Me.SimpleSeparator1.CustomizationFormText = "EmptySpaceItem1"
	Me.SimpleSeparator1.Location = New System.Drawing.Point(502, 0)
	Me.SimpleSeparator1.Name = "EmptySpaceItem1"
	Me.SimpleSeparator1.Size = New System.Drawing.Size(315, 26)
	'
	'ImportCFDGrid1
	'
	Me.ImportCFDGrid1.Dock = DockStyle.Fill
	Me.ImportCFDGrid1.Location = New System.Drawing.Point(0, 77)
	Me.ImportCFDGrid1.Name = "ImportCFDGrid1"
	Me.ImportCFDGrid1.ShowValidationColums = true
	Me.ImportCFDGrid1.Size = New System.Drawing.Size(837, 341)
	Me.ImportCFDGrid1.TabIndex = 10
	'
	'XtraProgressBar1
	'
	Me.XtraProgressBar1.Location = New System.Drawing.Point(359, 229)
	Me.XtraProgressBar1.MaxValue = 100
	Me.XtraProgressBar1.MinValue = 0
	Me.XtraProgressBar1.Name = "ProgressBarControl1"
	Me.XtraProgressBar1.ShowPorcentage = false
	Me.XtraProgressBar1.Size = New System.Drawing.Size(126, 121)
	Me.XtraProgressBar1.Step = 0
	Me.XtraProgressBar1.TabIndex = 12
	Me.XtraProgressBar1.Value = 0
	Me.XtraProgressBar1.Visible = false
	'
	'xFEC610114
	'
	Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
	Me.ClientSize = New System.Drawing.Size(837, 579)
	Me.Controls.Add(Me.XtraProgressBar1)
	Me.IconOptions.Icon = CType(resources.GetObject("xFEC610114.IconOptions.Icon"),System.Drawing.Icon)
	Me.Name = "xFEC610114"
	Me.Text = "LORVAVEX.MINETRA.Satelites.Facturak.CFDs.Importar_CFDs  [Powered by eFacturas.com]"
	Me.TransparencyKey = System.Drawing.Color.Red
	Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
	Me.Controls.SetChildIndex(Me.RibbonControl, 0)
	Me.Controls.SetChildIndex(Me.ClientPanel, 0)
	Me.Controls.SetChildIndex(Me.XtraProgressBar1, 0)
	CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit
	CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit
	Me.ClientPanel.ResumeLayout(false)
	CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit
	CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit
	CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).EndInit
	CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit
	Me.LayoutControl1.ResumeLayout(false)
	CType(Me.SearchCFDsButtonEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit
	CType(Me.FiltersComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit
	CType(Me.ImportDirectionComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit
	CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit
	CType(Me.SourceLayoutControlItem, System.ComponentModel.ISupportInitialize).EndInit
	CType(Me.ImportDirectionLayoutControlItem, System.ComponentModel.ISupportInitialize).EndInit
	CType(Me.RecordSourceLayoutControlItem, System.ComponentModel.ISupportInitialize).EndInit
	CType(Me.SimpleLabelItem1, System.ComponentModel.ISupportInitialize).EndInit
	CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).EndInit
	Me.ResumeLayout(false)
	Me.PerformLayout

End Sub
    Friend WithEvents LargeImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents PrintListBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents SearchBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImportBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup3 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents SendTestMailBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SendMailBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CloneTaxFormatBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ReprintFormatBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImportFECBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CompleteInvoicesBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ReceiveInvoiceBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ReBuildBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ReportValidationsBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SearchCFDsButtonEdit As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents FiltersComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SourceLayoutControlItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ImportDirectionLayoutControlItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents RecordSourceLayoutControlItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SimpleLabelItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ImportCFDGrid1 As XtraImportCFDGrid
    Friend WithEvents CachedRpt_Fctrk_CFDsListado1 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado2 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado3 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado4 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado5 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado6 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado7 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents XtraProgressBar1 As LORVAVEX.MINETRA.WinForms.XtraProgressControl
End Class
