Partial Class MainForm
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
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
        Dim SuperToolTip15 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem29 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem15 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem14 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem30 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.RibbonControl = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.PopupMenu1 = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.BarSubItem2 = New DevExpress.XtraBars.BarSubItem()
        Me.rbbtnEmpresa = New DevExpress.XtraBars.BarButtonItem()
        Me.rbbtnPlantillaCorreo = New DevExpress.XtraBars.BarButtonItem()
        Me.rbbtnFormatoImpresion = New DevExpress.XtraBars.BarButtonItem()
        Me.PrintRulesBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.GeneralConfigBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.AsistenteBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ReglasImpresionBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ConfigReglasImpresionBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.FormatosImpresionBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem3 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.SuppliersBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem10 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem9 = New DevExpress.XtraBars.BarSubItem()
        Me.PagosRecibidosFormButton = New DevExpress.XtraBars.BarButtonItem()
        Me.ReceivedInvoicesBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.FacturasRecibidasBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.FacturasRecibidas2BButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.FacturasRecibidas3BButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.FacturasRecibidas4BButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ImportCFDBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.SelectEsquemaImportDocumentBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ConfigGralValidaNetBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.AsistConfigInicialValidanetBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemConf_Fac_rec = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem4 = New DevExpress.XtraBars.BarSubItem()
        Me.CHKValidaNetBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem11 = New DevExpress.XtraBars.BarSubItem()
        Me.ParametrosUsoBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem5 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem30 = New DevExpress.XtraBars.BarSubItem()
        Me.ConectorValidaNetSAPEvnerenBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem31 = New DevExpress.XtraBars.BarSubItem()
        Me.ConectorValidaNetAlbedorBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem32 = New DevExpress.XtraBars.BarSubItem()
        Me.ConectorValidaNetDorvovikBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.SmallImageStatus = New DevExpress.Utils.ImageCollection(Me.components)
        Me.rbbtnOperaciones = New DevExpress.XtraBars.BarButtonItem()
        Me.rbbtnSalir1 = New DevExpress.XtraBars.BarButtonItem()
        Me.rbbtnSalir2 = New DevExpress.XtraBars.BarButtonItem()
        Me.rbbtnSalir = New DevExpress.XtraBars.BarButtonItem()
        Me.blblForma = New DevExpress.XtraBars.BarStaticItem()
        Me.blblVersion = New DevExpress.XtraBars.BarStaticItem()
        Me.blblUsuario = New DevExpress.XtraBars.BarStaticItem()
        Me.blblProyecto = New DevExpress.XtraBars.BarStaticItem()
        Me.ChkVerificationBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.AntPendXEmitBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem6 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem7 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem8 = New DevExpress.XtraBars.BarSubItem()
        Me.NuevaPrefacturaBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.AnticiposPendientesEmitirBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ListadoCertificadoBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ListaSellosFoliosBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ListaFoliosSATBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ConfigReciboNetBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.AsistConfigInicialRecibonetBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ImportacionExcelPrefacturasBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.FacturasCanceladasBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.InterfaseAlphamicrosBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ImportacionPrefacturasExcelBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ImportArchivoExcelMiveViaBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ImportArchivosExcelBellaLiaBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ImportacionFacturasExcelInterfaseBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ImportacionFacturasExcelInterfaseTMPBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ImportacionFacturasExcelInterfase2018BButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.FacturasEmitidasSelneliaBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.PendientesEmitirBelsarelBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.PendientesEmitirGalbedexBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.EstacionamientoGarberexBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ValraLioBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.MonitorInterfaseBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ConectorFacturakAlbedorBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ConectorReciboNetAlbedorBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.AcualizacionSellosFoliosSATBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.DescargaCertificadosBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.FacturasCreditosBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ClientesMenuBSubItm = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem12 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem13 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem14 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem15 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem16 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem17 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem18 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem19 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem20 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem21 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem22 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem23 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem24 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem25 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem26 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem27 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem28 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem29 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem5 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem6 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem7 = New DevExpress.XtraBars.BarButtonItem()
        Me.MonitorCancelacionesBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.LargeImage = New DevExpress.Utils.ImageCollection(Me.components)
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup6 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPage3 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.SuppliersRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup7 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPage2 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ImportCFDRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ReceivedInvoicesRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup8 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ProcessesRibbonPage = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.ProcessesRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.UtilitiesRibbonPage = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.GeneralRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonStatusBar = New DevExpress.XtraBars.Ribbon.RibbonStatusBar()
        Me.DescargarCatalogosCfdi33BarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SmallImageStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonDropDownControl = Me.PopupMenu1
        Me.RibbonControl.ApplicationIcon = My.Resources.Resources.validanet_02
        Me.RibbonControl.Categories.AddRange(New DevExpress.XtraBars.BarManagerCategory() {New DevExpress.XtraBars.BarManagerCategory("Configuracion", New System.Guid("ccb65908-327c-4036-891c-b54813d313a6")), New DevExpress.XtraBars.BarManagerCategory("Operacion", New System.Guid("6de7fc0d-c208-4b6a-a4a0-7db79e89ae96")), New DevExpress.XtraBars.BarManagerCategory("SatatusBar", New System.Guid("870e6238-ab15-4dd4-9005-0f1d5e785e1e"))})
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Images = Me.SmallImageStatus
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl.ExpandCollapseItem, Me.rbbtnEmpresa, Me.rbbtnOperaciones, Me.rbbtnPlantillaCorreo, Me.rbbtnFormatoImpresion, Me.rbbtnSalir1, Me.rbbtnSalir2, Me.rbbtnSalir, Me.blblForma, Me.blblVersion, Me.blblUsuario, Me.blblProyecto, Me.BarSubItem1, Me.ChkVerificationBarButtonItem, Me.ImportCFDBarButtonItem, Me.PrintRulesBarButtonItem, Me.GeneralConfigBarButtonItem, Me.ReceivedInvoicesBarButtonItem, Me.SuppliersBarButtonItem, Me.AsistenteBarButtonItem, Me.PagosRecibidosFormButton, Me.AntPendXEmitBarButtonItem, Me.BarSubItem2, Me.BarSubItem3, Me.BarSubItem4, Me.BarSubItem5, Me.BarButtonItem2, Me.BarSubItem6, Me.BarSubItem7, Me.BarSubItem8, Me.BarSubItem9, Me.BarSubItem10, Me.BarSubItem11, Me.ListadoCertificadoBButtonItm, Me.ListaSellosFoliosBButtonItm, Me.ListaFoliosSATBButtonItm, Me.ReglasImpresionBButtonItm, Me.ConfigGralValidaNetBButtonItm, Me.ConfigReciboNetBButtonItm, Me.AsistConfigInicialValidanetBButtonItm, Me.AsistConfigInicialRecibonetBButtonItm, Me.ImportacionExcelPrefacturasBButtonItm, Me.FacturasCanceladasBButtonItm, Me.FacturasRecibidasBButtonItm, Me.FacturasRecibidas2BButtonItm, Me.InterfaseAlphamicrosBButtonItm, Me.NuevaPrefacturaBButtonItm, Me.SelectEsquemaImportDocumentBButtonItm, Me.ConfigReglasImpresionBButtonItm, Me.FormatosImpresionBButtonItm, Me.FacturasRecibidas3BButtonItm, Me.FacturasRecibidas4BButtonItm, Me.ImportacionPrefacturasExcelBButtonItm, Me.ImportArchivoExcelMiveViaBButtonItm, Me.ImportArchivosExcelBellaLiaBButtonItm, Me.ImportacionFacturasExcelInterfaseBButtonItm, Me.ImportacionFacturasExcelInterfaseTMPBButtonItm, Me.ImportacionFacturasExcelInterfase2018BButtonItm, Me.FacturasEmitidasSelneliaBButtonItm, Me.PendientesEmitirBelsarelBButtonItm, Me.PendientesEmitirGalbedexBButtonItm, Me.EstacionamientoGarberexBButtonItm, Me.ValraLioBButtonItm, Me.MonitorInterfaseBButtonItm, Me.ConectorValidaNetSAPEvnerenBButtonItm, Me.ConectorValidaNetAlbedorBButtonItm, Me.ConectorFacturakAlbedorBButtonItm, Me.ConectorReciboNetAlbedorBButtonItm, Me.ConectorValidaNetDorvovikBButtonItm, Me.AcualizacionSellosFoliosSATBButtonItm, Me.DescargaCertificadosBButtonItm, Me.FacturasCreditosBButtonItm, Me.CHKValidaNetBButtonItm, Me.AnticiposPendientesEmitirBButtonItm, Me.ClientesMenuBSubItm, Me.BarSubItem12, Me.BarSubItem13, Me.BarSubItem14, Me.BarSubItem15, Me.BarSubItem16, Me.BarSubItem17, Me.BarSubItem18, Me.BarSubItem19, Me.BarSubItem20, Me.BarSubItem21, Me.BarSubItem22, Me.BarSubItem23, Me.BarSubItem24, Me.BarSubItem25, Me.BarSubItem26, Me.BarSubItem27, Me.BarSubItem28, Me.BarSubItem29, Me.BarSubItem30, Me.BarSubItem31, Me.BarSubItem32, Me.ParametrosUsoBarButtonItem, Me.BarButtonItem4, Me.BarButtonItem5, Me.BarButtonItem6, Me.BarButtonItem7, Me.BarButtonItemConf_Fac_rec, Me.MonitorCancelacionesBarButtonItem})
        Me.RibbonControl.LargeImages = Me.LargeImage
        Me.RibbonControl.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl.MaxItemId = 222
        Me.RibbonControl.Name = "RibbonControl"
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1, Me.RibbonPage3, Me.RibbonPage2, Me.ProcessesRibbonPage, Me.UtilitiesRibbonPage})
        Me.RibbonControl.Size = New System.Drawing.Size(1366, 143)
        Me.RibbonControl.StatusBar = Me.RibbonStatusBar
        '
        'PopupMenu1
        '
        Me.PopupMenu1.ItemLinks.Add(Me.BarSubItem2)
        Me.PopupMenu1.ItemLinks.Add(Me.BarSubItem3)
        Me.PopupMenu1.ItemLinks.Add(Me.BarSubItem4)
        Me.PopupMenu1.ItemLinks.Add(Me.BarSubItem5)
        Me.PopupMenu1.Name = "PopupMenu1"
        Me.PopupMenu1.Ribbon = Me.RibbonControl
        '
        'BarSubItem2
        '
        Me.BarSubItem2.Caption = "Configuración"
        Me.BarSubItem2.Id = 131
        Me.BarSubItem2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.rbbtnEmpresa, "A. Empresa [AA]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.rbbtnPlantillaCorreo, "B. Plantillas Correo [AF]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.rbbtnFormatoImpresion, "C. Formato Impresion [AG]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.PrintRulesBarButtonItem, "D. Reglas de impresion [AAJ]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.GeneralConfigBarButtonItem, "E. Configuracion General [AAK]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.AsistenteBarButtonItem, "F. Asistente Configuracion General [AAL]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.ReglasImpresionBButtonItm, "G. Reglas de Impresión [AAJ2]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.ConfigReglasImpresionBButtonItm, "H. Config Reglas de Impresión [RI, 70]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.FormatosImpresionBButtonItm, "I. Formatos Impresión [FI, 71]")})
        Me.BarSubItem2.Name = "BarSubItem2"
        '
        'rbbtnEmpresa
        '
        Me.rbbtnEmpresa.Caption = "Empresa"
        Me.rbbtnEmpresa.CategoryGuid = New System.Guid("ccb65908-327c-4036-891c-b54813d313a6")
        Me.rbbtnEmpresa.Id = 16
        Me.rbbtnEmpresa.ImageOptions.LargeImageIndex = 13
        Me.rbbtnEmpresa.Name = "rbbtnEmpresa"
        ToolTipTitleItem1.Text = "Empresa"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Permite la captura de los datos necesarios para el registro de la compañia."
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "RalleNia"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.rbbtnEmpresa.SuperTip = SuperToolTip1
        '
        'rbbtnPlantillaCorreo
        '
        Me.rbbtnPlantillaCorreo.Caption = "Plantillas Correo"
        Me.rbbtnPlantillaCorreo.CategoryGuid = New System.Guid("ccb65908-327c-4036-891c-b54813d313a6")
        Me.rbbtnPlantillaCorreo.Id = 21
        Me.rbbtnPlantillaCorreo.ImageOptions.LargeImageIndex = 17
        Me.rbbtnPlantillaCorreo.Name = "rbbtnPlantillaCorreo"
        ToolTipTitleItem3.Text = "Plantillas Correo"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Permite la configuración de Plantillas de Crreo."
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = "RalleNia"
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip2.Items.Add(ToolTipTitleItem4)
        Me.rbbtnPlantillaCorreo.SuperTip = SuperToolTip2
        '
        'rbbtnFormatoImpresion
        '
        Me.rbbtnFormatoImpresion.Caption = "Formato Impresion"
        Me.rbbtnFormatoImpresion.CategoryGuid = New System.Guid("ccb65908-327c-4036-891c-b54813d313a6")
        Me.rbbtnFormatoImpresion.Id = 22
        Me.rbbtnFormatoImpresion.ImageOptions.LargeImageIndex = 11
        Me.rbbtnFormatoImpresion.Name = "rbbtnFormatoImpresion"
        ToolTipTitleItem5.Text = "Formato Impresión"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Permite la configuración de Formatos de Impresión."
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = "RalleNia"
        SuperToolTip3.Items.Add(ToolTipTitleItem5)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem3)
        SuperToolTip3.Items.Add(ToolTipTitleItem6)
        Me.rbbtnFormatoImpresion.SuperTip = SuperToolTip3
        '
        'PrintRulesBarButtonItem
        '
        Me.PrintRulesBarButtonItem.Caption = "AAJ. Reglas de impresion"
        Me.PrintRulesBarButtonItem.Id = 45
        Me.PrintRulesBarButtonItem.ImageOptions.LargeImageIndex = 11
        Me.PrintRulesBarButtonItem.Name = "PrintRulesBarButtonItem"
        ToolTipTitleItem7.Text = "Reglas de Impresión"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Configuración de las Reglas de Impresión."
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "RalleNia"
        SuperToolTip4.Items.Add(ToolTipTitleItem7)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.Items.Add(ToolTipSeparatorItem4)
        SuperToolTip4.Items.Add(ToolTipTitleItem8)
        Me.PrintRulesBarButtonItem.SuperTip = SuperToolTip4
        '
        'GeneralConfigBarButtonItem
        '
        Me.GeneralConfigBarButtonItem.Caption = "&AAK Configuracion General"
        Me.GeneralConfigBarButtonItem.Id = 46
        Me.GeneralConfigBarButtonItem.ImageOptions.LargeImageIndex = 22
        Me.GeneralConfigBarButtonItem.Name = "GeneralConfigBarButtonItem"
        ToolTipTitleItem9.Text = "Configuración General"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Despliega la configuración general de Facturak."
        ToolTipTitleItem10.LeftIndent = 6
        ToolTipTitleItem10.Text = "RalleNia"
        SuperToolTip5.Items.Add(ToolTipTitleItem9)
        SuperToolTip5.Items.Add(ToolTipItem5)
        SuperToolTip5.Items.Add(ToolTipSeparatorItem5)
        SuperToolTip5.Items.Add(ToolTipTitleItem10)
        Me.GeneralConfigBarButtonItem.SuperTip = SuperToolTip5
        '
        'AsistenteBarButtonItem
        '
        Me.AsistenteBarButtonItem.Caption = "AAL. Asistente Configuracion General"
        Me.AsistenteBarButtonItem.Id = 62
        Me.AsistenteBarButtonItem.ImageOptions.LargeImageIndex = 27
        Me.AsistenteBarButtonItem.Name = "AsistenteBarButtonItem"
        ToolTipTitleItem11.Text = "Asistente de Configuracion General"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Abre la pantalla con el asistente de configuración general de Facturak."
        ToolTipTitleItem12.LeftIndent = 6
        ToolTipTitleItem12.Text = "RalleNia"
        SuperToolTip6.Items.Add(ToolTipTitleItem11)
        SuperToolTip6.Items.Add(ToolTipItem6)
        SuperToolTip6.Items.Add(ToolTipSeparatorItem6)
        SuperToolTip6.Items.Add(ToolTipTitleItem12)
        Me.AsistenteBarButtonItem.SuperTip = SuperToolTip6
        '
        'ReglasImpresionBButtonItm
        '
        Me.ReglasImpresionBButtonItm.Caption = "Reglas de Impresión [AAJ2]"
        Me.ReglasImpresionBButtonItm.Id = 146
        Me.ReglasImpresionBButtonItm.Name = "ReglasImpresionBButtonItm"
        '
        'ConfigReglasImpresionBButtonItm
        '
        Me.ConfigReglasImpresionBButtonItm.Caption = "Config Reglas de Impresión [RI, 70]"
        Me.ConfigReglasImpresionBButtonItm.Id = 158
        Me.ConfigReglasImpresionBButtonItm.Name = "ConfigReglasImpresionBButtonItm"
        '
        'FormatosImpresionBButtonItm
        '
        Me.FormatosImpresionBButtonItm.Caption = "Formatos Impresión [FI, 71]"
        Me.FormatosImpresionBButtonItm.Id = 159
        Me.FormatosImpresionBButtonItm.Name = "FormatosImpresionBButtonItm"
        '
        'BarSubItem3
        '
        Me.BarSubItem3.Caption = "Operación"
        Me.BarSubItem3.Id = 132
        Me.BarSubItem3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarSubItem1, " Catálogos"), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem10)})
        Me.BarSubItem3.Name = "BarSubItem3"
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "&B. Catálogos"
        Me.BarSubItem1.Id = 37
        Me.BarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.SuppliersBarButtonItem, "A. Proveedores [BBA]")})
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'SuppliersBarButtonItem
        '
        Me.SuppliersBarButtonItem.Caption = "BBA. Proveedores"
        Me.SuppliersBarButtonItem.Description = "Acceso al catalogo de proveedores"
        Me.SuppliersBarButtonItem.Id = 48
        Me.SuppliersBarButtonItem.ImageOptions.LargeImageIndex = 6
        Me.SuppliersBarButtonItem.Name = "SuppliersBarButtonItem"
        ToolTipTitleItem13.Text = "Proveedores"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Mediante esta opción podrá capturar los datos necesarios para llevar el control " &
    "del catálogo de proveedores."
        ToolTipTitleItem14.LeftIndent = 6
        ToolTipTitleItem14.Text = "RalleNia"
        SuperToolTip7.Items.Add(ToolTipTitleItem13)
        SuperToolTip7.Items.Add(ToolTipItem7)
        SuperToolTip7.Items.Add(ToolTipSeparatorItem7)
        SuperToolTip7.Items.Add(ToolTipTitleItem14)
        Me.SuppliersBarButtonItem.SuperTip = SuperToolTip7
        '
        'BarSubItem10
        '
        Me.BarSubItem10.Caption = "ValidaNet"
        Me.BarSubItem10.Id = 140
        Me.BarSubItem10.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem9), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.ImportCFDBarButtonItem, "A. Importacion de CFDs [CDA]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.SelectEsquemaImportDocumentBButtonItm, "B. Seleccion Esquema Importa Documento [61]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.ConfigGralValidaNetBButtonItm, "C. Configuración Gral ValidaNet [AAK1]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.AsistConfigInicialValidanetBButtonItm, "D. Asistente Config Inicial Validanet [ACI]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarButtonItemConf_Fac_rec, "E. Conf. Ventana Facturas Recibidas [CFR]")})
        Me.BarSubItem10.Name = "BarSubItem10"
        '
        'BarSubItem9
        '
        Me.BarSubItem9.Caption = "Consulta"
        Me.BarSubItem9.Id = 139
        Me.BarSubItem9.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.PagosRecibidosFormButton, "A. PagosRecibidos"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.ReceivedInvoicesBarButtonItem, "B. Facturas Recibidas"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.FacturasRecibidasBButtonItm, "C. Facturas Recibidas [CEA]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.FacturasRecibidas2BButtonItm, "D. Facturas Recibidas2 [CEA2]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.FacturasRecibidas3BButtonItm, "E.   Facturas Recibidas3 [63]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.FacturasRecibidas4BButtonItm, "F.  Facturas Recibidas4 [63.12]")})
        Me.BarSubItem9.Name = "BarSubItem9"
        '
        'PagosRecibidosFormButton
        '
        Me.PagosRecibidosFormButton.Caption = "PagosRecibidos"
        Me.PagosRecibidosFormButton.Id = 123
        Me.PagosRecibidosFormButton.ImageOptions.LargeImageIndex = 33
        Me.PagosRecibidosFormButton.Name = "PagosRecibidosFormButton"
        ToolTipTitleItem15.Text = "Pagos Recibidos"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Permite administrar los pagos recibidos por mes."
        ToolTipTitleItem16.LeftIndent = 6
        ToolTipTitleItem16.Text = "RalleNia"
        SuperToolTip8.Items.Add(ToolTipTitleItem15)
        SuperToolTip8.Items.Add(ToolTipItem8)
        SuperToolTip8.Items.Add(ToolTipSeparatorItem8)
        SuperToolTip8.Items.Add(ToolTipTitleItem16)
        Me.PagosRecibidosFormButton.SuperTip = SuperToolTip8
        '
        'ReceivedInvoicesBarButtonItem
        '
        Me.ReceivedInvoicesBarButtonItem.Caption = "A. Facturas Recibidas"
        Me.ReceivedInvoicesBarButtonItem.Id = 47
        Me.ReceivedInvoicesBarButtonItem.ImageOptions.LargeImageIndex = 21
        Me.ReceivedInvoicesBarButtonItem.Name = "ReceivedInvoicesBarButtonItem"
        ToolTipTitleItem17.Text = "Recepcion de facturas"
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "Modulo de recepcion de facturas"
        ToolTipTitleItem18.LeftIndent = 6
        ToolTipTitleItem18.Text = "RalleNia"
        SuperToolTip9.Items.Add(ToolTipTitleItem17)
        SuperToolTip9.Items.Add(ToolTipItem9)
        SuperToolTip9.Items.Add(ToolTipSeparatorItem9)
        SuperToolTip9.Items.Add(ToolTipTitleItem18)
        Me.ReceivedInvoicesBarButtonItem.SuperTip = SuperToolTip9
        '
        'FacturasRecibidasBButtonItm
        '
        Me.FacturasRecibidasBButtonItm.Caption = "Facturas Recibidas [CEA]"
        Me.FacturasRecibidasBButtonItm.Id = 153
        Me.FacturasRecibidasBButtonItm.Name = "FacturasRecibidasBButtonItm"
        '
        'FacturasRecibidas2BButtonItm
        '
        Me.FacturasRecibidas2BButtonItm.Caption = "Facturas Recibidas2 [CEA2]"
        Me.FacturasRecibidas2BButtonItm.Id = 154
        Me.FacturasRecibidas2BButtonItm.Name = "FacturasRecibidas2BButtonItm"
        '
        'FacturasRecibidas3BButtonItm
        '
        Me.FacturasRecibidas3BButtonItm.Caption = "Facturas Recibidas3 [63]"
        Me.FacturasRecibidas3BButtonItm.Id = 160
        Me.FacturasRecibidas3BButtonItm.Name = "FacturasRecibidas3BButtonItm"
        '
        'FacturasRecibidas4BButtonItm
        '
        Me.FacturasRecibidas4BButtonItm.Caption = "Facturas Recibidas4 [63.12]"
        Me.FacturasRecibidas4BButtonItm.Id = 161
        Me.FacturasRecibidas4BButtonItm.Name = "FacturasRecibidas4BButtonItm"
        '
        'ImportCFDBarButtonItem
        '
        Me.ImportCFDBarButtonItem.Caption = "CDA. Importacion de CFDs"
        Me.ImportCFDBarButtonItem.Id = 41
        Me.ImportCFDBarButtonItem.ImageOptions.LargeImageIndex = 21
        Me.ImportCFDBarButtonItem.Name = "ImportCFDBarButtonItem"
        ToolTipTitleItem19.Text = "Importación de CFDs"
        ToolTipItem10.LeftIndent = 6
        ToolTipItem10.Text = "Esta opcion abre un formulario que permite seleccionar bajo que esquema se desea " &
    "realizar la importación de documentos."
        ToolTipTitleItem20.LeftIndent = 6
        ToolTipTitleItem20.Text = "RalleNia"
        SuperToolTip10.Items.Add(ToolTipTitleItem19)
        SuperToolTip10.Items.Add(ToolTipItem10)
        SuperToolTip10.Items.Add(ToolTipSeparatorItem10)
        SuperToolTip10.Items.Add(ToolTipTitleItem20)
        Me.ImportCFDBarButtonItem.SuperTip = SuperToolTip10
        '
        'SelectEsquemaImportDocumentBButtonItm
        '
        Me.SelectEsquemaImportDocumentBButtonItm.Caption = "Seleccion Esquema Importa Documento [61]"
        Me.SelectEsquemaImportDocumentBButtonItm.Id = 157
        Me.SelectEsquemaImportDocumentBButtonItm.Name = "SelectEsquemaImportDocumentBButtonItm"
        '
        'ConfigGralValidaNetBButtonItm
        '
        Me.ConfigGralValidaNetBButtonItm.Caption = "Configuración Gral ValidaNet [AAK1]"
        Me.ConfigGralValidaNetBButtonItm.Id = 147
        Me.ConfigGralValidaNetBButtonItm.Name = "ConfigGralValidaNetBButtonItm"
        '
        'AsistConfigInicialValidanetBButtonItm
        '
        Me.AsistConfigInicialValidanetBButtonItm.Caption = "Asistente Config Inicial Validanet [ACI]"
        Me.AsistConfigInicialValidanetBButtonItm.Id = 149
        Me.AsistConfigInicialValidanetBButtonItm.Name = "AsistConfigInicialValidanetBButtonItm"
        '
        'BarButtonItemConf_Fac_rec
        '
        Me.BarButtonItemConf_Fac_rec.Caption = "Conf. Ventana Facturas Recibidas"
        Me.BarButtonItemConf_Fac_rec.Id = 217
        Me.BarButtonItemConf_Fac_rec.Name = "BarButtonItemConf_Fac_rec"
        '
        'BarSubItem4
        '
        Me.BarSubItem4.Caption = "Procesos"
        Me.BarSubItem4.Id = 133
        Me.BarSubItem4.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.CHKValidaNetBButtonItm, "A. Verifica Tablas(ValidaNet) [DCV]"), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem11)})
        Me.BarSubItem4.Name = "BarSubItem4"
        '
        'CHKValidaNetBButtonItm
        '
        Me.CHKValidaNetBButtonItm.Caption = "Verifica Tablas(ValidaNet) [DCV]"
        Me.CHKValidaNetBButtonItm.Id = 182
        Me.CHKValidaNetBButtonItm.Name = "CHKValidaNetBButtonItm"
        '
        'BarSubItem11
        '
        Me.BarSubItem11.Caption = "Utilerias"
        Me.BarSubItem11.Id = 142
        Me.BarSubItem11.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.ParametrosUsoBarButtonItem, "E. Parámetros en uso [DJ]")})
        Me.BarSubItem11.Name = "BarSubItem11"
        '
        'ParametrosUsoBarButtonItem
        '
        Me.ParametrosUsoBarButtonItem.Caption = "Parámetros en uso"
        Me.ParametrosUsoBarButtonItem.Id = 212
        Me.ParametrosUsoBarButtonItem.ImageOptions.LargeImageIndex = 35
        Me.ParametrosUsoBarButtonItem.Name = "ParametrosUsoBarButtonItem"
        ToolTipTitleItem21.Text = "Parámetros en uso"
        ToolTipItem11.LeftIndent = 6
        ToolTipItem11.Text = "Permite visualizar los parámetros que están en uso en Facturak."
        ToolTipTitleItem22.LeftIndent = 6
        ToolTipTitleItem22.Text = "RalleNia"
        SuperToolTip11.Items.Add(ToolTipTitleItem21)
        SuperToolTip11.Items.Add(ToolTipItem11)
        SuperToolTip11.Items.Add(ToolTipSeparatorItem11)
        SuperToolTip11.Items.Add(ToolTipTitleItem22)
        Me.ParametrosUsoBarButtonItem.SuperTip = SuperToolTip11
        '
        'BarSubItem5
        '
        Me.BarSubItem5.Caption = "Clientes"
        Me.BarSubItem5.Id = 134
        Me.BarSubItem5.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem30), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem31), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem32)})
        Me.BarSubItem5.Name = "BarSubItem5"
        '
        'BarSubItem30
        '
        Me.BarSubItem30.Caption = "Evneren"
        Me.BarSubItem30.Id = 209
        Me.BarSubItem30.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.ConectorValidaNetSAPEvnerenBButtonItm, "A. Conector ValidaNet-SAP(Evneren) [82]")})
        Me.BarSubItem30.Name = "BarSubItem30"
        '
        'ConectorValidaNetSAPEvnerenBButtonItm
        '
        Me.ConectorValidaNetSAPEvnerenBButtonItm.Caption = "Conector ValidaNet-SAP(Evneren) [82]"
        Me.ConectorValidaNetSAPEvnerenBButtonItm.Id = 174
        Me.ConectorValidaNetSAPEvnerenBButtonItm.Name = "ConectorValidaNetSAPEvnerenBButtonItm"
        '
        'BarSubItem31
        '
        Me.BarSubItem31.Caption = "Albedor"
        Me.BarSubItem31.Id = 210
        Me.BarSubItem31.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.ConectorValidaNetAlbedorBButtonItm, "A. Conector ValidaNet-Albedor [82.01]")})
        Me.BarSubItem31.Name = "BarSubItem31"
        '
        'ConectorValidaNetAlbedorBButtonItm
        '
        Me.ConectorValidaNetAlbedorBButtonItm.Caption = "Conector ValidaNet-Albedor [82.01]"
        Me.ConectorValidaNetAlbedorBButtonItm.Id = 175
        Me.ConectorValidaNetAlbedorBButtonItm.Name = "ConectorValidaNetAlbedorBButtonItm"
        '
        'BarSubItem32
        '
        Me.BarSubItem32.Caption = "Dorvovik"
        Me.BarSubItem32.Id = 211
        Me.BarSubItem32.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.ConectorValidaNetDorvovikBButtonItm, "A. Conector ValidNet-Dorvovik [82.04]")})
        Me.BarSubItem32.Name = "BarSubItem32"
        '
        'ConectorValidaNetDorvovikBButtonItm
        '
        Me.ConectorValidaNetDorvovikBButtonItm.Caption = "Conector ValidNet-Dorvovik [82.04]"
        Me.ConectorValidaNetDorvovikBButtonItm.Id = 178
        Me.ConectorValidaNetDorvovikBButtonItm.Name = "ConectorValidaNetDorvovikBButtonItm"
        '
        'SmallImageStatus
        '
        Me.SmallImageStatus.ImageSize = New System.Drawing.Size(12, 12)
        Me.SmallImageStatus.ImageStream = CType(resources.GetObject("SmallImageStatus.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.SmallImageStatus.Images.SetKeyName(0, "User 3_12x12.png")
        Me.SmallImageStatus.Images.SetKeyName(1, "Software.png")
        Me.SmallImageStatus.Images.SetKeyName(2, "Robot Configuration.png")
        Me.SmallImageStatus.Images.SetKeyName(3, "12.png")
        '
        'rbbtnOperaciones
        '
        Me.rbbtnOperaciones.Caption = "Tipo Operacion"
        Me.rbbtnOperaciones.CategoryGuid = New System.Guid("ccb65908-327c-4036-891c-b54813d313a6")
        Me.rbbtnOperaciones.Id = 17
        Me.rbbtnOperaciones.ImageOptions.LargeImageIndex = 14
        Me.rbbtnOperaciones.Name = "rbbtnOperaciones"
        ToolTipTitleItem23.Text = "Tipo Operación"
        ToolTipItem12.LeftIndent = 6
        ToolTipItem12.Text = "Esta opción permite la captura de los Tipos de Operación."
        ToolTipTitleItem24.LeftIndent = 6
        ToolTipTitleItem24.Text = "RalleNia"
        SuperToolTip12.Items.Add(ToolTipTitleItem23)
        SuperToolTip12.Items.Add(ToolTipItem12)
        SuperToolTip12.Items.Add(ToolTipSeparatorItem12)
        SuperToolTip12.Items.Add(ToolTipTitleItem24)
        Me.rbbtnOperaciones.SuperTip = SuperToolTip12
        Me.rbbtnOperaciones.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'rbbtnSalir1
        '
        Me.rbbtnSalir1.Caption = "Salir"
        Me.rbbtnSalir1.Id = 23
        Me.rbbtnSalir1.ImageOptions.LargeImageIndex = 18
        Me.rbbtnSalir1.Name = "rbbtnSalir1"
        '
        'rbbtnSalir2
        '
        Me.rbbtnSalir2.Caption = "Salir"
        Me.rbbtnSalir2.Id = 24
        Me.rbbtnSalir2.ImageOptions.LargeImageIndex = 18
        Me.rbbtnSalir2.Name = "rbbtnSalir2"
        '
        'rbbtnSalir
        '
        Me.rbbtnSalir.Caption = "Salir"
        Me.rbbtnSalir.Id = 25
        Me.rbbtnSalir.ImageOptions.LargeImageIndex = 18
        Me.rbbtnSalir.Name = "rbbtnSalir"
        '
        'blblForma
        '
        Me.blblForma.Caption = "xFEM100010"
        Me.blblForma.CategoryGuid = New System.Guid("870e6238-ab15-4dd4-9005-0f1d5e785e1e")
        Me.blblForma.Id = 29
        Me.blblForma.Name = "blblForma"
        '
        'blblVersion
        '
        Me.blblVersion.Caption = "Version v2.0"
        Me.blblVersion.CategoryGuid = New System.Guid("870e6238-ab15-4dd4-9005-0f1d5e785e1e")
        Me.blblVersion.Id = 30
        Me.blblVersion.Name = "blblVersion"
        '
        'blblUsuario
        '
        Me.blblUsuario.Caption = "Usuario"
        Me.blblUsuario.Description = "Usuario [AUTENTICADO] en el sistema."
        Me.blblUsuario.Id = 33
        Me.blblUsuario.ImageOptions.ImageIndex = 0
        Me.blblUsuario.ItemAppearance.Normal.Options.UseBorderColor = True
        Me.blblUsuario.Name = "blblUsuario"
        '
        'blblProyecto
        '
        Me.blblProyecto.Caption = "Proyecto"
        Me.blblProyecto.Id = 34
        Me.blblProyecto.ImageOptions.ImageIndex = 1
        Me.blblProyecto.Name = "blblProyecto"
        '
        'ChkVerificationBarButtonItem
        '
        Me.ChkVerificationBarButtonItem.Caption = "&C. Verificación de tablas"
        Me.ChkVerificationBarButtonItem.Id = 40
        Me.ChkVerificationBarButtonItem.ImageOptions.LargeImageIndex = 7
        Me.ChkVerificationBarButtonItem.Name = "ChkVerificationBarButtonItem"
        ToolTipTitleItem25.Text = "Verificación de tablas"
        ToolTipItem13.LeftIndent = 6
        ToolTipItem13.Text = "Verifica y actualiza las tablas de Facturak."
        ToolTipTitleItem26.LeftIndent = 6
        ToolTipTitleItem26.Text = "RalleNia"
        SuperToolTip13.Items.Add(ToolTipTitleItem25)
        SuperToolTip13.Items.Add(ToolTipItem13)
        SuperToolTip13.Items.Add(ToolTipSeparatorItem13)
        SuperToolTip13.Items.Add(ToolTipTitleItem26)
        Me.ChkVerificationBarButtonItem.SuperTip = SuperToolTip13
        '
        'AntPendXEmitBarButtonItem
        '
        Me.AntPendXEmitBarButtonItem.Caption = "Anticipos pend. x emitir"
        Me.AntPendXEmitBarButtonItem.Id = 130
        Me.AntPendXEmitBarButtonItem.ImageOptions.LargeImageIndex = 1
        Me.AntPendXEmitBarButtonItem.Name = "AntPendXEmitBarButtonItem"
        Me.AntPendXEmitBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "J.  Configuración Addenda"
        Me.BarButtonItem2.Id = 135
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'BarSubItem6
        '
        Me.BarSubItem6.Caption = "Catalogos"
        Me.BarSubItem6.Id = 136
        Me.BarSubItem6.Name = "BarSubItem6"
        '
        'BarSubItem7
        '
        Me.BarSubItem7.Caption = "Facturación"
        Me.BarSubItem7.Id = 137
        Me.BarSubItem7.Name = "BarSubItem7"
        '
        'BarSubItem8
        '
        Me.BarSubItem8.Caption = "Facturación"
        Me.BarSubItem8.Id = 138
        Me.BarSubItem8.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.NuevaPrefacturaBButtonItm, "I.   Nueva Prefactura [130110]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.AnticiposPendientesEmitirBButtonItm, "J.  Anticipos Pendientes por Emitir [ANTPXE]")})
        Me.BarSubItem8.Name = "BarSubItem8"
        '
        'NuevaPrefacturaBButtonItm
        '
        Me.NuevaPrefacturaBButtonItm.Caption = "Nueva Prefactura [130110]"
        Me.NuevaPrefacturaBButtonItm.Id = 156
        Me.NuevaPrefacturaBButtonItm.Name = "NuevaPrefacturaBButtonItm"
        '
        'AnticiposPendientesEmitirBButtonItm
        '
        Me.AnticiposPendientesEmitirBButtonItm.Caption = "Anticipos Pendientes por Emitir [ANTPXE]"
        Me.AnticiposPendientesEmitirBButtonItm.Id = 183
        Me.AnticiposPendientesEmitirBButtonItm.Name = "AnticiposPendientesEmitirBButtonItm"
        '
        'ListadoCertificadoBButtonItm
        '
        Me.ListadoCertificadoBButtonItm.Caption = "Listado Certificado [AD2]"
        Me.ListadoCertificadoBButtonItm.Id = 143
        Me.ListadoCertificadoBButtonItm.Name = "ListadoCertificadoBButtonItm"
        '
        'ListaSellosFoliosBButtonItm
        '
        Me.ListaSellosFoliosBButtonItm.Caption = "Listado Sellos y Folios SAT [AD3]"
        Me.ListaSellosFoliosBButtonItm.Id = 144
        Me.ListaSellosFoliosBButtonItm.Name = "ListaSellosFoliosBButtonItm"
        '
        'ListaFoliosSATBButtonItm
        '
        Me.ListaFoliosSATBButtonItm.Caption = "Lista folios SAT [AE2]"
        Me.ListaFoliosSATBButtonItm.Id = 145
        Me.ListaFoliosSATBButtonItm.Name = "ListaFoliosSATBButtonItm"
        '
        'ConfigReciboNetBButtonItm
        '
        Me.ConfigReciboNetBButtonItm.Caption = "Configuración ReciboNet [AAK2]"
        Me.ConfigReciboNetBButtonItm.Id = 148
        Me.ConfigReciboNetBButtonItm.Name = "ConfigReciboNetBButtonItm"
        '
        'AsistConfigInicialRecibonetBButtonItm
        '
        Me.AsistConfigInicialRecibonetBButtonItm.Caption = "Asistente Config Inicial ReciboNet [AALA]"
        Me.AsistConfigInicialRecibonetBButtonItm.Id = 150
        Me.AsistConfigInicialRecibonetBButtonItm.Name = "AsistConfigInicialRecibonetBButtonItm"
        '
        'ImportacionExcelPrefacturasBButtonItm
        '
        Me.ImportacionExcelPrefacturasBButtonItm.Caption = "Importacion de Excel a prefacturas [CCACD]"
        Me.ImportacionExcelPrefacturasBButtonItm.Id = 151
        Me.ImportacionExcelPrefacturasBButtonItm.Name = "ImportacionExcelPrefacturasBButtonItm"
        '
        'FacturasCanceladasBButtonItm
        '
        Me.FacturasCanceladasBButtonItm.Caption = "Facturas Canceladas [CCC2]"
        Me.FacturasCanceladasBButtonItm.Id = 152
        Me.FacturasCanceladasBButtonItm.Name = "FacturasCanceladasBButtonItm"
        '
        'InterfaseAlphamicrosBButtonItm
        '
        Me.InterfaseAlphamicrosBButtonItm.Caption = "Interfase Alphamicros [GF]"
        Me.InterfaseAlphamicrosBButtonItm.Id = 155
        Me.InterfaseAlphamicrosBButtonItm.Name = "InterfaseAlphamicrosBButtonItm"
        '
        'ImportacionPrefacturasExcelBButtonItm
        '
        Me.ImportacionPrefacturasExcelBButtonItm.Caption = "Importación Prefacturas de Excel [64]"
        Me.ImportacionPrefacturasExcelBButtonItm.Id = 162
        Me.ImportacionPrefacturasExcelBButtonItm.Name = "ImportacionPrefacturasExcelBButtonItm"
        '
        'ImportArchivoExcelMiveViaBButtonItm
        '
        Me.ImportArchivoExcelMiveViaBButtonItm.Caption = "Importación Archivos Excel (Northwind Sonido) [64.11]"
        Me.ImportArchivoExcelMiveViaBButtonItm.Id = 163
        Me.ImportArchivoExcelMiveViaBButtonItm.Name = "ImportArchivoExcelMiveViaBButtonItm"
        '
        'ImportArchivosExcelBellaLiaBButtonItm
        '
        Me.ImportArchivosExcelBellaLiaBButtonItm.Caption = "Importación Archivos Excel (Fabrikam Estudio) [65]"
        Me.ImportArchivosExcelBellaLiaBButtonItm.Id = 164
        Me.ImportArchivosExcelBellaLiaBButtonItm.Name = "ImportArchivosExcelBellaLiaBButtonItm"
        '
        'ImportacionFacturasExcelInterfaseBButtonItm
        '
        Me.ImportacionFacturasExcelInterfaseBButtonItm.Caption = "Importación de Facturas Excel Interfase [EXL]"
        Me.ImportacionFacturasExcelInterfaseBButtonItm.Id = 165
        Me.ImportacionFacturasExcelInterfaseBButtonItm.Name = "ImportacionFacturasExcelInterfaseBButtonItm"
        '
        'ImportacionFacturasExcelInterfaseTMPBButtonItm
        '
        Me.ImportacionFacturasExcelInterfaseTMPBButtonItm.Caption = "Importación de Facturas Excel Interfase [EXL_TMP]"
        Me.ImportacionFacturasExcelInterfaseTMPBButtonItm.Id = 166
        Me.ImportacionFacturasExcelInterfaseTMPBButtonItm.Name = "ImportacionFacturasExcelInterfaseTMPBButtonItm"
        '
        'ImportacionFacturasExcelInterfase2018BButtonItm
        '
        Me.ImportacionFacturasExcelInterfase2018BButtonItm.Caption = "Importación de Facturas Excel Interfase [EXL_2018]"
        Me.ImportacionFacturasExcelInterfase2018BButtonItm.Id = 167
        Me.ImportacionFacturasExcelInterfase2018BButtonItm.Name = "ImportacionFacturasExcelInterfase2018BButtonItm"
        '
        'FacturasEmitidasSelneliaBButtonItm
        '
        Me.FacturasEmitidasSelneliaBButtonItm.Caption = "Facturas Emitidas(Selnelia) [5401]"
        Me.FacturasEmitidasSelneliaBButtonItm.Id = 168
        Me.FacturasEmitidasSelneliaBButtonItm.Name = "FacturasEmitidasSelneliaBButtonItm"
        '
        'PendientesEmitirBelsarelBButtonItm
        '
        Me.PendientesEmitirBelsarelBButtonItm.Caption = "Pendientes por Emitir(Belsarel) [5011]"
        Me.PendientesEmitirBelsarelBButtonItm.Id = 169
        Me.PendientesEmitirBelsarelBButtonItm.Name = "PendientesEmitirBelsarelBButtonItm"
        '
        'PendientesEmitirGalbedexBButtonItm
        '
        Me.PendientesEmitirGalbedexBButtonItm.Caption = "Pendientes por Emitir(Galbedex) [5012]"
        Me.PendientesEmitirGalbedexBButtonItm.Id = 170
        Me.PendientesEmitirGalbedexBButtonItm.Name = "PendientesEmitirGalbedexBButtonItm"
        '
        'EstacionamientoGarberexBButtonItm
        '
        Me.EstacionamientoGarberexBButtonItm.Caption = "Pendientes por Emitir(Garberex) [5013]"
        Me.EstacionamientoGarberexBButtonItm.Id = 171
        Me.EstacionamientoGarberexBButtonItm.Name = "EstacionamientoGarberexBButtonItm"
        '
        'ValraLioBButtonItm
        '
        Me.ValraLioBButtonItm.Caption = "Hotel Contoso Centro [5014]"
        Me.ValraLioBButtonItm.Id = 172
        Me.ValraLioBButtonItm.Name = "ValraLioBButtonItm"
        '
        'MonitorInterfaseBButtonItm
        '
        Me.MonitorInterfaseBButtonItm.Caption = "Monitor Interfase [76]"
        Me.MonitorInterfaseBButtonItm.Id = 173
        Me.MonitorInterfaseBButtonItm.Name = "MonitorInterfaseBButtonItm"
        '
        'ConectorFacturakAlbedorBButtonItm
        '
        Me.ConectorFacturakAlbedorBButtonItm.Caption = "Conector Facturak-Albedor [82.02]"
        Me.ConectorFacturakAlbedorBButtonItm.Id = 176
        Me.ConectorFacturakAlbedorBButtonItm.Name = "ConectorFacturakAlbedorBButtonItm"
        '
        'ConectorReciboNetAlbedorBButtonItm
        '
        Me.ConectorReciboNetAlbedorBButtonItm.Caption = "Conector ReciboNet-Albedor [82.03]"
        Me.ConectorReciboNetAlbedorBButtonItm.Id = 177
        Me.ConectorReciboNetAlbedorBButtonItm.Name = "ConectorReciboNetAlbedorBButtonItm"
        '
        'AcualizacionSellosFoliosSATBButtonItm
        '
        Me.AcualizacionSellosFoliosSATBButtonItm.Caption = "Actualización de Sellos y Folios del SAT [72]"
        Me.AcualizacionSellosFoliosSATBButtonItm.Id = 179
        Me.AcualizacionSellosFoliosSATBButtonItm.Name = "AcualizacionSellosFoliosSATBButtonItm"
        '
        'DescargaCertificadosBButtonItm
        '
        Me.DescargaCertificadosBButtonItm.Caption = "Descarga Certificados [DH]"
        Me.DescargaCertificadosBButtonItm.Id = 180
        Me.DescargaCertificadosBButtonItm.Name = "DescargaCertificadosBButtonItm"
        '
        'FacturasCreditosBButtonItm
        '
        Me.FacturasCreditosBButtonItm.Caption = "Facturas de los Créditos [XFEC500610]"
        Me.FacturasCreditosBButtonItm.Id = 181
        Me.FacturasCreditosBButtonItm.Name = "FacturasCreditosBButtonItm"
        '
        'ClientesMenuBSubItm
        '
        Me.ClientesMenuBSubItm.Caption = "Clientes"
        Me.ClientesMenuBSubItm.Id = 184
        Me.ClientesMenuBSubItm.ImageOptions.LargeImageIndex = 6
        Me.ClientesMenuBSubItm.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem12), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem13), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem14), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem15), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem16), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem17), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem18), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem19), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem20), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem21)})
        Me.ClientesMenuBSubItm.Name = "ClientesMenuBSubItm"
        '
        'BarSubItem12
        '
        Me.BarSubItem12.Caption = "Northwind Sonido"
        Me.BarSubItem12.Id = 185
        Me.BarSubItem12.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ImportArchivoExcelMiveViaBButtonItm)})
        Me.BarSubItem12.Name = "BarSubItem12"
        '
        'BarSubItem13
        '
        Me.BarSubItem13.Caption = "Fabrikam Estudio"
        Me.BarSubItem13.Id = 186
        Me.BarSubItem13.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ImportArchivosExcelBellaLiaBButtonItm)})
        Me.BarSubItem13.Name = "BarSubItem13"
        '
        'BarSubItem14
        '
        Me.BarSubItem14.Caption = "Selnelia"
        Me.BarSubItem14.Id = 187
        Me.BarSubItem14.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.FacturasEmitidasSelneliaBButtonItm)})
        Me.BarSubItem14.Name = "BarSubItem14"
        '
        'BarSubItem15
        '
        Me.BarSubItem15.Caption = "Belsarel"
        Me.BarSubItem15.Id = 188
        Me.BarSubItem15.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.PendientesEmitirBelsarelBButtonItm)})
        Me.BarSubItem15.Name = "BarSubItem15"
        '
        'BarSubItem16
        '
        Me.BarSubItem16.Caption = "Solremex"
        Me.BarSubItem16.Id = 189
        Me.BarSubItem16.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.PendientesEmitirGalbedexBButtonItm)})
        Me.BarSubItem16.Name = "BarSubItem16"
        '
        'BarSubItem17
        '
        Me.BarSubItem17.Caption = "Garberex"
        Me.BarSubItem17.Id = 190
        Me.BarSubItem17.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.EstacionamientoGarberexBButtonItm)})
        Me.BarSubItem17.Name = "BarSubItem17"
        '
        'BarSubItem18
        '
        Me.BarSubItem18.Caption = "Brisavan"
        Me.BarSubItem18.Id = 191
        Me.BarSubItem18.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ValraLioBButtonItm)})
        Me.BarSubItem18.Name = "BarSubItem18"
        '
        'BarSubItem19
        '
        Me.BarSubItem19.Caption = "Evneren"
        Me.BarSubItem19.Id = 192
        Me.BarSubItem19.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ConectorValidaNetSAPEvnerenBButtonItm)})
        Me.BarSubItem19.Name = "BarSubItem19"
        '
        'BarSubItem20
        '
        Me.BarSubItem20.Caption = "Albedor"
        Me.BarSubItem20.Id = 193
        Me.BarSubItem20.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ConectorValidaNetAlbedorBButtonItm), New DevExpress.XtraBars.LinkPersistInfo(Me.ConectorFacturakAlbedorBButtonItm), New DevExpress.XtraBars.LinkPersistInfo(Me.ConectorReciboNetAlbedorBButtonItm)})
        Me.BarSubItem20.Name = "BarSubItem20"
        '
        'BarSubItem21
        '
        Me.BarSubItem21.Caption = "Dorvovik"
        Me.BarSubItem21.Id = 194
        Me.BarSubItem21.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ConectorValidaNetDorvovikBButtonItm)})
        Me.BarSubItem21.Name = "BarSubItem21"
        '
        'BarSubItem22
        '
        Me.BarSubItem22.Caption = "BarSubItem22"
        Me.BarSubItem22.Id = 195
        Me.BarSubItem22.Name = "BarSubItem22"
        '
        'BarSubItem23
        '
        Me.BarSubItem23.Caption = "Northwind Sonido"
        Me.BarSubItem23.Id = 202
        Me.BarSubItem23.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.ImportArchivoExcelMiveViaBButtonItm, "A. Importación Archivos Excel (Northwind Sonido) [64.11]")})
        Me.BarSubItem23.Name = "BarSubItem23"
        '
        'BarSubItem24
        '
        Me.BarSubItem24.Caption = "Fabrikam Estudio"
        Me.BarSubItem24.Id = 203
        Me.BarSubItem24.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.ImportArchivosExcelBellaLiaBButtonItm, "A. Importación Archivos Excel (Fabrikam Estudio) [65]")})
        Me.BarSubItem24.Name = "BarSubItem24"
        '
        'BarSubItem25
        '
        Me.BarSubItem25.Caption = "Selnelia"
        Me.BarSubItem25.Id = 204
        Me.BarSubItem25.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.FacturasEmitidasSelneliaBButtonItm, "A. Facturas Emitidas(Selnelia) [5401]")})
        Me.BarSubItem25.Name = "BarSubItem25"
        '
        'BarSubItem26
        '
        Me.BarSubItem26.Caption = "Belsarel"
        Me.BarSubItem26.Id = 205
        Me.BarSubItem26.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.PendientesEmitirBelsarelBButtonItm, "A. Pendientes por Emitir(Belsarel) [5011]")})
        Me.BarSubItem26.Name = "BarSubItem26"
        '
        'BarSubItem27
        '
        Me.BarSubItem27.Caption = "Galbedex"
        Me.BarSubItem27.Id = 206
        Me.BarSubItem27.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.PendientesEmitirGalbedexBButtonItm, "A. Pendientes por Emitir(Galbedex) [5012]")})
        Me.BarSubItem27.Name = "BarSubItem27"
        '
        'BarSubItem28
        '
        Me.BarSubItem28.Caption = "Garberex"
        Me.BarSubItem28.Id = 207
        Me.BarSubItem28.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.EstacionamientoGarberexBButtonItm, "A. Pendientes por Emitir(Garberex) [5013]")})
        Me.BarSubItem28.Name = "BarSubItem28"
        '
        'BarSubItem29
        '
        Me.BarSubItem29.Caption = "Brisavan"
        Me.BarSubItem29.Id = 208
        Me.BarSubItem29.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.ValraLioBButtonItm, "A. Hotel Contoso Centro [5014]")})
        Me.BarSubItem29.Name = "BarSubItem29"
        '
        'BarButtonItem4
        '
        Me.BarButtonItem4.Caption = "prueba"
        Me.BarButtonItem4.Id = 213
        Me.BarButtonItem4.Name = "BarButtonItem4"
        '
        'BarButtonItem5
        '
        Me.BarButtonItem5.Caption = "BarButtonItem5"
        Me.BarButtonItem5.Id = 214
        Me.BarButtonItem5.Name = "BarButtonItem5"
        '
        'BarButtonItem6
        '
        Me.BarButtonItem6.Caption = "BarButtonItem6"
        Me.BarButtonItem6.Id = 215
        Me.BarButtonItem6.Name = "BarButtonItem6"
        '
        'BarButtonItem7
        '
        Me.BarButtonItem7.Caption = "Monitorear facturas"
        Me.BarButtonItem7.Id = 216
        Me.BarButtonItem7.Name = "BarButtonItem7"
        Me.BarButtonItem7.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'MonitorCancelacionesBarButtonItem
        '
        Me.MonitorCancelacionesBarButtonItem.Caption = "Monitor Cancelaciones [MCAN]"
        Me.MonitorCancelacionesBarButtonItem.Id = 219
        Me.MonitorCancelacionesBarButtonItem.Name = "MonitorCancelacionesBarButtonItem"
        ToolTipTitleItem27.Text = "Monitor de cancelaciones"
        ToolTipItem14.LeftIndent = 6
        ToolTipItem14.Text = "Interfaz para monitorear los comprobantes que se encuentran en proceso de cancela" &
    "ción y que requieren una respuesta."
        ToolTipTitleItem28.LeftIndent = 6
        ToolTipTitleItem28.Text = "RalleNia"
        SuperToolTip14.Items.Add(ToolTipTitleItem27)
        SuperToolTip14.Items.Add(ToolTipItem14)
        SuperToolTip14.Items.Add(ToolTipTitleItem28)
        Me.MonitorCancelacionesBarButtonItem.SuperTip = SuperToolTip14
        '
        'LargeImage
        '
        Me.LargeImage.ImageSize = New System.Drawing.Size(32, 32)
        Me.LargeImage.ImageStream = CType(resources.GetObject("LargeImage.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImage.Images.SetKeyName(0, "Documents New_32x32.png")
        Me.LargeImage.Images.SetKeyName(1, "Documents Timestamp_32x32.png")
        Me.LargeImage.Images.SetKeyName(2, "Documents Check Out_32x32.png")
        Me.LargeImage.Images.SetKeyName(3, "Documents Check_32x32.png")
        Me.LargeImage.Images.SetKeyName(4, "Documents Delete_32x32.png")
        Me.LargeImage.Images.SetKeyName(5, "Perspective Save Configuration_32x32.png")
        Me.LargeImage.Images.SetKeyName(6, "Group_32x32.png")
        Me.LargeImage.Images.SetKeyName(7, "Shipping 2.png")
        Me.LargeImage.Images.SetKeyName(8, "Software.png")
        Me.LargeImage.Images.SetKeyName(9, "Bank 2 Add_32x32.png")
        Me.LargeImage.Images.SetKeyName(10, "Building_32x32.png")
        Me.LargeImage.Images.SetKeyName(11, "Graphic-Design_32x32.png")
        Me.LargeImage.Images.SetKeyName(12, "Industrial_32x32.png")
        Me.LargeImage.Images.SetKeyName(13, "Industrial-2_32x32.png")
        Me.LargeImage.Images.SetKeyName(14, "Mathematics_32x32.png")
        Me.LargeImage.Images.SetKeyName(15, "Printing-and-Publishing_32x32.png")
        Me.LargeImage.Images.SetKeyName(16, "Security_32x32.png")
        Me.LargeImage.Images.SetKeyName(17, "Mail List.png")
        Me.LargeImage.Images.SetKeyName(18, "Logout.png")
        Me.LargeImage.Images.SetKeyName(19, "Document Forward.png")
        Me.LargeImage.Images.SetKeyName(20, "XML Data 2.png")
        Me.LargeImage.Images.SetKeyName(21, "Documents Down.png")
        Me.LargeImage.Images.SetKeyName(22, "Hard Drive Configuration.png")
        Me.LargeImage.Images.SetKeyName(23, "Robot.png")
        Me.LargeImage.Images.SetKeyName(24, "Warning.png")
        Me.LargeImage.Images.SetKeyName(25, "Robot Configuration.png")
        Me.LargeImage.Images.SetKeyName(26, "Global Settings.png")
        Me.LargeImage.Images.SetKeyName(27, "Symbol Configuration.png")
        Me.LargeImage.Images.SetKeyName(28, "1374806597_file-manager.png")
        Me.LargeImage.Images.SetKeyName(29, "1381616792_application-vnd.ms-excel.png")
        Me.LargeImage.Images.SetKeyName(30, "1383956585_stamp.png")
        Me.LargeImage.Images.SetKeyName(31, "1392936262_Android-QR-Code.png")
        Me.LargeImage.Images.SetKeyName(32, "Eng.png")
        Me.LargeImage.Images.SetKeyName(33, "12.png")
        Me.LargeImage.Images.SetKeyName(34, "Document Refresh 2.png")
        Me.LargeImage.Images.SetKeyName(35, "1407447721_advance_search.png")
        Me.LargeImage.Images.SetKeyName(36, "BtnTimbrado_20171101113423.PNG")
        Me.LargeImage.Images.SetKeyName(37, "Loan Edit 1.png")
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1, Me.RibbonPageGroup6})
        Me.RibbonPage1.MergeOrder = 0
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "A. Configuracion"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.rbbtnEmpresa)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.rbbtnPlantillaCorreo)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.rbbtnFormatoImpresion)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.PrintRulesBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.GeneralConfigBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.AsistenteBarButtonItem)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "A. Configuracion General"
        '
        'RibbonPageGroup6
        '
        Me.RibbonPageGroup6.ItemLinks.Add(Me.rbbtnSalir1)
        Me.RibbonPageGroup6.Name = "RibbonPageGroup6"
        Me.RibbonPageGroup6.Text = "Salir"
        Me.RibbonPageGroup6.Visible = False
        '
        'RibbonPage3
        '
        Me.RibbonPage3.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.SuppliersRibbonPageGroup, Me.RibbonPageGroup7})
        Me.RibbonPage3.MergeOrder = 1
        Me.RibbonPage3.Name = "RibbonPage3"
        Me.RibbonPage3.Text = "B. Catalogos"
        '
        'SuppliersRibbonPageGroup
        '
        Me.SuppliersRibbonPageGroup.ItemLinks.Add(Me.SuppliersBarButtonItem)
        Me.SuppliersRibbonPageGroup.Name = "SuppliersRibbonPageGroup"
        Me.SuppliersRibbonPageGroup.Text = "B. Proveedores"
        '
        'RibbonPageGroup7
        '
        Me.RibbonPageGroup7.ItemLinks.Add(Me.rbbtnSalir2)
        Me.RibbonPageGroup7.Name = "RibbonPageGroup7"
        Me.RibbonPageGroup7.Text = "Salir"
        '
        'RibbonPage2
        '
        Me.RibbonPage2.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup3, Me.ImportCFDRibbonPageGroup, Me.ReceivedInvoicesRibbonPageGroup, Me.RibbonPageGroup8})
        Me.RibbonPage2.MergeOrder = 2
        Me.RibbonPage2.Name = "RibbonPage2"
        Me.RibbonPage2.Text = "C. Validacion"
        '
        'RibbonPageGroup3
        '
        Me.RibbonPageGroup3.ItemLinks.Add(Me.PagosRecibidosFormButton)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.Text = "Consulta"
        '
        'ImportCFDRibbonPageGroup
        '
        Me.ImportCFDRibbonPageGroup.ItemLinks.Add(Me.ImportCFDBarButtonItem)
        Me.ImportCFDRibbonPageGroup.Name = "ImportCFDRibbonPageGroup"
        Me.ImportCFDRibbonPageGroup.Text = "D. Importacion de Facturas"
        '
        'ReceivedInvoicesRibbonPageGroup
        '
        Me.ReceivedInvoicesRibbonPageGroup.ItemLinks.Add(Me.ReceivedInvoicesBarButtonItem)
        Me.ReceivedInvoicesRibbonPageGroup.Name = "ReceivedInvoicesRibbonPageGroup"
        Me.ReceivedInvoicesRibbonPageGroup.Text = "E. Recepcion de Facturas"
        '
        'RibbonPageGroup8
        '
        Me.RibbonPageGroup8.ItemLinks.Add(Me.rbbtnSalir)
        Me.RibbonPageGroup8.Name = "RibbonPageGroup8"
        Me.RibbonPageGroup8.Text = "Salir"
        '
        'ProcessesRibbonPage
        '
        Me.ProcessesRibbonPage.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.ProcessesRibbonPageGroup})
        Me.ProcessesRibbonPage.MergeOrder = 3
        Me.ProcessesRibbonPage.Name = "ProcessesRibbonPage"
        Me.ProcessesRibbonPage.Text = "D. Procesos"
        '
        'ProcessesRibbonPageGroup
        '
        Me.ProcessesRibbonPageGroup.ItemLinks.Add(Me.ChkVerificationBarButtonItem)
        Me.ProcessesRibbonPageGroup.Name = "ProcessesRibbonPageGroup"
        Me.ProcessesRibbonPageGroup.Text = "Procesos"
        '
        'UtilitiesRibbonPage
        '
        Me.UtilitiesRibbonPage.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.GeneralRibbonPageGroup})
        Me.UtilitiesRibbonPage.MergeOrder = 4
        Me.UtilitiesRibbonPage.Name = "UtilitiesRibbonPage"
        Me.UtilitiesRibbonPage.Text = "E. Utilerias"
        '
        'GeneralRibbonPageGroup
        '
        Me.GeneralRibbonPageGroup.ItemLinks.Add(Me.ParametrosUsoBarButtonItem)
        Me.GeneralRibbonPageGroup.Name = "GeneralRibbonPageGroup"
        Me.GeneralRibbonPageGroup.Text = "General"
        '
        'RibbonStatusBar
        '
        Me.RibbonStatusBar.ItemLinks.Add(Me.blblForma)
        Me.RibbonStatusBar.ItemLinks.Add(Me.blblVersion)
        Me.RibbonStatusBar.ItemLinks.Add(Me.blblUsuario)
        Me.RibbonStatusBar.ItemLinks.Add(Me.blblProyecto)
        Me.RibbonStatusBar.Location = New System.Drawing.Point(0, 505)
        Me.RibbonStatusBar.Name = "RibbonStatusBar"
        Me.RibbonStatusBar.Ribbon = Me.RibbonControl
        Me.RibbonStatusBar.Size = New System.Drawing.Size(1366, 31)
        '
        'DescargarCatalogosCfdi33BarButtonItem
        '
        Me.DescargarCatalogosCfdi33BarButtonItem.Caption = "Descargar Catalogos del SAT"
        Me.DescargarCatalogosCfdi33BarButtonItem.Id = 120
        Me.DescargarCatalogosCfdi33BarButtonItem.ImageOptions.LargeImageIndex = 7
        Me.DescargarCatalogosCfdi33BarButtonItem.Name = "DescargarCatalogosCfdi33BarButtonItem"
        ToolTipTitleItem29.Text = "Descargar Catálogos del SAT"
        ToolTipItem15.LeftIndent = 6
        ToolTipItem15.Text = "Descarga los catálogos del CFDI 3.3"
        ToolTipTitleItem30.LeftIndent = 6
        ToolTipTitleItem30.Text = "RalleNia"
        SuperToolTip15.Items.Add(ToolTipTitleItem29)
        SuperToolTip15.Items.Add(ToolTipItem15)
        SuperToolTip15.Items.Add(ToolTipSeparatorItem14)
        SuperToolTip15.Items.Add(ToolTipTitleItem30)
        Me.DescargarCatalogosCfdi33BarButtonItem.SuperTip = SuperToolTip15
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1366, 536)
        Me.Controls.Add(Me.RibbonStatusBar)
        Me.Controls.Add(Me.RibbonControl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.Name = "MainForm"
        Me.Ribbon = Me.RibbonControl
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.StatusBar = Me.RibbonStatusBar
        Me.Text = "ValidaNET"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SmallImageStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents AcualizacionSellosFoliosSATBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents AntPendXEmitBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents AnticiposPendientesEmitirBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents AsistConfigInicialRecibonetBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents AsistConfigInicialValidanetBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents AsistenteBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem10 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem11 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem12 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem13 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem14 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem15 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem16 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem17 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem18 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem19 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem2 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem20 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem3 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem4 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem5 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem6 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem7 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem8 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem9 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents CHKValidaNetBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ChkVerificationBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ClientesMenuBSubItm As DevExpress.XtraBars.BarSubItem
    Friend WithEvents ConectorFacturakAlbedorBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ConectorReciboNetAlbedorBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ConectorValidaNetAlbedorBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ConectorValidaNetDorvovikBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ConectorValidaNetSAPEvnerenBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ConfigGralValidaNetBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ConfigReciboNetBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ConfigReglasImpresionBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents DescargaCertificadosBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DescargarCatalogosCfdi33BarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents EstacionamientoGarberexBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents FacturasCanceladasBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents FacturasCreditosBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents FacturasEmitidasSelneliaBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents FacturasRecibidas2BButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents FacturasRecibidas3BButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents FacturasRecibidas4BButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents FacturasRecibidasBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents FormatosImpresionBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GeneralConfigBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GeneralRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ImportArchivoExcelMiveViaBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImportArchivosExcelBellaLiaBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImportCFDBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImportCFDRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ImportacionExcelPrefacturasBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImportacionFacturasExcelInterfase2018BButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImportacionFacturasExcelInterfaseBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImportacionFacturasExcelInterfaseTMPBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImportacionPrefacturasExcelBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents InterfaseAlphamicrosBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents LargeImage As DevExpress.Utils.ImageCollection
    Friend WithEvents ListaFoliosSATBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ListaSellosFoliosBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ListadoCertificadoBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents MonitorInterfaseBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents NuevaPrefacturaBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PagosRecibidosFormButton As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PendientesEmitirBelsarelBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PendientesEmitirGalbedexBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PopupMenu1 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents PrintRulesBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ProcessesRibbonPage As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents ProcessesRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ReceivedInvoicesBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ReceivedInvoicesRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ReglasImpresionBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPage3 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup3 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup6 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup7 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup8 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonStatusBar As DevExpress.XtraBars.Ribbon.RibbonStatusBar
    Friend WithEvents SelectEsquemaImportDocumentBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SmallImageStatus As DevExpress.Utils.ImageCollection
    Friend WithEvents SuppliersBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SuppliersRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents UtilitiesRibbonPage As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents ValraLioBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rbbtnEmpresa As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rbbtnFormatoImpresion As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rbbtnOperaciones As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rbbtnPlantillaCorreo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rbbtnSalir As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rbbtnSalir1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rbbtnSalir2 As DevExpress.XtraBars.BarButtonItem
End Class
