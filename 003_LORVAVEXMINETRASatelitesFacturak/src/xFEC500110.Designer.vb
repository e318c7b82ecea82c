Partial Class xFEC500110
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC500110))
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
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.bbtnCopiarEvento = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtnEliminarEvento = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtnGenerarXMLEvent = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtnActualizar = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtnDeLiquidaMotivoGastoXML = New DevExpress.XtraBars.BarButtonItem()
        Me.rbpgAcciones = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.bbtnReservadoRegresaAPendiente = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtnAcciones = New DevExpress.XtraBars.BarSubItem()
        Me.bbtnCancelacionEventoCreditoEmpleado = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtnCancelacionGenerarFiscal = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtnCancelacionEventoOtrosGastos = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtnCancelacionEventoPrestamos = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtnEliminarProceso = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtnEliminarProcesoComprobantes = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtnCancelar = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtnAcciones_GenerarFiscales_Regresar = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtnArchivoPDFEvento = New DevExpress.XtraBars.BarSubItem()
        Me.bbtnArchivoPDFEventoLiquidacion = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtnIntegrarXMLOperacion = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtnTimbraFaltantes = New DevExpress.XtraBars.BarButtonItem()
        Me.rbGrupoAcciones = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.bbtnGenerarSAT = New DevExpress.XtraBars.BarButtonItem()
        Me.rbGrupoImprimir = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.bbtnEventoInicio = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtnGenerarLiquidacionDeGasto = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtnPagHon = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtnCancelarPendiente = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtnImprimir = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtnReservadoRegresaADesmarcaEvento = New DevExpress.XtraBars.BarButtonItem()
        Me.GeneralLargeImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.xtraGridComprasGenerarFiscales = New DevExpress.XtraGrid.GridControl()
        Me.gridViewComprasGenerarFiscales = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colFolio_MM = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFolio_FC = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNombreProveedor = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTipo_MM = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCveTipo_Docto = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colEstatus_Pol = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLinkAmarre = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNombreSistema = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCveSistema = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLinkAmarreDescripcion = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colImporte_MN = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNumProveedor = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNumOrigen = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNumDescProveedor = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNumCte = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNumPedido = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNumDescCliente = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDoctoOrigen = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.popupNavBar = New DevExpress.XtraNavBar.NavBarControl()
        Me.NavBarGroup1 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.popupNavBarGroupControlContainer = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.btnAceptar = New DevExpress.XtraEditors.SimpleButton()
        Me.cmbMtto = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.lblMttoPendientes = New DevExpress.XtraEditors.LabelControl()
        Me.cmbRepositorio = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.simpleLblRepositorio = New DevExpress.XtraEditors.LabelControl()
        Me.NavBarItem1 = New DevExpress.XtraNavBar.NavBarItem()
        Me.XtraProgressControl1 = New LORVAVEX.MINETRA.WinForms.XtraProgressControl()
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GeneralLargeImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xtraGridComprasGenerarFiscales, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridViewComprasGenerarFiscales, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupNavBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.popupNavBar.SuspendLayout()
        Me.popupNavBarGroupControlContainer.SuspendLayout()
        CType(Me.cmbMtto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbRepositorio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("GeneralRibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
        '
        '
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbtnCopiarEvento, Me.bbtnEliminarEvento, Me.bbtnActualizar, Me.bbtnReservadoRegresaAPendiente, Me.bbtnGenerarSAT, Me.bbtnGenerarLiquidacionDeGasto, Me.bbtnEventoInicio, Me.bbtnPagHon, Me.bbtnCancelacionEventoCreditoEmpleado, Me.bbtnCancelacionEventoOtrosGastos, Me.bbtnCancelacionEventoPrestamos, Me.bbtnAcciones, Me.bbtnCancelacionGenerarFiscal, Me.bbtnEliminarProceso, Me.bbtnEliminarProcesoComprobantes, Me.bbtnReservadoRegresaADesmarcaEvento, Me.bbtnImprimir, Me.bbtnGenerarXMLEvent, Me.bbtnArchivoPDFEvento, Me.bbtnArchivoPDFEventoLiquidacion, Me.bbtnIntegrarXMLOperacion, Me.bbtnTimbraFaltantes, Me.bbtnCancelar, Me.bbtnAcciones_GenerarFiscales_Regresar, Me.bbtnCancelarPendiente})
        Me.RibbonControl.LargeImages = Me.GeneralLargeImageCollection
        Me.RibbonControl.MaxItemId = 44
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        '
        '
        '
        Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Far
        Me.RibbonControl.SearchEditItem.EditWidth = 150
        Me.RibbonControl.SearchEditItem.Id = -5000
        Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.RibbonControl.Size = New System.Drawing.Size(1066, 141)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.xtraGridComprasGenerarFiscales)
        Me.ClientPanel.Controls.Add(Me.popupNavBar)
        Me.ClientPanel.Controls.Add(Me.XtraProgressControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 141)
        Me.ClientPanel.Size = New System.Drawing.Size(1066, 414)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "compras-16.ico")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "cancel-16.ico")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "move.ico")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "TarjetaSDtatusDeConfiguracion09.ico")
        Me.GeneralSmallImageCollection.Images.SetKeyName(4, "CancelarEgresoGeneralReservadoARegistrado.ico")
        Me.GeneralSmallImageCollection.Images.SetKeyName(5, "edit.ico")
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1, Me.rbpgAcciones, Me.rbGrupoAcciones, Me.rbGrupoImprimir})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Inicio"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.bbtnCopiarEvento)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.bbtnEliminarEvento)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.bbtnGenerarXMLEvent)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.bbtnActualizar)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.bbtnDeLiquidaMotivoGastoXML)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Gestión"
        '
        'bbtnCopiarEvento
        '
        Me.bbtnCopiarEvento.Caption = "Duplicar"
        Me.bbtnCopiarEvento.Id = 7
        Me.bbtnCopiarEvento.ImageOptions.LargeImageIndex = 0
        Me.bbtnCopiarEvento.Name = "bbtnCopiarEvento"
        ToolTipTitleItem1.Text = "Duplicar"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Selecciona el menú Duplicar para crear un documento nuevo con base a la estructu" &
    "ra y conceptos del documento seleccionado."
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "Presiona F1 para mayor información"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.bbtnCopiarEvento.SuperTip = SuperToolTip1
        '
        'bbtnEliminarEvento
        '
        Me.bbtnEliminarEvento.Caption = "Eliminar"
        Me.bbtnEliminarEvento.Id = 8
        Me.bbtnEliminarEvento.ImageOptions.LargeImageIndex = 1
        Me.bbtnEliminarEvento.Name = "bbtnEliminarEvento"
        ToolTipTitleItem3.Text = "Eliminar"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Selecciona la opción Eliminar para borrar el documento seleccionado."
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = "Presiona F1 para mayor información"
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip2.Items.Add(ToolTipTitleItem4)
        Me.bbtnEliminarEvento.SuperTip = SuperToolTip2
        '
        'bbtnGenerarXMLEvent
        '
        Me.bbtnGenerarXMLEvent.Caption = "Generar XML´s"
        Me.bbtnGenerarXMLEvent.Id = 32
        Me.bbtnGenerarXMLEvent.ImageOptions.LargeImageIndex = 13
        Me.bbtnGenerarXMLEvent.Name = "bbtnGenerarXMLEvent"
        '
        'bbtnActualizar
        '
        Me.bbtnActualizar.Caption = "Actualizar (F5)"
        Me.bbtnActualizar.Id = 9
        Me.bbtnActualizar.ImageOptions.LargeImageIndex = 5
        Me.bbtnActualizar.Name = "bbtnActualizar"
        ToolTipTitleItem5.Text = "Actualizar (F5)"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Selecciona la opción Actualizar para refrescar el documento."
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = "Presiona F1 para mayor información"
        SuperToolTip3.Items.Add(ToolTipTitleItem5)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem3)
        SuperToolTip3.Items.Add(ToolTipTitleItem6)
        Me.bbtnActualizar.SuperTip = SuperToolTip3
        '
        'bbtnDeLiquidaMotivoGastoXML
        '
        Me.bbtnDeLiquidaMotivoGastoXML.Caption = ""
        Me.bbtnDeLiquidaMotivoGastoXML.Id = 43
        Me.bbtnDeLiquidaMotivoGastoXML.ImageOptions.Image = My.Resources.Resources.Regresar_16x16
        Me.bbtnDeLiquidaMotivoGastoXML.ImageOptions.LargeImage = My.Resources.Resources.Regresar_32x32
        Me.bbtnDeLiquidaMotivoGastoXML.Name = "bbtnDeLiquidaMotivoGastoXML"
        Me.bbtnDeLiquidaMotivoGastoXML.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'rbpgAcciones
        '
        Me.rbpgAcciones.ItemLinks.Add(Me.bbtnReservadoRegresaAPendiente)
        Me.rbpgAcciones.ItemLinks.Add(Me.bbtnAcciones)
        Me.rbpgAcciones.ItemLinks.Add(Me.bbtnArchivoPDFEvento)
        Me.rbpgAcciones.ItemLinks.Add(Me.bbtnTimbraFaltantes)
        Me.rbpgAcciones.Name = "rbpgAcciones"
        Me.rbpgAcciones.Text = "Acciones"
        '
        'bbtnReservadoRegresaAPendiente
        '
        Me.bbtnReservadoRegresaAPendiente.Caption = ""
        Me.bbtnReservadoRegresaAPendiente.Id = 10
        Me.bbtnReservadoRegresaAPendiente.ImageOptions.LargeImageIndex = 4
        Me.bbtnReservadoRegresaAPendiente.Name = "bbtnReservadoRegresaAPendiente"
        ToolTipTitleItem7.Text = ""
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = ""
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "Presiona F1 para mayor información"
        SuperToolTip4.Items.Add(ToolTipTitleItem7)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.Items.Add(ToolTipSeparatorItem4)
        SuperToolTip4.Items.Add(ToolTipTitleItem8)
        Me.bbtnReservadoRegresaAPendiente.SuperTip = SuperToolTip4
        '
        'bbtnAcciones
        '
        Me.bbtnAcciones.Caption = ""
        Me.bbtnAcciones.Id = 22
        Me.bbtnAcciones.ImageOptions.LargeImageIndex = 11
        Me.bbtnAcciones.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbtnCancelacionEventoCreditoEmpleado), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.bbtnCancelacionGenerarFiscal, False), New DevExpress.XtraBars.LinkPersistInfo(Me.bbtnCancelacionEventoOtrosGastos), New DevExpress.XtraBars.LinkPersistInfo(Me.bbtnCancelacionEventoPrestamos), New DevExpress.XtraBars.LinkPersistInfo(Me.bbtnEliminarProceso), New DevExpress.XtraBars.LinkPersistInfo(Me.bbtnEliminarProcesoComprobantes), New DevExpress.XtraBars.LinkPersistInfo(Me.bbtnCancelar), New DevExpress.XtraBars.LinkPersistInfo(Me.bbtnAcciones_GenerarFiscales_Regresar)})
        Me.bbtnAcciones.Name = "bbtnAcciones"
        '
        'bbtnCancelacionEventoCreditoEmpleado
        '
        Me.bbtnCancelacionEventoCreditoEmpleado.Caption = ""
        Me.bbtnCancelacionEventoCreditoEmpleado.Id = 16
        Me.bbtnCancelacionEventoCreditoEmpleado.ImageOptions.ImageIndex = 4
        Me.bbtnCancelacionEventoCreditoEmpleado.ImageOptions.LargeImageIndex = 11
        Me.bbtnCancelacionEventoCreditoEmpleado.Name = "bbtnCancelacionEventoCreditoEmpleado"
        '
        'bbtnCancelacionGenerarFiscal
        '
        Me.bbtnCancelacionGenerarFiscal.Caption = "Cancelar"
        Me.bbtnCancelacionGenerarFiscal.Id = 23
        Me.bbtnCancelacionGenerarFiscal.ImageOptions.ImageIndex = 5
        Me.bbtnCancelacionGenerarFiscal.Name = "bbtnCancelacionGenerarFiscal"
        '
        'bbtnCancelacionEventoOtrosGastos
        '
        Me.bbtnCancelacionEventoOtrosGastos.Caption = ""
        Me.bbtnCancelacionEventoOtrosGastos.Id = 20
        Me.bbtnCancelacionEventoOtrosGastos.ImageOptions.ImageIndex = 4
        Me.bbtnCancelacionEventoOtrosGastos.ImageOptions.LargeImageIndex = 11
        Me.bbtnCancelacionEventoOtrosGastos.Name = "bbtnCancelacionEventoOtrosGastos"
        '
        'bbtnCancelacionEventoPrestamos
        '
        Me.bbtnCancelacionEventoPrestamos.Caption = ""
        Me.bbtnCancelacionEventoPrestamos.Id = 21
        Me.bbtnCancelacionEventoPrestamos.ImageOptions.ImageIndex = 5
        Me.bbtnCancelacionEventoPrestamos.ImageOptions.LargeImageIndex = 11
        Me.bbtnCancelacionEventoPrestamos.Name = "bbtnCancelacionEventoPrestamos"
        '
        'bbtnEliminarProceso
        '
        Me.bbtnEliminarProceso.Caption = ""
        Me.bbtnEliminarProceso.Id = 24
        Me.bbtnEliminarProceso.ImageOptions.ImageIndex = 4
        Me.bbtnEliminarProceso.ImageOptions.LargeImageIndex = 11
        Me.bbtnEliminarProceso.Name = "bbtnEliminarProceso"
        '
        'bbtnEliminarProcesoComprobantes
        '
        Me.bbtnEliminarProcesoComprobantes.Caption = ""
        Me.bbtnEliminarProcesoComprobantes.Id = 25
        Me.bbtnEliminarProcesoComprobantes.ImageOptions.ImageIndex = 5
        Me.bbtnEliminarProcesoComprobantes.ImageOptions.LargeImageIndex = 11
        Me.bbtnEliminarProcesoComprobantes.Name = "bbtnEliminarProcesoComprobantes"
        '
        'bbtnCancelar
        '
        Me.bbtnCancelar.Caption = "Reversar"
        Me.bbtnCancelar.Id = 41
        Me.bbtnCancelar.ImageOptions.ImageIndex = 4
        Me.bbtnCancelar.Name = "bbtnCancelar"
        '
        'bbtnAcciones_GenerarFiscales_Regresar
        '
        Me.bbtnAcciones_GenerarFiscales_Regresar.Caption = ""
        Me.bbtnAcciones_GenerarFiscales_Regresar.Id = 42
        Me.bbtnAcciones_GenerarFiscales_Regresar.ImageOptions.ImageIndex = 5
        Me.bbtnAcciones_GenerarFiscales_Regresar.Name = "bbtnAcciones_GenerarFiscales_Regresar"
        '
        'bbtnArchivoPDFEvento
        '
        Me.bbtnArchivoPDFEvento.Caption = "Visualizar impresión"
        Me.bbtnArchivoPDFEvento.Id = 37
        Me.bbtnArchivoPDFEvento.ImageOptions.LargeImageIndex = 12
        Me.bbtnArchivoPDFEvento.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbtnArchivoPDFEventoLiquidacion), New DevExpress.XtraBars.LinkPersistInfo(Me.bbtnIntegrarXMLOperacion)})
        Me.bbtnArchivoPDFEvento.Name = "bbtnArchivoPDFEvento"
        '
        'bbtnArchivoPDFEventoLiquidacion
        '
        Me.bbtnArchivoPDFEventoLiquidacion.Caption = ""
        Me.bbtnArchivoPDFEventoLiquidacion.Id = 38
        Me.bbtnArchivoPDFEventoLiquidacion.Name = "bbtnArchivoPDFEventoLiquidacion"
        '
        'bbtnIntegrarXMLOperacion
        '
        Me.bbtnIntegrarXMLOperacion.Caption = ""
        Me.bbtnIntegrarXMLOperacion.Id = 39
        Me.bbtnIntegrarXMLOperacion.Name = "bbtnIntegrarXMLOperacion"
        '
        'bbtnTimbraFaltantes
        '
        Me.bbtnTimbraFaltantes.Caption = ""
        Me.bbtnTimbraFaltantes.Id = 40
        Me.bbtnTimbraFaltantes.ImageOptions.LargeImageIndex = 14
        Me.bbtnTimbraFaltantes.Name = "bbtnTimbraFaltantes"
        Me.bbtnTimbraFaltantes.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'rbGrupoAcciones
        '
        Me.rbGrupoAcciones.ItemLinks.Add(Me.bbtnGenerarSAT)
        Me.rbGrupoAcciones.Name = "rbGrupoAcciones"
        Me.rbGrupoAcciones.Text = "Facturación Electrónica"
        '
        'bbtnGenerarSAT
        '
        Me.bbtnGenerarSAT.Caption = "Enviar a generar CFDi"
        Me.bbtnGenerarSAT.Id = 11
        Me.bbtnGenerarSAT.ImageOptions.LargeImageIndex = 2
        Me.bbtnGenerarSAT.Name = "bbtnGenerarSAT"
        ToolTipTitleItem9.Text = "Enviar a generar CFDi"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Selecciona la opción Generar S.A.T., para generar el documento electrónico."
        ToolTipTitleItem10.LeftIndent = 6
        ToolTipTitleItem10.Text = "Presiona F1 para mayor información"
        SuperToolTip5.Items.Add(ToolTipTitleItem9)
        SuperToolTip5.Items.Add(ToolTipItem5)
        SuperToolTip5.Items.Add(ToolTipSeparatorItem5)
        SuperToolTip5.Items.Add(ToolTipTitleItem10)
        Me.bbtnGenerarSAT.SuperTip = SuperToolTip5
        '
        'rbGrupoImprimir
        '
        Me.rbGrupoImprimir.ItemLinks.Add(Me.bbtnEventoInicio)
        Me.rbGrupoImprimir.ItemLinks.Add(Me.bbtnGenerarLiquidacionDeGasto)
        Me.rbGrupoImprimir.ItemLinks.Add(Me.bbtnPagHon)
        Me.rbGrupoImprimir.ItemLinks.Add(Me.bbtnCancelarPendiente)
        Me.rbGrupoImprimir.Name = "rbGrupoImprimir"
        Me.rbGrupoImprimir.Text = "Imprimir"
        '
        'bbtnEventoInicio
        '
        Me.bbtnEventoInicio.Caption = "Actualizar (F5)"
        Me.bbtnEventoInicio.Id = 13
        Me.bbtnEventoInicio.ImageOptions.LargeImageIndex = 9
        Me.bbtnEventoInicio.Name = "bbtnEventoInicio"
        '
        'bbtnGenerarLiquidacionDeGasto
        '
        Me.bbtnGenerarLiquidacionDeGasto.Caption = ""
        Me.bbtnGenerarLiquidacionDeGasto.Id = 12
        Me.bbtnGenerarLiquidacionDeGasto.ImageOptions.LargeImageIndex = 8
        Me.bbtnGenerarLiquidacionDeGasto.Name = "bbtnGenerarLiquidacionDeGasto"
        ToolTipTitleItem11.Text = ""
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = ""
        ToolTipTitleItem12.LeftIndent = 6
        ToolTipTitleItem12.Text = "Presiona F1 para mayor información"
        SuperToolTip6.Items.Add(ToolTipTitleItem11)
        SuperToolTip6.Items.Add(ToolTipItem6)
        SuperToolTip6.Items.Add(ToolTipSeparatorItem6)
        SuperToolTip6.Items.Add(ToolTipTitleItem12)
        Me.bbtnGenerarLiquidacionDeGasto.SuperTip = SuperToolTip6
        '
        'bbtnPagHon
        '
        Me.bbtnPagHon.Caption = ""
        Me.bbtnPagHon.Id = 15
        Me.bbtnPagHon.ImageOptions.LargeImageIndex = 10
        Me.bbtnPagHon.Name = "bbtnPagHon"
        '
        'bbtnCancelarPendiente
        '
        Me.bbtnCancelarPendiente.Caption = "Regresar a revisión"
        Me.bbtnCancelarPendiente.Id = 43
        Me.bbtnCancelarPendiente.ImageOptions.Image = CType(resources.GetObject("bbtnCancelarPendiente.ImageOptions.Image"), System.Drawing.Image)
        Me.bbtnCancelarPendiente.ImageOptions.LargeImage = CType(resources.GetObject("bbtnCancelarPendiente.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbtnCancelarPendiente.Name = "bbtnCancelarPendiente"
        ToolTipTitleItem13.Text = "Regresar a revisión"
        ToolTipItem7.Text = "Selecciona la opción de Cancelar para retroceder el estado del documento de autor" &
    "izado a revisado"
        ToolTipTitleItem14.Text = "Presiona F1 para mayor información"
        SuperToolTip7.Items.Add(ToolTipTitleItem13)
        SuperToolTip7.Items.Add(ToolTipItem7)
        SuperToolTip7.Items.Add(ToolTipSeparatorItem7)
        SuperToolTip7.Items.Add(ToolTipTitleItem14)
        Me.bbtnCancelarPendiente.SuperTip = SuperToolTip7
        '
        'bbtnImprimir
        '
        Me.bbtnImprimir.Caption = "Formatos PDF"
        Me.bbtnImprimir.Id = 31
        Me.bbtnImprimir.ImageOptions.LargeImageIndex = 12
        Me.bbtnImprimir.Name = "bbtnImprimir"
        '
        'bbtnReservadoRegresaADesmarcaEvento
        '
        Me.bbtnReservadoRegresaADesmarcaEvento.Caption = ""
        Me.bbtnReservadoRegresaADesmarcaEvento.Id = 30
        Me.bbtnReservadoRegresaADesmarcaEvento.ImageOptions.ImageIndex = 4
        Me.bbtnReservadoRegresaADesmarcaEvento.Name = "bbtnReservadoRegresaADesmarcaEvento"
        '
        'GeneralLargeImageCollection
        '
        Me.GeneralLargeImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.GeneralLargeImageCollection.ImageStream = CType(resources.GetObject("GeneralLargeImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralLargeImageCollection.Images.SetKeyName(0, "System_Properties_32x32.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(1, "Clear_32x32.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(2, "TarjetaSDtatusDeConfiguracion11.ico")
        Me.GeneralLargeImageCollection.Images.SetKeyName(3, "kerberos_logo-48.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(4, "CancelarEgresoGeneralReservadoARegistrado.ico")
        Me.GeneralLargeImageCollection.Images.SetKeyName(5, "Cancel_32x32.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(6, "Move_32x32.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(7, "TarjetaSDtatusDeConfiguracion09.ico")
        Me.GeneralLargeImageCollection.Images.SetKeyName(8, "WizardExtensionCopySource_32x32.png")
        Me.GeneralLargeImageCollection.Images.SetKeyName(9, "poliza_reservado_generada.ico")
        Me.GeneralLargeImageCollection.Images.SetKeyName(10, "orden_de_pago.PNG")
        Me.GeneralLargeImageCollection.Images.SetKeyName(11, "ConfirmarDetraccion16x16.ico")
        Me.GeneralLargeImageCollection.Images.SetKeyName(12, "contract_48x48.ico")
        Me.GeneralLargeImageCollection.Images.SetKeyName(13, "CONTRATO.ico")
        Me.GeneralLargeImageCollection.Images.SetKeyName(14, "Tarjeta_de_credito_yellow_32.png")
        '
        'xtraGridComprasGenerarFiscales
        '
        Me.xtraGridComprasGenerarFiscales.Dock = System.Windows.Forms.DockStyle.Fill
        Me.xtraGridComprasGenerarFiscales.Location = New System.Drawing.Point(239, 0)
        Me.xtraGridComprasGenerarFiscales.MainView = Me.gridViewComprasGenerarFiscales
        Me.xtraGridComprasGenerarFiscales.MenuManager = Me.RibbonControl
        Me.xtraGridComprasGenerarFiscales.Name = "xtraGridComprasGenerarFiscales"
        Me.xtraGridComprasGenerarFiscales.Size = New System.Drawing.Size(827, 414)
        Me.xtraGridComprasGenerarFiscales.TabIndex = 0
        Me.xtraGridComprasGenerarFiscales.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gridViewComprasGenerarFiscales})
        '
        'gridViewComprasGenerarFiscales
        '
        Me.gridViewComprasGenerarFiscales.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colFolio_MM, Me.colFolio_FC, Me.colNombreProveedor, Me.colTipo_MM, Me.colCveTipo_Docto, Me.colEstatus_Pol, Me.colLinkAmarre, Me.colNombreSistema, Me.colCveSistema, Me.colLinkAmarreDescripcion, Me.colImporte_MN, Me.colNumProveedor, Me.colNumOrigen, Me.colNumDescProveedor, Me.colNumCte, Me.colNumPedido, Me.colNumDescCliente, Me.colDoctoOrigen})
        Me.gridViewComprasGenerarFiscales.GridControl = Me.xtraGridComprasGenerarFiscales
        Me.gridViewComprasGenerarFiscales.Name = "gridViewComprasGenerarFiscales"
        Me.gridViewComprasGenerarFiscales.OptionsView.ColumnAutoWidth = False
        Me.gridViewComprasGenerarFiscales.OptionsView.ShowFooter = True
        '
        'colFolio_MM
        '
        Me.colFolio_MM.Caption = "Folio"
        Me.colFolio_MM.FieldName = "Folio_MM"
        Me.colFolio_MM.Name = "colFolio_MM"
        Me.colFolio_MM.OptionsColumn.AllowEdit = False
        Me.colFolio_MM.OptionsColumn.AllowFocus = False
        Me.colFolio_MM.OptionsColumn.ReadOnly = True
        Me.colFolio_MM.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "Folio_MM", "{0}")})
        Me.colFolio_MM.Visible = True
        Me.colFolio_MM.VisibleIndex = 0
        '
        'colFolio_FC
        '
        Me.colFolio_FC.Caption = "Folio_FC"
        Me.colFolio_FC.FieldName = "Folio_FC"
        Me.colFolio_FC.Name = "colFolio_FC"
        Me.colFolio_FC.OptionsColumn.AllowEdit = False
        Me.colFolio_FC.OptionsColumn.AllowFocus = False
        Me.colFolio_FC.OptionsColumn.ReadOnly = True
        Me.colFolio_FC.Visible = True
        Me.colFolio_FC.VisibleIndex = 1
        '
        'colNombreProveedor
        '
        Me.colNombreProveedor.Caption = "Descripción del movimiento"
        Me.colNombreProveedor.FieldName = "Nombre_Cte"
        Me.colNombreProveedor.Name = "colNombreProveedor"
        Me.colNombreProveedor.OptionsColumn.AllowEdit = False
        Me.colNombreProveedor.OptionsColumn.AllowFocus = False
        Me.colNombreProveedor.OptionsColumn.ReadOnly = True
        Me.colNombreProveedor.Visible = True
        Me.colNombreProveedor.VisibleIndex = 2
        '
        'colTipo_MM
        '
        Me.colTipo_MM.Caption = "Descripción Tipo"
        Me.colTipo_MM.FieldName = "Desc_Tipo_MM"
        Me.colTipo_MM.Name = "colTipo_MM"
        Me.colTipo_MM.OptionsColumn.AllowEdit = False
        Me.colTipo_MM.OptionsColumn.AllowFocus = False
        Me.colTipo_MM.OptionsColumn.ReadOnly = True
        Me.colTipo_MM.Visible = True
        Me.colTipo_MM.VisibleIndex = 3
        '
        'colCveTipo_Docto
        '
        Me.colCveTipo_Docto.Caption = "Estatus del comprobante"
        Me.colCveTipo_Docto.FieldName = "Estatus_CFDi"
        Me.colCveTipo_Docto.Name = "colCveTipo_Docto"
        Me.colCveTipo_Docto.OptionsColumn.AllowEdit = False
        Me.colCveTipo_Docto.OptionsColumn.AllowFocus = False
        Me.colCveTipo_Docto.OptionsColumn.ReadOnly = True
        Me.colCveTipo_Docto.Visible = True
        Me.colCveTipo_Docto.VisibleIndex = 4
        '
        'colEstatus_Pol
        '
        Me.colEstatus_Pol.Caption = "Estatus Docto"
        Me.colEstatus_Pol.FieldName = "Estatus_Pol"
        Me.colEstatus_Pol.Name = "colEstatus_Pol"
        Me.colEstatus_Pol.OptionsColumn.AllowEdit = False
        Me.colEstatus_Pol.OptionsColumn.AllowFocus = False
        Me.colEstatus_Pol.OptionsColumn.ReadOnly = True
        Me.colEstatus_Pol.Visible = True
        Me.colEstatus_Pol.VisibleIndex = 5
        '
        'colLinkAmarre
        '
        Me.colLinkAmarre.Caption = "Sist_Amarre"
        Me.colLinkAmarre.FieldName = "Sist_Amarre"
        Me.colLinkAmarre.Name = "colLinkAmarre"
        Me.colLinkAmarre.OptionsColumn.AllowEdit = False
        Me.colLinkAmarre.OptionsColumn.AllowFocus = False
        Me.colLinkAmarre.OptionsColumn.ReadOnly = True
        Me.colLinkAmarre.Visible = True
        Me.colLinkAmarre.VisibleIndex = 6
        '
        'colNombreSistema
        '
        Me.colNombreSistema.Caption = "Nombre Sistema"
        Me.colNombreSistema.FieldName = "Nombre_Sistema"
        Me.colNombreSistema.Name = "colNombreSistema"
        Me.colNombreSistema.OptionsColumn.AllowEdit = False
        Me.colNombreSistema.OptionsColumn.AllowFocus = False
        Me.colNombreSistema.OptionsColumn.ReadOnly = True
        Me.colNombreSistema.Visible = True
        Me.colNombreSistema.VisibleIndex = 7
        '
        'colCveSistema
        '
        Me.colCveSistema.Caption = "Sist_Diverso"
        Me.colCveSistema.DisplayFormat.FormatString = "{0:c2}"
        Me.colCveSistema.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.colCveSistema.FieldName = "Sist_Orig"
        Me.colCveSistema.Name = "colCveSistema"
        Me.colCveSistema.OptionsColumn.AllowEdit = False
        Me.colCveSistema.OptionsColumn.AllowFocus = False
        Me.colCveSistema.OptionsColumn.ReadOnly = True
        Me.colCveSistema.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Sist_Orig", "{0:c2}")})
        Me.colCveSistema.Visible = True
        Me.colCveSistema.VisibleIndex = 8
        '
        'colLinkAmarreDescripcion
        '
        Me.colLinkAmarreDescripcion.Caption = "Importe Mov."
        Me.colLinkAmarreDescripcion.DisplayFormat.FormatString = "{0:c2}"
        Me.colLinkAmarreDescripcion.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.colLinkAmarreDescripcion.FieldName = "Import_MN"
        Me.colLinkAmarreDescripcion.Name = "colLinkAmarreDescripcion"
        Me.colLinkAmarreDescripcion.OptionsColumn.AllowEdit = False
        Me.colLinkAmarreDescripcion.OptionsColumn.AllowFocus = False
        Me.colLinkAmarreDescripcion.OptionsColumn.ReadOnly = True
        Me.colLinkAmarreDescripcion.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Import_MN", "{0:c2}")})
        Me.colLinkAmarreDescripcion.Visible = True
        Me.colLinkAmarreDescripcion.VisibleIndex = 9
        '
        'colImporte_MN
        '
        Me.colImporte_MN.Caption = "Monto de la factura electrónica"
        Me.colImporte_MN.DisplayFormat.FormatString = "{0:c2}"
        Me.colImporte_MN.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.colImporte_MN.FieldName = "Importe_MN"
        Me.colImporte_MN.Name = "colImporte_MN"
        Me.colImporte_MN.OptionsColumn.AllowEdit = False
        Me.colImporte_MN.OptionsColumn.AllowFocus = False
        Me.colImporte_MN.OptionsColumn.ReadOnly = True
        Me.colImporte_MN.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Importe_MN", "{0:c2}")})
        Me.colImporte_MN.Visible = True
        Me.colImporte_MN.VisibleIndex = 10
        '
        'colNumProveedor
        '
        Me.colNumProveedor.Caption = "Proveedor ID"
        Me.colNumProveedor.FieldName = "Num_Proveedor"
        Me.colNumProveedor.Name = "colNumProveedor"
        Me.colNumProveedor.OptionsColumn.AllowEdit = False
        Me.colNumProveedor.OptionsColumn.AllowFocus = False
        Me.colNumProveedor.OptionsColumn.ReadOnly = True
        '
        'colNumOrigen
        '
        Me.colNumOrigen.Caption = "Cliente Origen"
        Me.colNumOrigen.FieldName = "Num_Origen"
        Me.colNumOrigen.Name = "colNumOrigen"
        Me.colNumOrigen.OptionsColumn.AllowEdit = False
        Me.colNumOrigen.OptionsColumn.AllowFocus = False
        Me.colNumOrigen.OptionsColumn.ReadOnly = True
        '
        'colNumDescProveedor
        '
        Me.colNumDescProveedor.Caption = "Num_Desc_Proveedor"
        Me.colNumDescProveedor.FieldName = "Num_Desc_Proveedor"
        Me.colNumDescProveedor.Name = "colNumDescProveedor"
        Me.colNumDescProveedor.OptionsColumn.AllowEdit = False
        Me.colNumDescProveedor.OptionsColumn.ReadOnly = True
        '
        'colNumCte
        '
        Me.colNumCte.Caption = "Cliente ID."
        Me.colNumCte.DisplayFormat.FormatString = "{0:c2}"
        Me.colNumCte.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.colNumCte.FieldName = "Num_Cte"
        Me.colNumCte.Name = "colNumCte"
        Me.colNumCte.OptionsColumn.AllowEdit = False
        Me.colNumCte.OptionsColumn.ReadOnly = True
        '
        'colNumPedido
        '
        Me.colNumPedido.Caption = "Num_Ped_Prov"
        Me.colNumPedido.FieldName = "Num_Ped_Prov"
        Me.colNumPedido.Name = "colNumPedido"
        Me.colNumPedido.OptionsColumn.AllowEdit = False
        Me.colNumPedido.OptionsColumn.ReadOnly = True
        Me.colNumPedido.Visible = True
        Me.colNumPedido.VisibleIndex = 11
        '
        'colNumDescCliente
        '
        Me.colNumDescCliente.Caption = "Num_Desc_Cliente"
        Me.colNumDescCliente.FieldName = "Num_Desc_Cliente"
        Me.colNumDescCliente.Name = "colNumDescCliente"
        Me.colNumDescCliente.OptionsColumn.AllowEdit = False
        Me.colNumDescCliente.OptionsColumn.ReadOnly = True
        Me.colNumDescCliente.Visible = True
        Me.colNumDescCliente.VisibleIndex = 12
        '
        'colDoctoOrigen
        '
        Me.colDoctoOrigen.Caption = "Documento"
        Me.colDoctoOrigen.FieldName = "Docto_Origen"
        Me.colDoctoOrigen.Name = "colDoctoOrigen"
        Me.colDoctoOrigen.OptionsColumn.AllowEdit = False
        Me.colDoctoOrigen.OptionsColumn.ReadOnly = True
        Me.colDoctoOrigen.Visible = True
        Me.colDoctoOrigen.VisibleIndex = 13
        '
        'popupNavBar
        '
        Me.popupNavBar.ActiveGroup = Me.NavBarGroup1
        Me.popupNavBar.Controls.Add(Me.popupNavBarGroupControlContainer)
        Me.popupNavBar.Dock = System.Windows.Forms.DockStyle.Left
        Me.popupNavBar.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.NavBarGroup1})
        Me.popupNavBar.Items.AddRange(New DevExpress.XtraNavBar.NavBarItem() {Me.NavBarItem1})
        Me.popupNavBar.Location = New System.Drawing.Point(0, 0)
        Me.popupNavBar.Name = "popupNavBar"
        Me.popupNavBar.OptionsNavPane.ExpandedWidth = 239
        Me.popupNavBar.Size = New System.Drawing.Size(239, 414)
        Me.popupNavBar.TabIndex = 1
        Me.popupNavBar.Text = "popupNavBar"
        Me.popupNavBar.Visible = False
        '
        'NavBarGroup1
        '
        Me.NavBarGroup1.Caption = "Parámetros"
        Me.NavBarGroup1.ControlContainer = Me.popupNavBarGroupControlContainer
        Me.NavBarGroup1.Expanded = True
        Me.NavBarGroup1.GroupClientHeight = 140
        Me.NavBarGroup1.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.NavBarGroup1.Name = "NavBarGroup1"
        '
        'popupNavBarGroupControlContainer
        '
        Me.popupNavBarGroupControlContainer.Controls.Add(Me.LabelControl2)
        Me.popupNavBarGroupControlContainer.Controls.Add(Me.LabelControl1)
        Me.popupNavBarGroupControlContainer.Controls.Add(Me.btnAceptar)
        Me.popupNavBarGroupControlContainer.Controls.Add(Me.cmbMtto)
        Me.popupNavBarGroupControlContainer.Controls.Add(Me.lblMttoPendientes)
        Me.popupNavBarGroupControlContainer.Controls.Add(Me.cmbRepositorio)
        Me.popupNavBarGroupControlContainer.Controls.Add(Me.simpleLblRepositorio)
        Me.popupNavBarGroupControlContainer.Name = "popupNavBarGroupControlContainer"
        Me.popupNavBarGroupControlContainer.Size = New System.Drawing.Size(239, 140)
        Me.popupNavBarGroupControlContainer.TabIndex = 0
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl2.Appearance.Options.UseBackColor = True
        Me.LabelControl2.Appearance.Options.UseTextOptions = True
        Me.LabelControl2.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LabelControl2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        Me.LabelControl2.Location = New System.Drawing.Point(107, 88)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(110, 22)
        Me.LabelControl2.TabIndex = 6
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(11, 92)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(90, 13)
        Me.LabelControl1.TabIndex = 5
        Me.LabelControl1.Text = "Periodos cerrados:"
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(74, 54)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(143, 23)
        Me.btnAceptar.TabIndex = 4
        Me.btnAceptar.Text = "Mostrar comprobantes"
        '
        'cmbMtto
        '
        Me.cmbMtto.Location = New System.Drawing.Point(74, 27)
        Me.cmbMtto.MenuManager = Me.RibbonControl
        Me.cmbMtto.Name = "cmbMtto"
        Me.cmbMtto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbMtto.Size = New System.Drawing.Size(143, 20)
        Me.cmbMtto.TabIndex = 3
        '
        'lblMttoPendientes
        '
        Me.lblMttoPendientes.Location = New System.Drawing.Point(11, 30)
        Me.lblMttoPendientes.Name = "lblMttoPendientes"
        Me.lblMttoPendientes.Size = New System.Drawing.Size(31, 13)
        Me.lblMttoPendientes.TabIndex = 2
        Me.lblMttoPendientes.Text = "Fecha:"
        '
        'cmbRepositorio
        '
        Me.cmbRepositorio.Location = New System.Drawing.Point(74, 4)
        Me.cmbRepositorio.MenuManager = Me.RibbonControl
        Me.cmbRepositorio.Name = "cmbRepositorio"
        Me.cmbRepositorio.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbRepositorio.Size = New System.Drawing.Size(143, 20)
        Me.cmbRepositorio.TabIndex = 1
        '
        'simpleLblRepositorio
        '
        Me.simpleLblRepositorio.Location = New System.Drawing.Point(11, 7)
        Me.simpleLblRepositorio.Name = "simpleLblRepositorio"
        Me.simpleLblRepositorio.Size = New System.Drawing.Size(56, 13)
        Me.simpleLblRepositorio.TabIndex = 0
        Me.simpleLblRepositorio.Text = "Repositorio:"
        '
        'NavBarItem1
        '
        Me.NavBarItem1.Caption = "NavBarItem1"
        Me.NavBarItem1.Name = "NavBarItem1"
        '
        'XtraProgressControl1
        '
        Me.XtraProgressControl1.Location = New System.Drawing.Point(316, 124)
        Me.XtraProgressControl1.MaxValue = 100
        Me.XtraProgressControl1.MinValue = 0
        Me.XtraProgressControl1.Name = "XtraProgressControl1"
        Me.XtraProgressControl1.ShowPorcentage = False
        Me.XtraProgressControl1.Size = New System.Drawing.Size(150, 150)
        Me.XtraProgressControl1.Step = 0
        Me.XtraProgressControl1.TabIndex = 3
        Me.XtraProgressControl1.Value = 0
        Me.XtraProgressControl1.Visible = False
        '
        'xFEC500110
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1066, 579)
        Me.DescripcionFormulario = "Aplicación del módulo Generar Fiscales"
        Me.FechaCreacionFormulario = New Date(2010, 2, 2, 0, 0, 0, 0)
        Me.IconOptions.Icon = CType(resources.GetObject("$this.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "xFEC500110"
        Me.ProgramadorAutor = "Elaboró: Marta Gómez"
        Me.Text = "Generar Gastos Fiscales"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GeneralLargeImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xtraGridComprasGenerarFiscales, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridViewComprasGenerarFiscales, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupNavBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.popupNavBar.ResumeLayout(False)
        Me.popupNavBarGroupControlContainer.ResumeLayout(False)
        Me.popupNavBarGroupControlContainer.PerformLayout()
        CType(Me.cmbMtto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbRepositorio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bbtnCopiarEvento As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtnEliminarEvento As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtnGenerarXMLEvent As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtnActualizar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtnDeLiquidaMotivoGastoXML As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rbpgAcciones As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bbtnReservadoRegresaAPendiente As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtnAcciones As DevExpress.XtraBars.BarSubItem
    Friend WithEvents bbtnCancelacionEventoCreditoEmpleado As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtnCancelacionGenerarFiscal As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtnCancelacionEventoOtrosGastos As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtnCancelacionEventoPrestamos As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtnEliminarProceso As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtnEliminarProcesoComprobantes As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtnCancelar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtnAcciones_GenerarFiscales_Regresar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtnArchivoPDFEvento As DevExpress.XtraBars.BarSubItem
    Friend WithEvents bbtnArchivoPDFEventoLiquidacion As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtnIntegrarXMLOperacion As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtnTimbraFaltantes As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rbGrupoAcciones As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bbtnGenerarSAT As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rbGrupoImprimir As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bbtnEventoInicio As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtnGenerarLiquidacionDeGasto As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtnPagHon As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtnCancelarPendiente As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtnImprimir As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtnReservadoRegresaADesmarcaEvento As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents xtraGridComprasGenerarFiscales As DevExpress.XtraGrid.GridControl
    Friend WithEvents gridViewComprasGenerarFiscales As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colFolio_MM As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFolio_FC As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNombreProveedor As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTipo_MM As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCveTipo_Docto As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colEstatus_Pol As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLinkAmarre As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNombreSistema As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCveSistema As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLinkAmarreDescripcion As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colImporte_MN As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNumProveedor As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNumOrigen As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNumDescProveedor As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNumCte As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNumPedido As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNumDescCliente As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDoctoOrigen As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents popupNavBar As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents popupNavBarGroupControlContainer As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Friend WithEvents btnAceptar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmbMtto As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents lblMttoPendientes As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbRepositorio As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents simpleLblRepositorio As DevExpress.XtraEditors.LabelControl
    Friend WithEvents XtraProgressControl1 As LORVAVEX.MINETRA.WinForms.XtraProgressControl
End Class
