Partial Class xFEC501010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem3 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem4 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem5 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip11 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem6 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC501010))
        Me.RpMinetraSoftware = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RgOpcionesCFDI = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.XtraToolBar = New DevExpress.XtraBars.BarButtonItem()
        Me.XtraExcel = New DevExpress.XtraBars.BarButtonItem()
        Me.XtraPrintExcel = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.RgConfiguracion = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.XtraConfiguraciones = New DevExpress.XtraBars.BarButtonItem()
        Me.BarCancel = New DevExpress.XtraBars.BarSubItem()
        Me.barPDFConverter = New DevExpress.XtraBars.BarButtonItem()
        Me.barImpresoraMatricial = New DevExpress.XtraBars.BarButtonItem()
        Me.barEfectosFormas = New DevExpress.XtraBars.BarButtonItem()
        Me.barImpresorasTermicas = New DevExpress.XtraBars.BarButtonItem()
        Me.BarDiseñoFormato = New DevExpress.XtraBars.BarButtonItem()
        Me.barFormatoCertificados = New DevExpress.XtraBars.BarButtonItem()
        Me.barSettingsEdi = New DevExpress.XtraBars.BarButtonItem()
        Me.barSettingsSMTP = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnCertificadoCredencialImport = New DevExpress.XtraBars.BarButtonItem()
        Me.RgSoporte = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RgPDFConversor = New DevExpress.XtraBars.BarButtonItem()
        Me.RgVentana = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.rgCertificados = New DevExpress.XtraBars.BarButtonItem()
        Me.RgEditorXml = New DevExpress.XtraBars.BarButtonItem()
        Me.RgPDFXML = New DevExpress.XtraBars.BarButtonItem()
        Me.BarActualizarCatalogo = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonImages = New DevExpress.Utils.ImageCollection(Me.components)
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.GridControl = New DevExpress.XtraGrid.GridControl()
        Me.GridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.MontoColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.DescripcionColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FechaComprobanteColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.EstatusRecudroId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FechaProcesoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ProveedorColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.IdentificacionColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TotalColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TotalComercial1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TotalImpuesto1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BarButtonItem4_Column1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.btnModificarColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.IdComprobanteColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColumnBarra = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColumnStatusQR = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.NavBarControl = New DevExpress.XtraNavBar.NavBarControl()
        Me.NavBarGroup1 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarGroupControlContainer = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.txtRFC = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.CheckedComboBoxEdit3 = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.ComboBoxEdit1 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.NavBarItem1 = New DevExpress.XtraNavBar.NavBarItem()
        Me.XtraProgressControl = New LORVAVEX.MINETRA.WinForms.XtraProgressControl()
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonImages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NavBarControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NavBarControl.SuspendLayout()
        Me.NavBarGroupControlContainer.SuspendLayout()
        CType(Me.CheckedComboBoxEdit3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComboBoxEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.XtraToolBar, Me.XtraExcel, Me.BarButtonItem2, Me.XtraConfiguraciones, Me.RgPDFConversor, Me.RgEditorXml, Me.rgCertificados, Me.RgPDFXML, Me.barPDFConverter, Me.barEfectosFormas, Me.barImpresorasTermicas, Me.BarCancel, Me.barImpresoraMatricial, Me.BarDiseñoFormato, Me.barFormatoCertificados, Me.BarActualizarCatalogo, Me.BtnCertificadoCredencialImport, Me.XtraPrintExcel, Me.barSettingsEdi, Me.barSettingsSMTP})
        Me.RibbonControl.LargeImages = Me.RibbonImages
        Me.RibbonControl.MaxItemId = 35
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RpMinetraSoftware})
        Me.RibbonControl.Size = New System.Drawing.Size(782, 130)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.GridControl)
        Me.ClientPanel.Controls.Add(Me.XtraProgressControl)
        Me.ClientPanel.Controls.Add(Me.NavBarControl)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
        Me.ClientPanel.Size = New System.Drawing.Size(782, 418)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "Agregar_16x16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "Edit_16x16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "Borrar_16x16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Cancelar_16x16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(4, "SAT.ico")
        Me.GeneralSmallImageCollection.Images.SetKeyName(5, "e_book.ico")
        '
        'RpMinetraSoftware
        '
        Me.RpMinetraSoftware.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RgOpcionesCFDI, Me.RgConfiguracion, Me.RgSoporte, Me.RgVentana})
        Me.RpMinetraSoftware.Name = "RpMinetraSoftware"
        Me.RpMinetraSoftware.Text = "Comprobante Fiscal Digital (CFDI)"
        '
        'RgOpcionesCFDI
        '
        Me.RgOpcionesCFDI.ItemLinks.Add(Me.XtraToolBar)
        Me.RgOpcionesCFDI.ItemLinks.Add(Me.XtraExcel)
        Me.RgOpcionesCFDI.ItemLinks.Add(Me.XtraPrintExcel)
        Me.RgOpcionesCFDI.ItemLinks.Add(Me.BarButtonItem2)
        Me.RgOpcionesCFDI.Name = "RgOpcionesCFDI"
        Me.RgOpcionesCFDI.Text = "Opciones"
        '
        'XtraToolBar
        '
        Me.XtraToolBar.Caption = "Actualizar"
        Me.XtraToolBar.Id = 7
        Me.XtraToolBar.ImageOptions.LargeImageIndex = 0
        Me.XtraToolBar.Name = "XtraToolBar"
        ToolTipTitleItem1.Text = "Actualizar"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Actualizar"
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "Editar"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.XtraToolBar.SuperTip = SuperToolTip1
        '
        'XtraExcel
        '
        Me.XtraExcel.Caption = "Subir Excel CFDI"
        Me.XtraExcel.Id = 8
        Me.XtraExcel.ImageOptions.LargeImageIndex = 1
        Me.XtraExcel.Name = "XtraExcel"
        ToolTipTitleItem3.Text = "Subir Excel CFDI"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Subir Excel con comprobantes fiscales digitales."
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = "Editar"
        SuperToolTip3.Items.Add(ToolTipTitleItem3)
        SuperToolTip3.Items.Add(ToolTipItem2)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip3.Items.Add(ToolTipTitleItem4)
        Me.XtraExcel.SuperTip = SuperToolTip3
        '
        'XtraPrintExcel
        '
        Me.XtraPrintExcel.Caption = "Imprimir Excel"
        Me.XtraPrintExcel.Id = 32
        Me.XtraPrintExcel.ImageOptions.LargeImageIndex = 13
        Me.XtraPrintExcel.Name = "XtraPrintExcel"
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "Eliminar"
        Me.BarButtonItem2.Id = 9
        Me.BarButtonItem2.ImageOptions.LargeImageIndex = 5
        Me.BarButtonItem2.Name = "BarButtonItem2"
        ToolTipTitleItem5.Text = "Eliminar"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Eliminar CFDI"
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = "Editar"
        SuperToolTip5.Items.Add(ToolTipTitleItem5)
        SuperToolTip5.Items.Add(ToolTipItem3)
        SuperToolTip5.Items.Add(ToolTipSeparatorItem3)
        SuperToolTip5.Items.Add(ToolTipTitleItem6)
        Me.BarButtonItem2.SuperTip = SuperToolTip5
        '
        'RgConfiguracion
        '
        Me.RgConfiguracion.ItemLinks.Add(Me.XtraConfiguraciones)
        Me.RgConfiguracion.ItemLinks.Add(Me.BarCancel)
        Me.RgConfiguracion.ItemLinks.Add(Me.BtnCertificadoCredencialImport)
        Me.RgConfiguracion.Name = "RgConfiguracion"
        Me.RgConfiguracion.Text = "Configuración"
        Me.RgConfiguracion.Visible = False
        '
        'XtraConfiguraciones
        '
        Me.XtraConfiguraciones.Caption = "Módulo"
        Me.XtraConfiguraciones.Id = 10
        Me.XtraConfiguraciones.ImageOptions.LargeImageIndex = 4
        Me.XtraConfiguraciones.Name = "XtraConfiguraciones"
        ToolTipTitleItem7.Text = "Módulo"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Configuración"
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "Editar"
        SuperToolTip7.Items.Add(ToolTipTitleItem7)
        SuperToolTip7.Items.Add(ToolTipItem4)
        SuperToolTip7.Items.Add(ToolTipSeparatorItem4)
        SuperToolTip7.Items.Add(ToolTipTitleItem8)
        Me.XtraConfiguraciones.SuperTip = SuperToolTip7
        '
        'BarCancel
        '
        Me.BarCancel.Caption = "Ver Errores"
        Me.BarCancel.Id = 22
        Me.BarCancel.ImageOptions.LargeImageIndex = 11
        Me.BarCancel.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.barPDFConverter), New DevExpress.XtraBars.LinkPersistInfo(Me.barImpresoraMatricial), New DevExpress.XtraBars.LinkPersistInfo(Me.barEfectosFormas), New DevExpress.XtraBars.LinkPersistInfo(Me.barImpresorasTermicas), New DevExpress.XtraBars.LinkPersistInfo(Me.BarDiseñoFormato), New DevExpress.XtraBars.LinkPersistInfo(Me.barFormatoCertificados), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSettingsEdi, DevExpress.XtraBars.BarItemPaintStyle.Standard), New DevExpress.XtraBars.LinkPersistInfo(Me.barSettingsSMTP)})
        Me.BarCancel.Name = "BarCancel"
        '
        'barPDFConverter
        '
        Me.barPDFConverter.Caption = "Programas para la conversión de archivos PDF a XML:"
        Me.barPDFConverter.Id = 16
        Me.barPDFConverter.ImageOptions.ImageIndex = 4
        Me.barPDFConverter.ImageOptions.LargeImageIndex = 11
        Me.barPDFConverter.Name = "barPDFConverter"
        '
        'barImpresoraMatricial
        '
        Me.barImpresoraMatricial.Caption = "Impresora Matricial:"
        Me.barImpresoraMatricial.Id = 23
        Me.barImpresoraMatricial.ImageOptions.ImageIndex = 5
        Me.barImpresoraMatricial.Name = "barImpresoraMatricial"
        '
        'barEfectosFormas
        '
        Me.barEfectosFormas.Caption = "Efectos en formas"
        Me.barEfectosFormas.Id = 20
        Me.barEfectosFormas.ImageOptions.ImageIndex = 4
        Me.barEfectosFormas.ImageOptions.LargeImageIndex = 11
        Me.barEfectosFormas.Name = "barEfectosFormas"
        '
        'barImpresorasTermicas
        '
        Me.barImpresorasTermicas.Caption = "Impresoras Térmicas:"
        Me.barImpresorasTermicas.Id = 21
        Me.barImpresorasTermicas.ImageOptions.ImageIndex = 5
        Me.barImpresorasTermicas.ImageOptions.LargeImageIndex = 11
        Me.barImpresorasTermicas.Name = "barImpresorasTermicas"
        '
        'BarDiseñoFormato
        '
        Me.BarDiseñoFormato.Caption = "Diseños de Formatos:"
        Me.BarDiseñoFormato.Id = 24
        Me.BarDiseñoFormato.ImageOptions.ImageIndex = 4
        Me.BarDiseñoFormato.ImageOptions.LargeImageIndex = 11
        Me.BarDiseñoFormato.Name = "BarDiseñoFormato"
        '
        'barFormatoCertificados
        '
        Me.barFormatoCertificados.Caption = "Certificados"
        Me.barFormatoCertificados.Id = 25
        Me.barFormatoCertificados.ImageOptions.ImageIndex = 5
        Me.barFormatoCertificados.ImageOptions.LargeImageIndex = 11
        Me.barFormatoCertificados.Name = "barFormatoCertificados"
        '
        'barSettingsEdi
        '
        Me.barSettingsEdi.Caption = "Comportamiento al enviar reportes a PDF:"
        Me.barSettingsEdi.Id = 33
        Me.barSettingsEdi.ImageOptions.ImageIndex = 4
        Me.barSettingsEdi.Name = "barSettingsEdi"
        '
        'barSettingsSMTP
        '
        Me.barSettingsSMTP.Caption = "Cuentas de Correo Electrónico"
        Me.barSettingsSMTP.Id = 34
        Me.barSettingsSMTP.ImageOptions.ImageIndex = 5
        Me.barSettingsSMTP.Name = "barSettingsSMTP"
        '
        'BtnCertificadoCredencialImport
        '
        Me.BtnCertificadoCredencialImport.Caption = "Credenciales CSD"
        Me.BtnCertificadoCredencialImport.Id = 31
        Me.BtnCertificadoCredencialImport.ImageOptions.LargeImageIndex = 12
        Me.BtnCertificadoCredencialImport.Name = "BtnCertificadoCredencialImport"
        '
        'RgSoporte
        '
        Me.RgSoporte.ItemLinks.Add(Me.RgPDFConversor)
        Me.RgSoporte.Name = "RgSoporte"
        Me.RgSoporte.Text = "Soporte y Ventanas"
        '
        'RgPDFConversor
        '
        Me.RgPDFConversor.Caption = "Manual Usuario"
        Me.RgPDFConversor.Id = 11
        Me.RgPDFConversor.ImageOptions.LargeImageIndex = 2
        Me.RgPDFConversor.Name = "RgPDFConversor"
        ToolTipTitleItem9.Text = "Manual Usuario"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Abrir manual de usuario"
        ToolTipTitleItem10.LeftIndent = 6
        ToolTipTitleItem10.Text = "Soporte"
        SuperToolTip9.Items.Add(ToolTipTitleItem9)
        SuperToolTip9.Items.Add(ToolTipItem5)
        SuperToolTip9.Items.Add(ToolTipSeparatorItem5)
        SuperToolTip9.Items.Add(ToolTipTitleItem10)
        Me.RgPDFConversor.SuperTip = SuperToolTip9
        '
        'RgVentana
        '
        Me.RgVentana.ItemLinks.Add(Me.rgCertificados)
        Me.RgVentana.ItemLinks.Add(Me.RgEditorXml)
        Me.RgVentana.ItemLinks.Add(Me.RgPDFXML)
        Me.RgVentana.Name = "RgVentana"
        Me.RgVentana.Text = "Ventana"
        '
        'rgCertificados
        '
        Me.rgCertificados.Caption = "Eliminar"
        Me.rgCertificados.Id = 13
        Me.rgCertificados.ImageOptions.LargeImageIndex = 9
        Me.rgCertificados.Name = "rgCertificados"
        '
        'RgEditorXml
        '
        Me.RgEditorXml.Caption = "Editor de XML"
        Me.RgEditorXml.Id = 12
        Me.RgEditorXml.ImageOptions.LargeImageIndex = 8
        Me.RgEditorXml.Name = "RgEditorXml"
        ToolTipTitleItem11.Text = "Editor de XML"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Importar, editar o validar archivo de XML"
        ToolTipTitleItem12.LeftIndent = 6
        ToolTipTitleItem12.Text = "Editar"
        SuperToolTip11.Items.Add(ToolTipTitleItem11)
        SuperToolTip11.Items.Add(ToolTipItem6)
        SuperToolTip11.Items.Add(ToolTipSeparatorItem6)
        SuperToolTip11.Items.Add(ToolTipTitleItem12)
        Me.RgEditorXml.SuperTip = SuperToolTip11
        '
        'RgPDFXML
        '
        Me.RgPDFXML.Caption = "Conversión de PDF a XML"
        Me.RgPDFXML.Id = 15
        Me.RgPDFXML.ImageOptions.LargeImageIndex = 10
        Me.RgPDFXML.Name = "RgPDFXML"
        '
        'BarActualizarCatalogo
        '
        Me.BarActualizarCatalogo.Caption = "Efectos en impresos"
        Me.BarActualizarCatalogo.Id = 30
        Me.BarActualizarCatalogo.ImageOptions.ImageIndex = 4
        Me.BarActualizarCatalogo.Name = "BarActualizarCatalogo"
        '
        'RibbonImages
        '
        Me.RibbonImages.ImageSize = New System.Drawing.Size(32, 32)
        Me.RibbonImages.ImageStream = CType(resources.GetObject("RibbonImages.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.RibbonImages.Images.SetKeyName(0, "Sello.ico")
        Me.RibbonImages.Images.SetKeyName(1, "C.ico")
        Me.RibbonImages.Images.SetKeyName(2, "Validación XML.ico")
        Me.RibbonImages.Images.SetKeyName(3, "enviamail.ico")
        Me.RibbonImages.Images.SetKeyName(4, "Imprimir.ico")
        Me.RibbonImages.Images.SetKeyName(5, "Envio de Hojas.ico")
        Me.RibbonImages.Images.SetKeyName(6, "documento_editar.ico")
        Me.RibbonImages.Images.SetKeyName(7, "Cancelar_16x16.png")
        Me.RibbonImages.Images.SetKeyName(8, "certificados.ico")
        Me.RibbonImages.Images.SetKeyName(9, "contenedor.ico")
        Me.RibbonImages.Images.SetKeyName(10, "contenedor_nuevo.ico")
        Me.RibbonImages.Images.SetKeyName(11, "SAT.ico")
        Me.RibbonImages.Images.SetKeyName(12, "PRICE.ico")
        Me.RibbonImages.Images.SetKeyName(13, "alif.ico")
        '
        'GridControl
        '
        Me.GridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl.Location = New System.Drawing.Point(239, 0)
        Me.GridControl.MainView = Me.GridView
        Me.GridControl.MenuManager = Me.RibbonControl
        Me.GridControl.Name = "GridControl"
        Me.GridControl.Size = New System.Drawing.Size(543, 418)
        Me.GridControl.TabIndex = 0
        Me.GridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView})
        '
        'GridView
        '
        Me.GridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.MontoColumn1, Me.DescripcionColumn1, Me.FechaComprobanteColumn1, Me.EstatusRecudroId, Me.FechaProcesoGridColumn, Me.ProveedorColumn1, Me.IdentificacionColumn1, Me.TotalColumn1, Me.TotalComercial1, Me.TotalImpuesto1, Me.BarButtonItem4_Column1, Me.btnModificarColumn1, Me.IdComprobanteColumn1, Me.ColumnBarra, Me.ColumnStatusQR})
        Me.GridView.GridControl = Me.GridControl
        Me.GridView.Name = "GridView"
        Me.GridView.OptionsView.ColumnAutoWidth = False
        Me.GridView.OptionsView.ShowFooter = True
        '
        'MontoColumn1
        '
        Me.MontoColumn1.Caption = "Monto"
        Me.MontoColumn1.FieldName = "Monto"
        Me.MontoColumn1.Name = "MontoColumn1"
        Me.MontoColumn1.OptionsColumn.AllowEdit = False
        Me.MontoColumn1.OptionsColumn.AllowFocus = False
        Me.MontoColumn1.OptionsColumn.ReadOnly = True
        Me.MontoColumn1.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Monto", "{0:N2}")})
        Me.MontoColumn1.Visible = True
        Me.MontoColumn1.VisibleIndex = 0
        '
        'DescripcionColumn1
        '
        Me.DescripcionColumn1.Caption = "Descripcion"
        Me.DescripcionColumn1.FieldName = "Descripcion"
        Me.DescripcionColumn1.Name = "DescripcionColumn1"
        Me.DescripcionColumn1.OptionsColumn.AllowEdit = False
        Me.DescripcionColumn1.OptionsColumn.AllowFocus = False
        Me.DescripcionColumn1.OptionsColumn.ReadOnly = True
        Me.DescripcionColumn1.Visible = True
        Me.DescripcionColumn1.VisibleIndex = 1
        '
        'FechaComprobanteColumn1
        '
        Me.FechaComprobanteColumn1.Caption = "Fecha Documento"
        Me.FechaComprobanteColumn1.FieldName = "FechaComprobante"
        Me.FechaComprobanteColumn1.Name = "FechaComprobanteColumn1"
        Me.FechaComprobanteColumn1.OptionsColumn.AllowEdit = False
        Me.FechaComprobanteColumn1.OptionsColumn.AllowFocus = False
        Me.FechaComprobanteColumn1.OptionsColumn.ReadOnly = True
        Me.FechaComprobanteColumn1.Visible = True
        Me.FechaComprobanteColumn1.VisibleIndex = 2
        '
        'EstatusRecudroId
        '
        Me.EstatusRecudroId.Caption = "Estatus"
        Me.EstatusRecudroId.FieldName = "EstatusFacturaId"
        Me.EstatusRecudroId.Name = "EstatusRecudroId"
        Me.EstatusRecudroId.OptionsColumn.AllowEdit = False
        Me.EstatusRecudroId.OptionsColumn.AllowFocus = False
        Me.EstatusRecudroId.OptionsColumn.ReadOnly = True
        Me.EstatusRecudroId.Visible = True
        Me.EstatusRecudroId.VisibleIndex = 3
        '
        'FechaProcesoGridColumn
        '
        Me.FechaProcesoGridColumn.Caption = "Fecha de Proceso"
        Me.FechaProcesoGridColumn.FieldName = "FechaActualizacion"
        Me.FechaProcesoGridColumn.Name = "FechaProcesoGridColumn"
        Me.FechaProcesoGridColumn.OptionsColumn.AllowEdit = False
        Me.FechaProcesoGridColumn.OptionsColumn.AllowFocus = False
        Me.FechaProcesoGridColumn.OptionsColumn.ReadOnly = True
        Me.FechaProcesoGridColumn.Visible = True
        Me.FechaProcesoGridColumn.VisibleIndex = 4
        '
        'ProveedorColumn1
        '
        Me.ProveedorColumn1.Caption = "Razón Social"
        Me.ProveedorColumn1.FieldName = "Proveedor"
        Me.ProveedorColumn1.Name = "ProveedorColumn1"
        Me.ProveedorColumn1.OptionsColumn.AllowEdit = False
        Me.ProveedorColumn1.OptionsColumn.AllowFocus = False
        Me.ProveedorColumn1.OptionsColumn.ReadOnly = True
        Me.ProveedorColumn1.Visible = True
        Me.ProveedorColumn1.VisibleIndex = 5
        '
        'IdentificacionColumn1
        '
        Me.IdentificacionColumn1.Caption = "Identificacion"
        Me.IdentificacionColumn1.FieldName = "Identificacion"
        Me.IdentificacionColumn1.Name = "IdentificacionColumn1"
        Me.IdentificacionColumn1.OptionsColumn.AllowEdit = False
        Me.IdentificacionColumn1.OptionsColumn.AllowFocus = False
        Me.IdentificacionColumn1.OptionsColumn.ReadOnly = True
        Me.IdentificacionColumn1.Visible = True
        Me.IdentificacionColumn1.VisibleIndex = 6
        '
        'TotalColumn1
        '
        Me.TotalColumn1.Caption = "Total"
        Me.TotalColumn1.FieldName = "Total"
        Me.TotalColumn1.Name = "TotalColumn1"
        Me.TotalColumn1.OptionsColumn.AllowEdit = False
        Me.TotalColumn1.OptionsColumn.AllowFocus = False
        Me.TotalColumn1.OptionsColumn.ReadOnly = True
        Me.TotalColumn1.Visible = True
        Me.TotalColumn1.VisibleIndex = 7
        '
        'TotalComercial1
        '
        Me.TotalComercial1.Caption = "Total Comercial"
        Me.TotalComercial1.DisplayFormat.FormatString = "n2"
        Me.TotalComercial1.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.TotalComercial1.FieldName = "TotalComercial"
        Me.TotalComercial1.Name = "TotalComercial1"
        Me.TotalComercial1.OptionsColumn.AllowEdit = False
        Me.TotalComercial1.OptionsColumn.AllowFocus = False
        Me.TotalComercial1.OptionsColumn.ReadOnly = True
        Me.TotalComercial1.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TotalComercial", "n2")})
        Me.TotalComercial1.Visible = True
        Me.TotalComercial1.VisibleIndex = 8
        '
        'TotalImpuesto1
        '
        Me.TotalImpuesto1.Caption = "Importe Impuesto"
        Me.TotalImpuesto1.DisplayFormat.FormatString = "n2"
        Me.TotalImpuesto1.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.TotalImpuesto1.FieldName = "TotalImpuesto"
        Me.TotalImpuesto1.Name = "TotalImpuesto1"
        Me.TotalImpuesto1.OptionsColumn.AllowEdit = False
        Me.TotalImpuesto1.OptionsColumn.AllowFocus = False
        Me.TotalImpuesto1.OptionsColumn.ReadOnly = True
        Me.TotalImpuesto1.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TotalImpuesto", "n2")})
        Me.TotalImpuesto1.Visible = True
        Me.TotalImpuesto1.VisibleIndex = 9
        '
        'BarButtonItem4_Column1
        '
        Me.BarButtonItem4_Column1.Caption = "Descuento"
        Me.BarButtonItem4_Column1.DisplayFormat.FormatString = "n2"
        Me.BarButtonItem4_Column1.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.BarButtonItem4_Column1.FieldName = "Descuento"
        Me.BarButtonItem4_Column1.Name = "BarButtonItem4_Column1"
        Me.BarButtonItem4_Column1.OptionsColumn.AllowEdit = False
        Me.BarButtonItem4_Column1.OptionsColumn.AllowFocus = False
        Me.BarButtonItem4_Column1.OptionsColumn.ReadOnly = True
        Me.BarButtonItem4_Column1.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Descuento", "n2")})
        Me.BarButtonItem4_Column1.Visible = True
        Me.BarButtonItem4_Column1.VisibleIndex = 10
        '
        'btnModificarColumn1
        '
        Me.btnModificarColumn1.Caption = "Código Dev"
        Me.btnModificarColumn1.FieldName = "CodigoDevolucion"
        Me.btnModificarColumn1.Name = "btnModificarColumn1"
        Me.btnModificarColumn1.OptionsColumn.AllowEdit = False
        Me.btnModificarColumn1.OptionsColumn.AllowFocus = False
        Me.btnModificarColumn1.OptionsColumn.ReadOnly = True
        '
        'IdComprobanteColumn1
        '
        Me.IdComprobanteColumn1.Caption = "UUID"
        Me.IdComprobanteColumn1.FieldName = "IdComprobante"
        Me.IdComprobanteColumn1.Name = "IdComprobanteColumn1"
        Me.IdComprobanteColumn1.OptionsColumn.AllowEdit = False
        Me.IdComprobanteColumn1.OptionsColumn.AllowFocus = False
        Me.IdComprobanteColumn1.OptionsColumn.ReadOnly = True
        '
        'ColumnBarra
        '
        Me.ColumnBarra.Caption = "Descuento"
        Me.ColumnBarra.FieldName = "Descuento"
        Me.ColumnBarra.Name = "ColumnBarra"
        Me.ColumnBarra.OptionsColumn.AllowEdit = False
        Me.ColumnBarra.OptionsColumn.ReadOnly = True
        '
        'ColumnStatusQR
        '
        Me.ColumnStatusQR.Caption = "Código QR"
        Me.ColumnStatusQR.DisplayFormat.FormatString = "n2"
        Me.ColumnStatusQR.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.ColumnStatusQR.FieldName = "CodigoQR"
        Me.ColumnStatusQR.Name = "ColumnStatusQR"
        Me.ColumnStatusQR.OptionsColumn.AllowEdit = False
        Me.ColumnStatusQR.OptionsColumn.ReadOnly = True
        '
        'NavBarControl
        '
        Me.NavBarControl.ActiveGroup = Me.NavBarGroup1
        Me.NavBarControl.Controls.Add(Me.NavBarGroupControlContainer)
        Me.NavBarControl.Dock = System.Windows.Forms.DockStyle.Left
        Me.NavBarControl.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.NavBarGroup1})
        Me.NavBarControl.Items.AddRange(New DevExpress.XtraNavBar.NavBarItem() {Me.NavBarItem1})
        Me.NavBarControl.Location = New System.Drawing.Point(0, 0)
        Me.NavBarControl.Name = "NavBarControl"
        Me.NavBarControl.OptionsNavPane.ExpandedWidth = 239
        Me.NavBarControl.Size = New System.Drawing.Size(239, 418)
        Me.NavBarControl.TabIndex = 1
        Me.NavBarControl.Text = "NavBarControl"
        Me.NavBarControl.Visible = False
        '
        'NavBarGroup1
        '
        Me.NavBarGroup1.Caption = "Filtro de Búsqueda"
        Me.NavBarGroup1.ControlContainer = Me.NavBarGroupControlContainer
        Me.NavBarGroup1.Expanded = True
        Me.NavBarGroup1.GroupClientHeight = 140
        Me.NavBarGroup1.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.NavBarGroup1.Name = "NavBarGroup1"
        '
        'NavBarGroupControlContainer
        '
        Me.NavBarGroupControlContainer.Controls.Add(Me.txtRFC)
        Me.NavBarGroupControlContainer.Controls.Add(Me.LabelControl4)
        Me.NavBarGroupControlContainer.Controls.Add(Me.SimpleButton1)
        Me.NavBarGroupControlContainer.Controls.Add(Me.CheckedComboBoxEdit3)
        Me.NavBarGroupControlContainer.Controls.Add(Me.LabelControl2)
        Me.NavBarGroupControlContainer.Controls.Add(Me.ComboBoxEdit1)
        Me.NavBarGroupControlContainer.Controls.Add(Me.LabelControl1)
        Me.NavBarGroupControlContainer.Name = "NavBarGroupControlContainer"
        Me.NavBarGroupControlContainer.Size = New System.Drawing.Size(231, 136)
        Me.NavBarGroupControlContainer.TabIndex = 0
        '
        'txtRFC
        '
        Me.txtRFC.Appearance.BackColor = System.Drawing.Color.White
        Me.txtRFC.Appearance.Options.UseBackColor = True
        Me.txtRFC.Appearance.Options.UseTextOptions = True
        Me.txtRFC.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.txtRFC.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.txtRFC.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        Me.txtRFC.Location = New System.Drawing.Point(107, 88)
        Me.txtRFC.Name = "txtRFC"
        Me.txtRFC.Size = New System.Drawing.Size(110, 22)
        Me.txtRFC.TabIndex = 6
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(11, 92)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(90, 13)
        Me.LabelControl4.TabIndex = 5
        Me.LabelControl4.Text = "RFC del proveedor:"
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Location = New System.Drawing.Point(74, 54)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(143, 23)
        Me.SimpleButton1.TabIndex = 4
        Me.SimpleButton1.Text = "OK"
        '
        'CheckedComboBoxEdit3
        '
        Me.CheckedComboBoxEdit3.Location = New System.Drawing.Point(74, 27)
        Me.CheckedComboBoxEdit3.MenuManager = Me.RibbonControl
        Me.CheckedComboBoxEdit3.Name = "CheckedComboBoxEdit3"
        Me.CheckedComboBoxEdit3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CheckedComboBoxEdit3.Size = New System.Drawing.Size(143, 20)
        Me.CheckedComboBoxEdit3.TabIndex = 3
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(11, 30)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(31, 13)
        Me.LabelControl2.TabIndex = 2
        Me.LabelControl2.Text = "Estado:"
        '
        'ComboBoxEdit1
        '
        Me.ComboBoxEdit1.Location = New System.Drawing.Point(74, 4)
        Me.ComboBoxEdit1.MenuManager = Me.RibbonControl
        Me.ComboBoxEdit1.Name = "ComboBoxEdit1"
        Me.ComboBoxEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ComboBoxEdit1.Size = New System.Drawing.Size(143, 20)
        Me.ComboBoxEdit1.TabIndex = 1
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(11, 7)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(56, 13)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Año mes:"
        '
        'NavBarItem1
        '
        Me.NavBarItem1.Caption = "NavBarItem1"
        Me.NavBarItem1.Name = "NavBarItem1"
        '
        'XtraProgressControl
        '
        Me.XtraProgressControl.Location = New System.Drawing.Point(316, 124)
        Me.XtraProgressControl.MaxValue = 100
        Me.XtraProgressControl.MinValue = 0
        Me.XtraProgressControl.Name = "XtraProgressControl"
        Me.XtraProgressControl.ShowPorcentage = False
        Me.XtraProgressControl.Size = New System.Drawing.Size(150, 150)
        Me.XtraProgressControl.Step = 0
        Me.XtraProgressControl.TabIndex = 3
        Me.XtraProgressControl.Value = 0
        Me.XtraProgressControl.Visible = False
        '
        'xFEC501010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(782, 579)
        Me.Name = "xFEC501010"
        Me.Text = "Comprobante Fiscal Digital (CFDI)"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonImages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NavBarControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NavBarControl.ResumeLayout(False)
        Me.NavBarGroupControlContainer.ResumeLayout(False)
        Me.NavBarGroupControlContainer.PerformLayout()
        CType(Me.CheckedComboBoxEdit3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComboBoxEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private components As System.ComponentModel.IContainer
    Friend WithEvents RpMinetraSoftware As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RgOpcionesCFDI As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents XtraToolBar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents XtraExcel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents XtraPrintExcel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RgConfiguracion As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents XtraConfiguraciones As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarCancel As DevExpress.XtraBars.BarSubItem
    Friend WithEvents barPDFConverter As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barImpresoraMatricial As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barEfectosFormas As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barImpresorasTermicas As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarDiseñoFormato As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barFormatoCertificados As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barSettingsEdi As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barSettingsSMTP As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnCertificadoCredencialImport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RgSoporte As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RgPDFConversor As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RgVentana As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents rgCertificados As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RgEditorXml As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RgPDFXML As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarActualizarCatalogo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonImages As DevExpress.Utils.ImageCollection
    Friend WithEvents GridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents MontoColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents DescripcionColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FechaComprobanteColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents EstatusRecudroId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FechaProcesoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ProveedorColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents IdentificacionColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TotalColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TotalComercial1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TotalImpuesto1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarButtonItem4_Column1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents btnModificarColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents IdComprobanteColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ColumnBarra As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ColumnStatusQR As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents NavBarGroupControlContainer As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Friend WithEvents txtRFC As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CheckedComboBoxEdit3 As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents XtraProgressControl As LORVAVEX.MINETRA.WinForms.XtraProgressControl
    Friend WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
End Class
