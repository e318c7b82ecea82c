Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Repository

Partial Class xFEC540011
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()

        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC540011))
        Dim gridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim superToolTip139 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem239 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem271 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem68 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem240 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip140 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem241 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem272 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem69 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem242 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip141 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem243 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem273 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem70 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem244 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip142 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem245 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem274 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem71 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem246 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip143 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem247 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem275 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem72 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem248 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip144 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem249 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem276 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem73 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem250 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip145 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem251 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem277 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem74 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem252 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip146 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem253 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem278 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem75 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem254 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip147 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem255 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem279 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipTitleItem256 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip148 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem257 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem280 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem76 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem258 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip149 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem259 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem281 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem77 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem260 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip150 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem261 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem282 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem78 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem262 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip151 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem263 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem283 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem79 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem264 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip152 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem265 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem284 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipTitleItem266 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.CFDDocumentos = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.dgcCFDDocumentoSerie = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoFolio = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoFecha = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoTotal = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoReceptorCodigo = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoReceptorRazonSocial = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoFechaModificacion = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoDescripcion = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoEstado = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoNombreArchivo = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoGeneraIngreso = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.deCFDDocumentoGeneraIngreso1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.LookUpEdit = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.dgcCFDDocumentoSerie1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoFolioMaterializado = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoFolio1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoReceptorRazonSocial1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoFecha1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoFechaModificacion1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoFechaActualizacion1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoDescripcion1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoParcialidad = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoTotalDocumento = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoTotalPagado = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoTotal1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoSinTimbre = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.repImageCheck1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.dgcCFDDocumentoSolicitudCancelacion = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.dgcCFDDocumentoFormaPagoNombre = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoTipoServicio = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoPedimentoAduanal = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoTotalLetras = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoCertificadoCuentaPilar = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoComprobante = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoCFDI = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoEstadoFirma = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoTasaCambio = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoEsUltimoEstado1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoGeneradoCodigoAlterno = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoEstadoInterno = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoFechaSaldo = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoGenerado = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.dgcCFDDocumentoMensaje = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoIdentificador = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoGeneradoError = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dgcCFDDocumentoNombreArchivo1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemLookUpEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.dgcCFDDocumentoEstado1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.ImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.xtraProgressControl1 = New LORVAVEX.MINETRA.WinForms.XtraProgressControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.cboReporte = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.labelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.numAno = New DevExpress.XtraEditors.SpinEdit()
        Me.labelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.sbnContinuar = New DevExpress.XtraEditors.SimpleButton()
        Me.bbtItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.ribPaginaPanelEFacturas = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.rbiImprimirFactura = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtEnviarCorreo = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtProductosCatCopiar = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtGraficarGenerar = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtCopiarInfoPapel = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtActualizar = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtFiltrosAgregar = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtUltimoMes = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtDescargarReporte = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtProductosSatServiciosEspecifico = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtSalir = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtCambiarCFDVenta = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtFiltrosQuitar = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtFacturaEstandarAgregarEditar = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtReportesFacturaExcel = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtDescargarExcel = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ribPaginaGroupProductosSat = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.bbtProductosSatPublicoGeneral = New DevExpress.XtraBars.BarButtonItem()
        Me.ribPaginaGroupOtros = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.bbtProductosSatServiciosGeneral = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtGraficarConfigurar = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtMostrar = New DevExpress.XtraBars.BarButtonItem()
        Me.ribPaginaGroupHerramientas = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.bbtPlantillaCatalogoReportesActualizar = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtEditar = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtCalendario = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtPlantillaCatalogoReportes = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtPlantillaExportaReportes = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtPlantillaFiltros = New DevExpress.XtraBars.BarButtonItem()
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CFDDocumentos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.deCFDDocumentoGeneraIngreso1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LookUpEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repImageCheck1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.cboReporte.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numAno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbtItem1, Me.rbiImprimirFactura, Me.bbtEnviarCorreo, Me.bbtGraficarGenerar, Me.bbtCopiarInfoPapel, Me.bbtGraficarConfigurar, Me.bbtEditar, Me.bbtCalendario, Me.bbtDescargarReporte, Me.bbtMostrar, Me.bbtPlantillaCatalogoReportes, Me.bbtPlantillaExportaReportes, Me.bbtPlantillaCatalogoReportesActualizar, Me.bbtProductosSatServiciosEspecifico, Me.bbtProductosSatServiciosGeneral, Me.bbtProductosSatPublicoGeneral, Me.bbtSalir, Me.bbtActualizar, Me.bbtUltimoMes, Me.bbtFiltrosAgregar, Me.bbtPlantillaFiltros, Me.bbtCambiarCFDVenta, Me.bbtFiltrosQuitar, Me.bbtFacturaEstandarAgregarEditar, Me.bbtReportesFacturaExcel, Me.bbtProductosCatCopiar, Me.bbtDescargarExcel})
        Me.RibbonControl.LargeImages = Me.ImageCollection
        Me.RibbonControl.MaxItemId = 36
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.RibbonControl.SearchEditItem.EditWidth = 150
        Me.RibbonControl.SearchEditItem.Id = -5000
        Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.RibbonControl.Size = New System.Drawing.Size(1360, 141)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.xtraProgressControl1)
        Me.ClientPanel.Controls.Add(Me.LookUpEdit)
        Me.ClientPanel.Controls.Add(Me.PanelControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 141)
        Me.ClientPanel.Size = New System.Drawing.Size(1360, 414)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "logo_trans.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "si.ico")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "No.ico")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "search.ico")
        Me.GeneralSmallImageCollection.Images.SetKeyName(4, "listar.ico")
        '
        'CFDDocumentos
        '
        Me.CFDDocumentos.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.dgcCFDDocumentoSerie, Me.dgcCFDDocumentoFolio, Me.dgcCFDDocumentoFecha, Me.dgcCFDDocumentoTotal, Me.dgcCFDDocumentoReceptorCodigo, Me.dgcCFDDocumentoReceptorRazonSocial, Me.dgcCFDDocumentoFechaModificacion, Me.dgcCFDDocumentoDescripcion, Me.dgcCFDDocumentoEstado, Me.dgcCFDDocumentoNombreArchivo, Me.dgcCFDDocumentoGeneraIngreso})
        Me.CFDDocumentos.GridControl = Me.LookUpEdit
        Me.CFDDocumentos.Name = "CFDDocumentos"
        Me.CFDDocumentos.OptionsView.ShowGroupPanel = False
        '
        'dgcCFDDocumentoSerie
        '
        Me.dgcCFDDocumentoSerie.Caption = "Serie"
        Me.dgcCFDDocumentoSerie.FieldName = "Serie"
        Me.dgcCFDDocumentoSerie.Name = "dgcCFDDocumentoSerie"
        Me.dgcCFDDocumentoSerie.Width = 300
        '
        'dgcCFDDocumentoFolio
        '
        Me.dgcCFDDocumentoFolio.Caption = "Folio"
        Me.dgcCFDDocumentoFolio.FieldName = "Folio"
        Me.dgcCFDDocumentoFolio.Name = "dgcCFDDocumentoFolio"
        '
        'dgcCFDDocumentoFecha
        '
        Me.dgcCFDDocumentoFecha.Caption = "Fecha"
        Me.dgcCFDDocumentoFecha.FieldName = "Fecha"
        Me.dgcCFDDocumentoFecha.Name = "dgcCFDDocumentoFecha"
        Me.dgcCFDDocumentoFecha.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoFecha.OptionsColumn.ReadOnly = True
        Me.dgcCFDDocumentoFecha.Visible = True
        Me.dgcCFDDocumentoFecha.VisibleIndex = 1
        Me.dgcCFDDocumentoFecha.Width = 158
        '
        'dgcCFDDocumentoTotal
        '
        Me.dgcCFDDocumentoTotal.Caption = "Total"
        Me.dgcCFDDocumentoTotal.DisplayFormat.FormatString = "c2"
        Me.dgcCFDDocumentoTotal.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.dgcCFDDocumentoTotal.FieldName = "Total"
        Me.dgcCFDDocumentoTotal.Name = "dgcCFDDocumentoTotal"
        Me.dgcCFDDocumentoTotal.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoTotal.OptionsColumn.ReadOnly = True
        Me.dgcCFDDocumentoTotal.Visible = True
        Me.dgcCFDDocumentoTotal.VisibleIndex = 2
        Me.dgcCFDDocumentoTotal.Width = 144
        '
        'dgcCFDDocumentoReceptorCodigo
        '
        Me.dgcCFDDocumentoReceptorCodigo.Caption = "Cliente Codigo"
        Me.dgcCFDDocumentoReceptorCodigo.FieldName = "ReceptorCodigo"
        Me.dgcCFDDocumentoReceptorCodigo.Name = "dgcCFDDocumentoReceptorCodigo"
        Me.dgcCFDDocumentoReceptorCodigo.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoReceptorCodigo.OptionsColumn.AllowFocus = False
        Me.dgcCFDDocumentoReceptorCodigo.OptionsColumn.ReadOnly = True
        Me.dgcCFDDocumentoReceptorCodigo.Visible = True
        Me.dgcCFDDocumentoReceptorCodigo.VisibleIndex = 3
        Me.dgcCFDDocumentoReceptorCodigo.Width = 126
        '
        'dgcCFDDocumentoReceptorRazonSocial
        '
        Me.dgcCFDDocumentoReceptorRazonSocial.Caption = "Cliente"
        Me.dgcCFDDocumentoReceptorRazonSocial.FieldName = "ReceptorRazonSocial"
        Me.dgcCFDDocumentoReceptorRazonSocial.Name = "dgcCFDDocumentoReceptorRazonSocial"
        '
        'dgcCFDDocumentoFechaModificacion
        '
        Me.dgcCFDDocumentoFechaModificacion.Caption = "Modificación"
        Me.dgcCFDDocumentoFechaModificacion.FieldName = "FechaModificacion"
        Me.dgcCFDDocumentoFechaModificacion.Name = "dgcCFDDocumentoFechaModificacion"
        Me.dgcCFDDocumentoFechaModificacion.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoFechaModificacion.OptionsColumn.AllowFocus = False
        Me.dgcCFDDocumentoFechaModificacion.OptionsColumn.ReadOnly = True
        Me.dgcCFDDocumentoFechaModificacion.Visible = True
        Me.dgcCFDDocumentoFechaModificacion.VisibleIndex = 4
        Me.dgcCFDDocumentoFechaModificacion.Width = 120
        '
        'dgcCFDDocumentoDescripcion
        '
        Me.dgcCFDDocumentoDescripcion.Caption = "Descripcion"
        Me.dgcCFDDocumentoDescripcion.FieldName = "Descripcion"
        Me.dgcCFDDocumentoDescripcion.Name = "dgcCFDDocumentoDescripcion"
        Me.dgcCFDDocumentoDescripcion.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoDescripcion.OptionsColumn.ReadOnly = True
        Me.dgcCFDDocumentoDescripcion.Visible = True
        Me.dgcCFDDocumentoDescripcion.VisibleIndex = 0
        Me.dgcCFDDocumentoDescripcion.Width = 336
        '
        'dgcCFDDocumentoEstado
        '
        Me.dgcCFDDocumentoEstado.Caption = "Estado"
        Me.dgcCFDDocumentoEstado.FieldName = "Estado"
        Me.dgcCFDDocumentoEstado.Name = "dgcCFDDocumentoEstado"
        Me.dgcCFDDocumentoEstado.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoEstado.Visible = True
        Me.dgcCFDDocumentoEstado.VisibleIndex = 5
        Me.dgcCFDDocumentoEstado.Width = 133
        '
        'dgcCFDDocumentoNombreArchivo
        '
        Me.dgcCFDDocumentoNombreArchivo.Caption = "Archivo"
        Me.dgcCFDDocumentoNombreArchivo.FieldName = "ArchivoRelacionado"
        Me.dgcCFDDocumentoNombreArchivo.Name = "dgcCFDDocumentoNombreArchivo"
        Me.dgcCFDDocumentoNombreArchivo.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoNombreArchivo.Visible = True
        Me.dgcCFDDocumentoNombreArchivo.VisibleIndex = 6
        Me.dgcCFDDocumentoNombreArchivo.Width = 175
        '
        'dgcCFDDocumentoGeneraIngreso
        '
        Me.dgcCFDDocumentoGeneraIngreso.Caption = "Genera Ingreso"
        Me.dgcCFDDocumentoGeneraIngreso.ColumnEdit = Me.deCFDDocumentoGeneraIngreso1
        Me.dgcCFDDocumentoGeneraIngreso.FieldName = "GeneraIngreso"
        Me.dgcCFDDocumentoGeneraIngreso.Name = "dgcCFDDocumentoGeneraIngreso"
        Me.dgcCFDDocumentoGeneraIngreso.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoGeneraIngreso.OptionsColumn.ReadOnly = True
        Me.dgcCFDDocumentoGeneraIngreso.Visible = True
        Me.dgcCFDDocumentoGeneraIngreso.VisibleIndex = 7
        Me.dgcCFDDocumentoGeneraIngreso.Width = 150
        '
        'deCFDDocumentoGeneraIngreso1
        '
        Me.deCFDDocumentoGeneraIngreso1.AutoHeight = False
        Me.deCFDDocumentoGeneraIngreso1.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.deCFDDocumentoGeneraIngreso1.ImageOptions.ImageChecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.CheckAzul
        Me.deCFDDocumentoGeneraIngreso1.Name = "deCFDDocumentoGeneraIngreso1"
        '
        'LookUpEdit
        '
        Me.LookUpEdit.Dock = System.Windows.Forms.DockStyle.Fill
        gridLevelNode1.LevelTemplate = Me.CFDDocumentos
        gridLevelNode1.RelationName = "Ver"
        Me.LookUpEdit.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {gridLevelNode1})
        Me.LookUpEdit.Location = New System.Drawing.Point(0, 27)
        Me.LookUpEdit.MainView = Me.GridView1
        Me.LookUpEdit.Name = "LookUpEdit"
        Me.LookUpEdit.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.repImageCheck1, Me.RepositoryItemCheckEdit3, Me.RepositoryItemCheckEdit2, Me.RepositoryItemCheckEdit1, Me.deCFDDocumentoGeneraIngreso1, Me.RepositoryItemLookUpEdit1})
        Me.LookUpEdit.Size = New System.Drawing.Size(1360, 387)
        Me.LookUpEdit.TabIndex = 9
        Me.LookUpEdit.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1, Me.CFDDocumentos})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.dgcCFDDocumentoSerie1, Me.dgcCFDDocumentoFolioMaterializado, Me.dgcCFDDocumentoFolio1, Me.dgcCFDDocumentoReceptorRazonSocial1, Me.dgcCFDDocumentoFecha1, Me.dgcCFDDocumentoFechaModificacion1, Me.dgcCFDDocumentoFechaActualizacion1, Me.dgcCFDDocumentoDescripcion1, Me.dgcCFDDocumentoParcialidad, Me.dgcCFDDocumentoTotalDocumento, Me.dgcCFDDocumentoTotalPagado, Me.dgcCFDDocumentoTotal1, Me.dgcCFDDocumentoSinTimbre, Me.dgcCFDDocumentoSolicitudCancelacion, Me.dgcCFDDocumentoFormaPagoNombre, Me.dgcCFDDocumentoTipoServicio, Me.dgcCFDDocumentoPedimentoAduanal, Me.dgcCFDDocumentoTotalLetras, Me.dgcCFDDocumentoCertificadoCuentaPilar, Me.dgcCFDDocumentoComprobante, Me.dgcCFDDocumentoCFDI, Me.dgcCFDDocumentoEstadoFirma, Me.dgcCFDDocumentoTasaCambio, Me.dgcCFDDocumentoEsUltimoEstado1, Me.dgcCFDDocumentoGeneradoCodigoAlterno, Me.dgcCFDDocumentoEstadoInterno, Me.dgcCFDDocumentoFechaSaldo, Me.dgcCFDDocumentoGenerado, Me.dgcCFDDocumentoMensaje, Me.dgcCFDDocumentoIdentificador, Me.dgcCFDDocumentoGeneradoError, Me.dgcCFDDocumentoNombreArchivo1, Me.dgcCFDDocumentoEstado1})
        Me.GridView1.CustomizationFormBounds = New System.Drawing.Rectangle(607, 480, 216, 183)
        Me.GridView1.GridControl = Me.LookUpEdit
        Me.GridView1.GroupPanelText = "Listado de Facturas"
        Me.GridView1.GroupSummary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TotalDocumento", Me.dgcCFDDocumentoTotalDocumento, "c2"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TotalPagado", Me.dgcCFDDocumentoTotalPagado, "c2"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Total", Me.dgcCFDDocumentoTotal1, "c2"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "EsUltimoEstado", Me.dgcCFDDocumentoEsUltimoEstado1, String.Empty)})
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ColumnAutoWidth = False
        Me.GridView1.OptionsView.ShowFooter = True
        '
        'dgcCFDDocumentoSerie1
        '
        Me.dgcCFDDocumentoSerie1.Caption = "Serie"
        Me.dgcCFDDocumentoSerie1.FieldName = "Serie"
        Me.dgcCFDDocumentoSerie1.Name = "dgcCFDDocumentoSerie1"
        Me.dgcCFDDocumentoSerie1.OptionsColumn.AllowEdit = False
        '
        'dgcCFDDocumentoFolioMaterializado
        '
        Me.dgcCFDDocumentoFolioMaterializado.Caption = "Folio Fiscal"
        Me.dgcCFDDocumentoFolioMaterializado.FieldName = "FolioMaterializado"
        Me.dgcCFDDocumentoFolioMaterializado.Name = "dgcCFDDocumentoFolioMaterializado"
        Me.dgcCFDDocumentoFolioMaterializado.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "FolioMaterializado", "{0:n0}")})
        Me.dgcCFDDocumentoFolioMaterializado.Visible = True
        Me.dgcCFDDocumentoFolioMaterializado.VisibleIndex = 0
        '
        'dgcCFDDocumentoFolio1
        '
        Me.dgcCFDDocumentoFolio1.Caption = "Folio"
        Me.dgcCFDDocumentoFolio1.FieldName = "Folio"
        Me.dgcCFDDocumentoFolio1.Name = "dgcCFDDocumentoFolio1"
        Me.dgcCFDDocumentoFolio1.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoFolio1.OptionsColumn.ReadOnly = True
        Me.dgcCFDDocumentoFolio1.Visible = True
        Me.dgcCFDDocumentoFolio1.VisibleIndex = 1
        '
        'dgcCFDDocumentoReceptorRazonSocial1
        '
        Me.dgcCFDDocumentoReceptorRazonSocial1.Caption = "Cliente"
        Me.dgcCFDDocumentoReceptorRazonSocial1.FieldName = "ReceptorRazonSocial"
        Me.dgcCFDDocumentoReceptorRazonSocial1.Name = "dgcCFDDocumentoReceptorRazonSocial1"
        Me.dgcCFDDocumentoReceptorRazonSocial1.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoReceptorRazonSocial1.OptionsColumn.ReadOnly = True
        Me.dgcCFDDocumentoReceptorRazonSocial1.Visible = True
        Me.dgcCFDDocumentoReceptorRazonSocial1.VisibleIndex = 2
        '
        'dgcCFDDocumentoFecha1
        '
        Me.dgcCFDDocumentoFecha1.Caption = "Fecha"
        Me.dgcCFDDocumentoFecha1.FieldName = "Fecha"
        Me.dgcCFDDocumentoFecha1.Name = "dgcCFDDocumentoFecha1"
        Me.dgcCFDDocumentoFecha1.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoFecha1.OptionsColumn.AllowFocus = False
        Me.dgcCFDDocumentoFecha1.OptionsColumn.ReadOnly = True
        Me.dgcCFDDocumentoFecha1.Visible = True
        Me.dgcCFDDocumentoFecha1.VisibleIndex = 3
        '
        'dgcCFDDocumentoFechaModificacion1
        '
        Me.dgcCFDDocumentoFechaModificacion1.Caption = "Modificación"
        Me.dgcCFDDocumentoFechaModificacion1.DisplayFormat.FormatString = "dd/MM/yyyy"
        Me.dgcCFDDocumentoFechaModificacion1.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.dgcCFDDocumentoFechaModificacion1.FieldName = "FechaModificacion"
        Me.dgcCFDDocumentoFechaModificacion1.Name = "dgcCFDDocumentoFechaModificacion1"
        Me.dgcCFDDocumentoFechaModificacion1.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoFechaModificacion1.OptionsColumn.ReadOnly = True
        Me.dgcCFDDocumentoFechaModificacion1.Visible = True
        Me.dgcCFDDocumentoFechaModificacion1.VisibleIndex = 4
        '
        'dgcCFDDocumentoFechaActualizacion1
        '
        Me.dgcCFDDocumentoFechaActualizacion1.Caption = "Actualización"
        Me.dgcCFDDocumentoFechaActualizacion1.DisplayFormat.FormatString = "dd/MM/yyyy"
        Me.dgcCFDDocumentoFechaActualizacion1.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.dgcCFDDocumentoFechaActualizacion1.FieldName = "FechaActualizacion"
        Me.dgcCFDDocumentoFechaActualizacion1.Name = "dgcCFDDocumentoFechaActualizacion1"
        Me.dgcCFDDocumentoFechaActualizacion1.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoFechaActualizacion1.OptionsColumn.AllowFocus = False
        Me.dgcCFDDocumentoFechaActualizacion1.OptionsColumn.ReadOnly = True
        Me.dgcCFDDocumentoFechaActualizacion1.Visible = True
        Me.dgcCFDDocumentoFechaActualizacion1.VisibleIndex = 5
        '
        'dgcCFDDocumentoDescripcion1
        '
        Me.dgcCFDDocumentoDescripcion1.Caption = "Descripción"
        Me.dgcCFDDocumentoDescripcion1.FieldName = "Descripcion"
        Me.dgcCFDDocumentoDescripcion1.Name = "dgcCFDDocumentoDescripcion1"
        Me.dgcCFDDocumentoDescripcion1.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoDescripcion1.OptionsColumn.ReadOnly = True
        Me.dgcCFDDocumentoDescripcion1.Visible = True
        Me.dgcCFDDocumentoDescripcion1.VisibleIndex = 6
        '
        'dgcCFDDocumentoParcialidad
        '
        Me.dgcCFDDocumentoParcialidad.Caption = "Parcialidades"
        Me.dgcCFDDocumentoParcialidad.FieldName = "Parcialidad"
        Me.dgcCFDDocumentoParcialidad.Name = "dgcCFDDocumentoParcialidad"
        Me.dgcCFDDocumentoParcialidad.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoParcialidad.OptionsColumn.ReadOnly = True
        Me.dgcCFDDocumentoParcialidad.Visible = True
        Me.dgcCFDDocumentoParcialidad.VisibleIndex = 7
        '
        'dgcCFDDocumentoTotalDocumento
        '
        Me.dgcCFDDocumentoTotalDocumento.Caption = "TotalDocumento"
        Me.dgcCFDDocumentoTotalDocumento.DisplayFormat.FormatString = "c2"
        Me.dgcCFDDocumentoTotalDocumento.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.dgcCFDDocumentoTotalDocumento.FieldName = "TotalDocumento"
        Me.dgcCFDDocumentoTotalDocumento.Name = "dgcCFDDocumentoTotalDocumento"
        Me.dgcCFDDocumentoTotalDocumento.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoTotalDocumento.OptionsColumn.ReadOnly = True
        Me.dgcCFDDocumentoTotalDocumento.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TotalDocumento", "c2")})
        Me.dgcCFDDocumentoTotalDocumento.Visible = True
        Me.dgcCFDDocumentoTotalDocumento.VisibleIndex = 8
        '
        'dgcCFDDocumentoTotalPagado
        '
        Me.dgcCFDDocumentoTotalPagado.Caption = "Cobrado"
        Me.dgcCFDDocumentoTotalPagado.DisplayFormat.FormatString = "c2"
        Me.dgcCFDDocumentoTotalPagado.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.dgcCFDDocumentoTotalPagado.FieldName = "TotalPagado"
        Me.dgcCFDDocumentoTotalPagado.Name = "dgcCFDDocumentoTotalPagado"
        Me.dgcCFDDocumentoTotalPagado.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoTotalPagado.OptionsColumn.ReadOnly = True
        Me.dgcCFDDocumentoTotalPagado.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TotalPagado", "c2")})
        Me.dgcCFDDocumentoTotalPagado.Visible = True
        Me.dgcCFDDocumentoTotalPagado.VisibleIndex = 9
        '
        'dgcCFDDocumentoTotal1
        '
        Me.dgcCFDDocumentoTotal1.Caption = "Total"
        Me.dgcCFDDocumentoTotal1.DisplayFormat.FormatString = "c2"
        Me.dgcCFDDocumentoTotal1.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.dgcCFDDocumentoTotal1.FieldName = "Total"
        Me.dgcCFDDocumentoTotal1.Name = "dgcCFDDocumentoTotal1"
        Me.dgcCFDDocumentoTotal1.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoTotal1.OptionsColumn.ReadOnly = True
        Me.dgcCFDDocumentoTotal1.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Total", "c2")})
        Me.dgcCFDDocumentoTotal1.Visible = True
        Me.dgcCFDDocumentoTotal1.VisibleIndex = 10
        '
        'dgcCFDDocumentoSinTimbre
        '
        Me.dgcCFDDocumentoSinTimbre.Caption = "Sin Timbre"
        Me.dgcCFDDocumentoSinTimbre.ColumnEdit = Me.repImageCheck1
        Me.dgcCFDDocumentoSinTimbre.FieldName = "SinTimbre"
        Me.dgcCFDDocumentoSinTimbre.Name = "dgcCFDDocumentoSinTimbre"
        Me.dgcCFDDocumentoSinTimbre.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoSinTimbre.OptionsColumn.ReadOnly = True
        '
        'repImageCheck1
        '
        Me.repImageCheck1.AutoHeight = False
        Me.repImageCheck1.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.repImageCheck1.ImageOptions.ImageChecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.CheckAzul
        Me.repImageCheck1.Name = "repImageCheck1"
        '
        'dgcCFDDocumentoSolicitudCancelacion
        '
        Me.dgcCFDDocumentoSolicitudCancelacion.Caption = "Solicitud de Cancelación"
        Me.dgcCFDDocumentoSolicitudCancelacion.ColumnEdit = Me.RepositoryItemCheckEdit3
        Me.dgcCFDDocumentoSolicitudCancelacion.FieldName = "SolicitudCancelacion"
        Me.dgcCFDDocumentoSolicitudCancelacion.Name = "dgcCFDDocumentoSolicitudCancelacion"
        Me.dgcCFDDocumentoSolicitudCancelacion.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoSolicitudCancelacion.OptionsColumn.ReadOnly = True
        Me.dgcCFDDocumentoSolicitudCancelacion.Visible = True
        Me.dgcCFDDocumentoSolicitudCancelacion.VisibleIndex = 11
        '
        'RepositoryItemCheckEdit3
        '
        Me.RepositoryItemCheckEdit3.AutoHeight = False
        Me.RepositoryItemCheckEdit3.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.RepositoryItemCheckEdit3.ImageOptions.ImageChecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.CheckVerde
        Me.RepositoryItemCheckEdit3.Name = "RepositoryItemCheckEdit3"
        '
        'dgcCFDDocumentoFormaPagoNombre
        '
        Me.dgcCFDDocumentoFormaPagoNombre.Caption = "Forma de Pago"
        Me.dgcCFDDocumentoFormaPagoNombre.FieldName = "FormaPagoNombre"
        Me.dgcCFDDocumentoFormaPagoNombre.Name = "dgcCFDDocumentoFormaPagoNombre"
        Me.dgcCFDDocumentoFormaPagoNombre.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoFormaPagoNombre.OptionsColumn.ReadOnly = True
        Me.dgcCFDDocumentoFormaPagoNombre.Visible = True
        Me.dgcCFDDocumentoFormaPagoNombre.VisibleIndex = 12
        '
        'dgcCFDDocumentoTipoServicio
        '
        Me.dgcCFDDocumentoTipoServicio.Caption = "Tipo de Servicio"
        Me.dgcCFDDocumentoTipoServicio.FieldName = "TipoServicio"
        Me.dgcCFDDocumentoTipoServicio.Name = "dgcCFDDocumentoTipoServicio"
        Me.dgcCFDDocumentoTipoServicio.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoTipoServicio.OptionsColumn.ReadOnly = True
        Me.dgcCFDDocumentoTipoServicio.Visible = True
        Me.dgcCFDDocumentoTipoServicio.VisibleIndex = 16
        '
        'dgcCFDDocumentoPedimentoAduanal
        '
        Me.dgcCFDDocumentoPedimentoAduanal.Caption = "Pedimento"
        Me.dgcCFDDocumentoPedimentoAduanal.FieldName = "PedimentoAduanal"
        Me.dgcCFDDocumentoPedimentoAduanal.Name = "dgcCFDDocumentoPedimentoAduanal"
        Me.dgcCFDDocumentoPedimentoAduanal.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoPedimentoAduanal.OptionsColumn.AllowFocus = False
        Me.dgcCFDDocumentoPedimentoAduanal.OptionsColumn.ReadOnly = True
        Me.dgcCFDDocumentoPedimentoAduanal.Visible = True
        Me.dgcCFDDocumentoPedimentoAduanal.VisibleIndex = 17
        '
        'dgcCFDDocumentoTotalLetras
        '
        Me.dgcCFDDocumentoTotalLetras.Caption = "Total en Letras"
        Me.dgcCFDDocumentoTotalLetras.FieldName = "TotalLetras"
        Me.dgcCFDDocumentoTotalLetras.Name = "dgcCFDDocumentoTotalLetras"
        Me.dgcCFDDocumentoTotalLetras.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoTotalLetras.OptionsColumn.ReadOnly = True
        '
        'dgcCFDDocumentoCertificadoCuentaPilar
        '
        Me.dgcCFDDocumentoCertificadoCuentaPilar.Caption = "Certificado"
        Me.dgcCFDDocumentoCertificadoCuentaPilar.FieldName = "CertificadoCuentaPilar"
        Me.dgcCFDDocumentoCertificadoCuentaPilar.Name = "dgcCFDDocumentoCertificadoCuentaPilar"
        Me.dgcCFDDocumentoCertificadoCuentaPilar.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoCertificadoCuentaPilar.OptionsColumn.ReadOnly = True
        '
        'dgcCFDDocumentoComprobante
        '
        Me.dgcCFDDocumentoComprobante.Caption = "Comprobante PDF"
        Me.dgcCFDDocumentoComprobante.FieldName = "ComprobantePDF"
        Me.dgcCFDDocumentoComprobante.Name = "dgcCFDDocumentoComprobante"
        Me.dgcCFDDocumentoComprobante.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoComprobante.OptionsColumn.ReadOnly = True
        '
        'dgcCFDDocumentoCFDI
        '
        Me.dgcCFDDocumentoCFDI.Caption = "Comprobante XML"
        Me.dgcCFDDocumentoCFDI.FieldName = "CFDI"
        Me.dgcCFDDocumentoCFDI.Name = "dgcCFDDocumentoCFDI"
        Me.dgcCFDDocumentoCFDI.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoCFDI.OptionsColumn.ReadOnly = True
        '
        'dgcCFDDocumentoEstadoFirma
        '
        Me.dgcCFDDocumentoEstadoFirma.Caption = "Estado de Firma"
        Me.dgcCFDDocumentoEstadoFirma.FieldName = "EstadoFirmado"
        Me.dgcCFDDocumentoEstadoFirma.Name = "dgcCFDDocumentoEstadoFirma"
        Me.dgcCFDDocumentoEstadoFirma.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoEstadoFirma.OptionsColumn.ReadOnly = True
        '
        'dgcCFDDocumentoTasaCambio
        '
        Me.dgcCFDDocumentoTasaCambio.Caption = "Tasa de Cambio"
        Me.dgcCFDDocumentoTasaCambio.DisplayFormat.FormatString = "c2"
        Me.dgcCFDDocumentoTasaCambio.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.dgcCFDDocumentoTasaCambio.FieldName = "TasaCambio"
        Me.dgcCFDDocumentoTasaCambio.Name = "dgcCFDDocumentoTasaCambio"
        Me.dgcCFDDocumentoTasaCambio.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoTasaCambio.OptionsColumn.ReadOnly = True
        '
        'dgcCFDDocumentoEsUltimoEstado1
        '
        Me.dgcCFDDocumentoEsUltimoEstado1.Caption = "Último Estado"
        Me.dgcCFDDocumentoEsUltimoEstado1.ColumnEdit = Me.RepositoryItemCheckEdit3
        Me.dgcCFDDocumentoEsUltimoEstado1.FieldName = "EsUltimoEstado"
        Me.dgcCFDDocumentoEsUltimoEstado1.Name = "dgcCFDDocumentoEsUltimoEstado1"
        Me.dgcCFDDocumentoEsUltimoEstado1.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoEsUltimoEstado1.OptionsColumn.ReadOnly = True
        Me.dgcCFDDocumentoEsUltimoEstado1.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "EsUltimoEstado", "c2")})
        Me.dgcCFDDocumentoEsUltimoEstado1.Visible = True
        Me.dgcCFDDocumentoEsUltimoEstado1.VisibleIndex = 15
        '
        'dgcCFDDocumentoGeneradoCodigoAlterno
        '
        Me.dgcCFDDocumentoGeneradoCodigoAlterno.Caption = "Codigo Alterno"
        Me.dgcCFDDocumentoGeneradoCodigoAlterno.FieldName = "GeneradoFolioMaterializado"
        Me.dgcCFDDocumentoGeneradoCodigoAlterno.Name = "dgcCFDDocumentoGeneradoCodigoAlterno"
        '
        'dgcCFDDocumentoEstadoInterno
        '
        Me.dgcCFDDocumentoEstadoInterno.Caption = "Estado Interno"
        Me.dgcCFDDocumentoEstadoInterno.ColumnEdit = Me.RepositoryItemCheckEdit3
        Me.dgcCFDDocumentoEstadoInterno.FieldName = "EstadoInterno"
        Me.dgcCFDDocumentoEstadoInterno.Name = "dgcCFDDocumentoEstadoInterno"
        Me.dgcCFDDocumentoEstadoInterno.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoEstadoInterno.OptionsColumn.ReadOnly = True
        Me.dgcCFDDocumentoEstadoInterno.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "EstadoInterno", "c2")})
        Me.dgcCFDDocumentoEstadoInterno.Visible = True
        Me.dgcCFDDocumentoEstadoInterno.VisibleIndex = 18
        '
        'dgcCFDDocumentoFechaSaldo
        '
        Me.dgcCFDDocumentoFechaSaldo.Caption = "Fecha Último Pago"
        Me.dgcCFDDocumentoFechaSaldo.DisplayFormat.FormatString = "c2"
        Me.dgcCFDDocumentoFechaSaldo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.dgcCFDDocumentoFechaSaldo.FieldName = "FechaSaldo"
        Me.dgcCFDDocumentoFechaSaldo.Name = "dgcCFDDocumentoFechaSaldo"
        Me.dgcCFDDocumentoFechaSaldo.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoFechaSaldo.OptionsColumn.ReadOnly = True
        Me.dgcCFDDocumentoFechaSaldo.Visible = True
        Me.dgcCFDDocumentoFechaSaldo.VisibleIndex = 19
        '
        'dgcCFDDocumentoGenerado
        '
        Me.dgcCFDDocumentoGenerado.Caption = "Generado"
        Me.dgcCFDDocumentoGenerado.ColumnEdit = Me.RepositoryItemCheckEdit1
        Me.dgcCFDDocumentoGenerado.FieldName = "Generado"
        Me.dgcCFDDocumentoGenerado.Name = "dgcCFDDocumentoGenerado"
        Me.dgcCFDDocumentoGenerado.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoGenerado.OptionsColumn.ReadOnly = True
        Me.dgcCFDDocumentoGenerado.Visible = True
        Me.dgcCFDDocumentoGenerado.VisibleIndex = 20
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.RepositoryItemCheckEdit1.ImageOptions.ImageChecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.CheckVerde
        Me.RepositoryItemCheckEdit1.ImageOptions.ImageGrayed = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.CheckGris
        Me.RepositoryItemCheckEdit1.ImageOptions.ImageUnchecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.CheckRojo
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'dgcCFDDocumentoMensaje
        '
        Me.dgcCFDDocumentoMensaje.Caption = "Mensaje"
        Me.dgcCFDDocumentoMensaje.FieldName = "Mensaje"
        Me.dgcCFDDocumentoMensaje.Name = "dgcCFDDocumentoMensaje"
        '
        'dgcCFDDocumentoIdentificador
        '
        Me.dgcCFDDocumentoIdentificador.Caption = "Identificador"
        Me.dgcCFDDocumentoIdentificador.FieldName = "Identificador"
        Me.dgcCFDDocumentoIdentificador.Name = "dgcCFDDocumentoIdentificador"
        '
        'dgcCFDDocumentoGeneradoError
        '
        Me.dgcCFDDocumentoGeneradoError.Caption = "Error"
        Me.dgcCFDDocumentoGeneradoError.FieldName = "GeneradoError"
        Me.dgcCFDDocumentoGeneradoError.Name = "dgcCFDDocumentoGeneradoError"
        Me.dgcCFDDocumentoGeneradoError.OptionsColumn.ReadOnly = True
        Me.dgcCFDDocumentoGeneradoError.OptionsEditForm.Visible = DevExpress.Utils.DefaultBoolean.[False]
        '
        'dgcCFDDocumentoNombreArchivo1
        '
        Me.dgcCFDDocumentoNombreArchivo1.Caption = "Archivo"
        Me.dgcCFDDocumentoNombreArchivo1.ColumnEdit = Me.RepositoryItemLookUpEdit1
        Me.dgcCFDDocumentoNombreArchivo1.FieldName = "NombreArchivo"
        Me.dgcCFDDocumentoNombreArchivo1.Name = "dgcCFDDocumentoNombreArchivo1"
        Me.dgcCFDDocumentoNombreArchivo1.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoNombreArchivo1.OptionsColumn.ReadOnly = True
        Me.dgcCFDDocumentoNombreArchivo1.Visible = True
        Me.dgcCFDDocumentoNombreArchivo1.VisibleIndex = 13
        '
        'RepositoryItemLookUpEdit1
        '
        Me.RepositoryItemLookUpEdit1.AutoHeight = False
        Me.RepositoryItemLookUpEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemLookUpEdit1.Name = "RepositoryItemLookUpEdit1"
        Me.RepositoryItemLookUpEdit1.NullText = "Ver Documento Relacionado"
        '
        'dgcCFDDocumentoEstado1
        '
        Me.dgcCFDDocumentoEstado1.Caption = "Estado"
        Me.dgcCFDDocumentoEstado1.FieldName = "Estado"
        Me.dgcCFDDocumentoEstado1.Name = "dgcCFDDocumentoEstado1"
        Me.dgcCFDDocumentoEstado1.OptionsColumn.AllowEdit = False
        Me.dgcCFDDocumentoEstado1.OptionsColumn.ReadOnly = True
        Me.dgcCFDDocumentoEstado1.Visible = True
        Me.dgcCFDDocumentoEstado1.VisibleIndex = 14
        '
        'RepositoryItemCheckEdit2
        '
        Me.RepositoryItemCheckEdit2.AutoHeight = False
        Me.RepositoryItemCheckEdit2.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.RepositoryItemCheckEdit2.DisplayValueChecked = "True"
        Me.RepositoryItemCheckEdit2.DisplayValueGrayed = ""
        Me.RepositoryItemCheckEdit2.Name = "RepositoryItemCheckEdit2"
        '
        'ImageCollection
        '
        Me.ImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageCollection.ImageStream = CType(resources.GetObject("ImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection.Images.SetKeyName(0, "AddCircle.ico")
        Me.ImageCollection.Images.SetKeyName(1, "DeleteFilter.ico")
        Me.ImageCollection.Images.SetKeyName(2, "Delete_gris.ico")
        Me.ImageCollection.Images.SetKeyName(3, "Delete_blanco.ico")
        Me.ImageCollection.Images.SetKeyName(4, "Edit_gris.ico")
        Me.ImageCollection.Images.SetKeyName(5, "Calculator.ico")
        Me.ImageCollection.Images.SetKeyName(6, "Edit_blanco.ico")
        Me.ImageCollection.Images.SetKeyName(7, "Edit_gris.ico")
        Me.ImageCollection.Images.SetKeyName(8, "AdriftIcon.ico")
        Me.ImageCollection.Images.SetKeyName(9, "Factura_Cancelar.ico")
        Me.ImageCollection.Images.SetKeyName(10, "Package_In.ico")
        Me.ImageCollection.Images.SetKeyName(11, "Package_In_32.ico")
        Me.ImageCollection.Images.SetKeyName(12, "Package.ico")
        Me.ImageCollection.Images.SetKeyName(13, "Notebook.ico")
        Me.ImageCollection.Images.SetKeyName(14, "NewTask.ico")
        Me.ImageCollection.Images.SetKeyName(15, "NewRecord.ico")
        Me.ImageCollection.Images.SetKeyName(16, "Delete.ico")
        Me.ImageCollection.Images.SetKeyName(17, "Delete_gris.ico")
        Me.ImageCollection.Images.SetKeyName(18, "Edit_blanco.ico")
        Me.ImageCollection.Images.SetKeyName(19, "Edit_gris.ico")
        Me.ImageCollection.Images.SetKeyName(20, "Cancel.ico")
        Me.ImageCollection.Images.SetKeyName(21, "pencil_32.ico")
        Me.ImageCollection.Images.SetKeyName(22, "Calendar.ico")
        Me.ImageCollection.Images.SetKeyName(23, "Adepto_Buscar.png")
        Me.ImageCollection.Images.SetKeyName(24, "PACTRA01.ico")
        Me.ImageCollection.Images.SetKeyName(25, "Calendarios_Disponibles.ico")
        Me.ImageCollection.Images.SetKeyName(26, "Filters_Add.ico")
        Me.ImageCollection.Images.SetKeyName(27, "Filters_Delete.ico")
        Me.ImageCollection.Images.SetKeyName(28, "Disk.ico")
        Me.ImageCollection.Images.SetKeyName(29, "xlsx.ico")
        '
        'xtraProgressControl1
        '
        Me.xtraProgressControl1.Location = New System.Drawing.Point(480, 119)
        Me.xtraProgressControl1.MaxValue = 100
        Me.xtraProgressControl1.MinValue = 0
        Me.xtraProgressControl1.Name = "xtraProgressControl1"
        Me.xtraProgressControl1.ShowPorcentage = False
        Me.xtraProgressControl1.Size = New System.Drawing.Size(126, 121)
        Me.xtraProgressControl1.Step = 0
        Me.xtraProgressControl1.TabIndex = 11
        Me.xtraProgressControl1.Value = 0
        Me.xtraProgressControl1.Visible = False
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.cboReporte)
        Me.PanelControl1.Controls.Add(Me.labelControl1)
        Me.PanelControl1.Controls.Add(Me.numAno)
        Me.PanelControl1.Controls.Add(Me.labelControl4)
        Me.PanelControl1.Controls.Add(Me.sbnContinuar)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(1360, 27)
        Me.PanelControl1.TabIndex = 10
        '
        'cboReporte
        '
        Me.cboReporte.Location = New System.Drawing.Point(150, 2)
        Me.cboReporte.MenuManager = Me.RibbonControl
        Me.cboReporte.Name = "cboReporte"
        Me.cboReporte.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboReporte.Properties.Items.AddRange(New Object() {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"})
        Me.cboReporte.Size = New System.Drawing.Size(100, 20)
        Me.cboReporte.TabIndex = 6
        '
        'labelControl1
        '
        Me.labelControl1.Location = New System.Drawing.Point(123, 6)
        Me.labelControl1.Name = "labelControl1"
        Me.labelControl1.Size = New System.Drawing.Size(23, 13)
        Me.labelControl1.TabIndex = 5
        Me.labelControl1.Text = "Mes:"
        '
        'numAno
        '
        Me.numAno.EditValue = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.numAno.Location = New System.Drawing.Point(41, 2)
        Me.numAno.MenuManager = Me.RibbonControl
        Me.numAno.Name = "numAno"
        Me.numAno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.numAno.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.numAno.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.numAno.Properties.IsFloatValue = False
        Me.numAno.Properties.Mask.EditMask = "0000"
        Me.numAno.Properties.MaxLength = 4
        Me.numAno.Properties.MaxValue = New Decimal(New Integer() {2100, 0, 0, 0})
        Me.numAno.Properties.MinValue = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.numAno.Size = New System.Drawing.Size(61, 20)
        Me.numAno.TabIndex = 4
        '
        'labelControl4
        '
        Me.labelControl4.Location = New System.Drawing.Point(12, 6)
        Me.labelControl4.Name = "labelControl4"
        Me.labelControl4.Size = New System.Drawing.Size(23, 13)
        Me.labelControl4.TabIndex = 3
        Me.labelControl4.Text = "Año:"
        '
        'sbnContinuar
        '
        Me.sbnContinuar.Location = New System.Drawing.Point(268, 1)
        Me.sbnContinuar.Name = "sbnContinuar"
        Me.sbnContinuar.Size = New System.Drawing.Size(75, 23)
        Me.sbnContinuar.TabIndex = 2
        Me.sbnContinuar.Text = "Mostrar"
        '
        'bbtItem1
        '
        Me.bbtItem1.Caption = "Registro Individual"
        Me.bbtItem1.Description = "Registro Individual"
        Me.bbtItem1.Id = 7
        Me.bbtItem1.ImageOptions.LargeImageIndex = 0
        Me.bbtItem1.Name = "bbtItem1"
        toolTipTitleItem239.Text = "Registro Individual"
        toolTipItem271.LeftIndent = 6
        toolTipItem271.Text = "Registro Individual"
        toolTipTitleItem240.LeftIndent = 6
        toolTipTitleItem240.Text = "Presione F1 para obtener ayuda"
        superToolTip139.Items.Add(toolTipTitleItem239)
        superToolTip139.Items.Add(toolTipItem271)
        superToolTip139.Items.Add(toolTipSeparatorItem68)
        superToolTip139.Items.Add(toolTipTitleItem240)
        Me.bbtItem1.SuperTip = superToolTip139
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.ribPaginaPanelEFacturas, Me.RibbonPageGroup1, Me.ribPaginaGroupProductosSat, Me.ribPaginaGroupOtros, Me.ribPaginaGroupHerramientas})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Información"
        '
        'ribPaginaPanelEFacturas
        '
        Me.ribPaginaPanelEFacturas.ItemLinks.Add(Me.bbtItem1)
        Me.ribPaginaPanelEFacturas.ItemLinks.Add(Me.rbiImprimirFactura)
        Me.ribPaginaPanelEFacturas.ItemLinks.Add(Me.bbtEnviarCorreo)
        Me.ribPaginaPanelEFacturas.ItemLinks.Add(Me.bbtProductosCatCopiar)
        Me.ribPaginaPanelEFacturas.ItemLinks.Add(Me.bbtGraficarGenerar)
        Me.ribPaginaPanelEFacturas.ItemLinks.Add(Me.bbtCopiarInfoPapel)
        Me.ribPaginaPanelEFacturas.ItemLinks.Add(Me.bbtActualizar)
        Me.ribPaginaPanelEFacturas.ItemLinks.Add(Me.bbtFiltrosAgregar)
        Me.ribPaginaPanelEFacturas.ItemLinks.Add(Me.bbtUltimoMes)
        Me.ribPaginaPanelEFacturas.ItemLinks.Add(Me.bbtDescargarReporte)
        Me.ribPaginaPanelEFacturas.ItemLinks.Add(Me.bbtProductosSatServiciosEspecifico)
        Me.ribPaginaPanelEFacturas.ItemLinks.Add(Me.bbtSalir)
        Me.ribPaginaPanelEFacturas.ItemLinks.Add(Me.bbtCambiarCFDVenta)
        Me.ribPaginaPanelEFacturas.ItemLinks.Add(Me.bbtFiltrosQuitar)
        Me.ribPaginaPanelEFacturas.ItemLinks.Add(Me.bbtFacturaEstandarAgregarEditar)
        Me.ribPaginaPanelEFacturas.ItemLinks.Add(Me.bbtReportesFacturaExcel)
        Me.ribPaginaPanelEFacturas.ItemLinks.Add(Me.bbtDescargarExcel)
        Me.ribPaginaPanelEFacturas.Name = "ribPaginaPanelEFacturas"
        Me.ribPaginaPanelEFacturas.Text = "Información"
        '
        'rbiImprimirFactura
        '
        Me.rbiImprimirFactura.Caption = "Ver Documento"
        Me.rbiImprimirFactura.Description = "Ver Documento"
        Me.rbiImprimirFactura.Id = 8
        Me.rbiImprimirFactura.ImageOptions.LargeImageIndex = 2
        Me.rbiImprimirFactura.Name = "rbiImprimirFactura"
        toolTipTitleItem241.Text = "Ver Documento"
        toolTipItem272.LeftIndent = 6
        toolTipItem272.Text = "Ver Documento"
        toolTipTitleItem242.LeftIndent = 6
        toolTipTitleItem242.Text = "Presione F1 para obtener ayuda"
        superToolTip140.Items.Add(toolTipTitleItem241)
        superToolTip140.Items.Add(toolTipItem272)
        superToolTip140.Items.Add(toolTipSeparatorItem69)
        superToolTip140.Items.Add(toolTipTitleItem242)
        Me.rbiImprimirFactura.SuperTip = superToolTip140
        '
        'bbtEnviarCorreo
        '
        Me.bbtEnviarCorreo.Caption = "Crear Correo Electrónico"
        Me.bbtEnviarCorreo.Description = "Crear Correo Electrónico"
        Me.bbtEnviarCorreo.Id = 9
        Me.bbtEnviarCorreo.ImageOptions.LargeImageIndex = 7
        Me.bbtEnviarCorreo.Name = "bbtEnviarCorreo"
        toolTipTitleItem243.Text = "Crear Correo Electrónico"
        toolTipItem273.LeftIndent = 6
        toolTipItem273.Text = "Crear Correo Electrónico"
        toolTipTitleItem244.LeftIndent = 6
        toolTipTitleItem244.Text = "Presione F1 para obtener ayuda"
        superToolTip141.Items.Add(toolTipTitleItem243)
        superToolTip141.Items.Add(toolTipItem273)
        superToolTip141.Items.Add(toolTipSeparatorItem70)
        superToolTip141.Items.Add(toolTipTitleItem244)
        Me.bbtEnviarCorreo.SuperTip = superToolTip141
        '
        'bbtProductosCatCopiar
        '
        Me.bbtProductosCatCopiar.Caption = "Copiar al Portapapeles"
        Me.bbtProductosCatCopiar.Id = 34
        Me.bbtProductosCatCopiar.ImageOptions.LargeImageIndex = 29
        Me.bbtProductosCatCopiar.Name = "bbtProductosCatCopiar"
        toolTipTitleItem245.Text = "Copiar al Portapapeles"
        toolTipItem274.LeftIndent = 6
        toolTipItem274.Text = "Copiar al Portapapeles"
        toolTipTitleItem246.LeftIndent = 6
        toolTipTitleItem246.Text = "Presione F1 para obtener ayuda"
        superToolTip142.Items.Add(toolTipTitleItem245)
        superToolTip142.Items.Add(toolTipItem274)
        superToolTip142.Items.Add(toolTipSeparatorItem71)
        superToolTip142.Items.Add(toolTipTitleItem246)
        Me.bbtProductosCatCopiar.SuperTip = superToolTip142
        '
        'bbtGraficarGenerar
        '
        Me.bbtGraficarGenerar.Caption = "Generar Gráfica"
        Me.bbtGraficarGenerar.Description = "Generar Gráfica"
        Me.bbtGraficarGenerar.Id = 10
        Me.bbtGraficarGenerar.ImageOptions.LargeImageIndex = 1
        Me.bbtGraficarGenerar.Name = "bbtGraficarGenerar"
        toolTipTitleItem247.Text = "Generar Gráfica"
        toolTipItem275.LeftIndent = 6
        toolTipItem275.Text = "Generar Gráfica"
        toolTipTitleItem248.LeftIndent = 6
        toolTipTitleItem248.Text = "Presione F1 para obtener ayuda"
        superToolTip143.Items.Add(toolTipTitleItem247)
        superToolTip143.Items.Add(toolTipItem275)
        superToolTip143.Items.Add(toolTipSeparatorItem72)
        superToolTip143.Items.Add(toolTipTitleItem248)
        Me.bbtGraficarGenerar.SuperTip = superToolTip143
        '
        'bbtCopiarInfoPapel
        '
        Me.bbtCopiarInfoPapel.Caption = "Copiar al Portapapeles"
        Me.bbtCopiarInfoPapel.Description = "Copiar al Portapapeles"
        Me.bbtCopiarInfoPapel.Id = 11
        Me.bbtCopiarInfoPapel.ImageOptions.LargeImageIndex = 6
        Me.bbtCopiarInfoPapel.Name = "bbtCopiarInfoPapel"
        toolTipTitleItem249.Text = "Copiar al Portapapeles"
        toolTipItem276.LeftIndent = 6
        toolTipItem276.Text = "Copiar al Portapapeles"
        toolTipTitleItem250.LeftIndent = 6
        toolTipTitleItem250.Text = "Presione F1 para obtener ayuda"
        superToolTip144.Items.Add(toolTipTitleItem249)
        superToolTip144.Items.Add(toolTipItem276)
        superToolTip144.Items.Add(toolTipSeparatorItem73)
        superToolTip144.Items.Add(toolTipTitleItem250)
        Me.bbtCopiarInfoPapel.SuperTip = superToolTip144
        '
        'bbtActualizar
        '
        Me.bbtActualizar.Caption = "Actualizar"
        Me.bbtActualizar.Description = "Actualizar"
        Me.bbtActualizar.Id = 24
        Me.bbtActualizar.ImageOptions.LargeImageIndex = 22
        Me.bbtActualizar.Name = "bbtActualizar"
        '
        'bbtFiltrosAgregar
        '
        Me.bbtFiltrosAgregar.Caption = "Agregar Filtro"
        Me.bbtFiltrosAgregar.Id = 27
        Me.bbtFiltrosAgregar.ImageOptions.LargeImageIndex = 26
        Me.bbtFiltrosAgregar.Name = "bbtFiltrosAgregar"
        '
        'bbtUltimoMes
        '
        Me.bbtUltimoMes.Caption = "Último Mes"
        Me.bbtUltimoMes.Id = 25
        Me.bbtUltimoMes.Name = "bbtUltimoMes"
        Me.bbtUltimoMes.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'bbtDescargarReporte
        '
        Me.bbtDescargarReporte.Caption = "Descargar Reporte"
        Me.bbtDescargarReporte.Description = "Descargar Reporte"
        Me.bbtDescargarReporte.Id = 15
        Me.bbtDescargarReporte.ImageOptions.LargeImageIndex = 8
        Me.bbtDescargarReporte.Name = "bbtDescargarReporte"
        toolTipTitleItem251.Text = "Descargar Reporte"
        toolTipItem277.LeftIndent = 6
        toolTipItem277.Text = "Descargar Reporte"
        toolTipTitleItem252.LeftIndent = 6
        toolTipTitleItem252.Text = "Presione F1 para obtener ayuda"
        superToolTip145.Items.Add(toolTipTitleItem251)
        superToolTip145.Items.Add(toolTipItem277)
        superToolTip145.Items.Add(toolTipSeparatorItem74)
        superToolTip145.Items.Add(toolTipTitleItem252)
        Me.bbtDescargarReporte.SuperTip = superToolTip145
        '
        'bbtProductosSatServiciosEspecifico
        '
        Me.bbtProductosSatServiciosEspecifico.Caption = "Configurar Productos y Servicios SAT"
        Me.bbtProductosSatServiciosEspecifico.Id = 20
        Me.bbtProductosSatServiciosEspecifico.ImageOptions.LargeImageIndex = 16
        Me.bbtProductosSatServiciosEspecifico.Name = "bbtProductosSatServiciosEspecifico"
        toolTipTitleItem253.Text = "Configurar Productos y Servicios SAT"
        toolTipItem278.LeftIndent = 6
        toolTipItem278.Text = "Configurar Productos y Servicios SAT"
        toolTipTitleItem254.LeftIndent = 6
        toolTipTitleItem254.Text = "Presione F1 para obtener ayuda"
        superToolTip146.Items.Add(toolTipTitleItem253)
        superToolTip146.Items.Add(toolTipItem278)
        superToolTip146.Items.Add(toolTipSeparatorItem75)
        superToolTip146.Items.Add(toolTipTitleItem254)
        Me.bbtProductosSatServiciosEspecifico.SuperTip = superToolTip146
        '
        'bbtSalir
        '
        Me.bbtSalir.Caption = "Salir"
        Me.bbtSalir.Id = 23
        Me.bbtSalir.Name = "bbtSalir"
        '
        'bbtCambiarCFDVenta
        '
        Me.bbtCambiarCFDVenta.Caption = "Cambiar CFD a CFD de Venta"
        Me.bbtCambiarCFDVenta.Id = 29
        Me.bbtCambiarCFDVenta.ImageOptions.LargeImageIndex = 24
        Me.bbtCambiarCFDVenta.Name = "bbtCambiarCFDVenta"
        '
        'bbtFiltrosQuitar
        '
        Me.bbtFiltrosQuitar.Caption = "Quitar Filtro"
        Me.bbtFiltrosQuitar.Id = 30
        Me.bbtFiltrosQuitar.ImageOptions.LargeImageIndex = 27
        Me.bbtFiltrosQuitar.Name = "bbtFiltrosQuitar"
        '
        'bbtFacturaEstandarAgregarEditar
        '
        Me.bbtFacturaEstandarAgregarEditar.Caption = "Copiar Documento"
        Me.bbtFacturaEstandarAgregarEditar.Id = 32
        Me.bbtFacturaEstandarAgregarEditar.ImageOptions.LargeImageIndex = 28
        Me.bbtFacturaEstandarAgregarEditar.Name = "bbtFacturaEstandarAgregarEditar"
        '
        'bbtReportesFacturaExcel
        '
        Me.bbtReportesFacturaExcel.Caption = "Imprimir Reporte de Facturas"
        Me.bbtReportesFacturaExcel.Id = 33
        Me.bbtReportesFacturaExcel.ImageOptions.LargeImageIndex = 1
        Me.bbtReportesFacturaExcel.Name = "bbtReportesFacturaExcel"
        toolTipTitleItem255.Text = "Imprimir Reporte de Facturas"
        toolTipItem279.LeftIndent = 6
        toolTipItem279.Text = "Imprimir Reporte de Facturas"
        toolTipTitleItem256.LeftIndent = 6
        toolTipTitleItem256.Text = "Presione F1 para obtener ayuda"
        superToolTip147.Items.Add(toolTipTitleItem255)
        superToolTip147.Items.Add(toolTipItem279)
        superToolTip147.Items.Add(toolTipTitleItem256)
        Me.bbtReportesFacturaExcel.SuperTip = superToolTip147
        '
        'bbtDescargarExcel
        '
        Me.bbtDescargarExcel.Caption = "Exportar Reporte"
        Me.bbtDescargarExcel.Id = 35
        Me.bbtDescargarExcel.ImageOptions.LargeImage = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.xlsx
        Me.bbtDescargarExcel.Name = "bbtDescargarExcel"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.bbtSalir)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Salir"
        '
        'ribPaginaGroupProductosSat
        '
        Me.ribPaginaGroupProductosSat.ItemLinks.Add(Me.bbtProductosSatPublicoGeneral)
        Me.ribPaginaGroupProductosSat.Name = "ribPaginaGroupProductosSat"
        Me.ribPaginaGroupProductosSat.Text = "Productos y Servicios SAT"
        Me.ribPaginaGroupProductosSat.Visible = False
        '
        'bbtProductosSatPublicoGeneral
        '
        Me.bbtProductosSatPublicoGeneral.Caption = "Público General"
        Me.bbtProductosSatPublicoGeneral.Id = 22
        Me.bbtProductosSatPublicoGeneral.ImageOptions.LargeImageIndex = 23
        Me.bbtProductosSatPublicoGeneral.Name = "bbtProductosSatPublicoGeneral"
        '
        'ribPaginaGroupOtros
        '
        Me.ribPaginaGroupOtros.ItemLinks.Add(Me.bbtProductosSatServiciosGeneral)
        Me.ribPaginaGroupOtros.ItemLinks.Add(Me.bbtGraficarConfigurar)
        Me.ribPaginaGroupOtros.ItemLinks.Add(Me.bbtMostrar)
        Me.ribPaginaGroupOtros.Name = "ribPaginaGroupOtros"
        Me.ribPaginaGroupOtros.Text = "Otros Servicios SAT"
        '
        'bbtProductosSatServiciosGeneral
        '
        Me.bbtProductosSatServiciosGeneral.Caption = "Agregar Productos y Servicios SAT"
        Me.bbtProductosSatServiciosGeneral.Id = 21
        Me.bbtProductosSatServiciosGeneral.ImageOptions.LargeImageIndex = 18
        Me.bbtProductosSatServiciosGeneral.Name = "bbtProductosSatServiciosGeneral"
        '
        'bbtGraficarConfigurar
        '
        Me.bbtGraficarConfigurar.Caption = "Configurar Gráfica"
        Me.bbtGraficarConfigurar.Description = "Configurar Gráfica"
        Me.bbtGraficarConfigurar.Id = 12
        Me.bbtGraficarConfigurar.ImageOptions.LargeImageIndex = 17
        Me.bbtGraficarConfigurar.Name = "bbtGraficarConfigurar"
        toolTipTitleItem257.Text = "Configurar Gráfica"
        toolTipItem280.LeftIndent = 6
        toolTipItem280.Text = "Configurar Gráfica"
        toolTipTitleItem258.LeftIndent = 6
        toolTipTitleItem258.Text = "Presione F1 para obtener ayuda"
        superToolTip148.Items.Add(toolTipTitleItem257)
        superToolTip148.Items.Add(toolTipItem280)
        superToolTip148.Items.Add(toolTipSeparatorItem76)
        superToolTip148.Items.Add(toolTipTitleItem258)
        Me.bbtGraficarConfigurar.SuperTip = superToolTip148
        '
        'bbtMostrar
        '
        Me.bbtMostrar.Caption = "Mostrar"
        Me.bbtMostrar.Description = "Mostrar Información"
        Me.bbtMostrar.Id = 16
        Me.bbtMostrar.ImageOptions.LargeImageIndex = 19
        Me.bbtMostrar.Name = "bbtMostrar"
        toolTipTitleItem259.Text = "Mostrar Registros"
        toolTipItem281.LeftIndent = 6
        toolTipItem281.Text = "Mostrar Información"
        toolTipTitleItem260.LeftIndent = 6
        toolTipTitleItem260.Text = "Presione F1 para obtener ayuda"
        superToolTip149.Items.Add(toolTipTitleItem259)
        superToolTip149.Items.Add(toolTipItem281)
        superToolTip149.Items.Add(toolTipSeparatorItem77)
        superToolTip149.Items.Add(toolTipTitleItem260)
        Me.bbtMostrar.SuperTip = superToolTip149
        '
        'ribPaginaGroupHerramientas
        '
        Me.ribPaginaGroupHerramientas.ItemLinks.Add(Me.bbtPlantillaCatalogoReportesActualizar)
        Me.ribPaginaGroupHerramientas.ItemLinks.Add(Me.bbtEditar)
        Me.ribPaginaGroupHerramientas.ItemLinks.Add(Me.bbtCalendario)
        Me.ribPaginaGroupHerramientas.ItemLinks.Add(Me.bbtPlantillaCatalogoReportes)
        Me.ribPaginaGroupHerramientas.ItemLinks.Add(Me.bbtPlantillaExportaReportes)
        Me.ribPaginaGroupHerramientas.ItemLinks.Add(Me.bbtUltimoMes)
        Me.ribPaginaGroupHerramientas.ItemLinks.Add(Me.bbtPlantillaFiltros)
        Me.ribPaginaGroupHerramientas.Name = "ribPaginaGroupHerramientas"
        Me.ribPaginaGroupHerramientas.Text = "Herramientas"
        '
        'bbtPlantillaCatalogoReportesActualizar
        '
        Me.bbtPlantillaCatalogoReportesActualizar.Caption = "Actualizar Plantilla"
        Me.bbtPlantillaCatalogoReportesActualizar.Id = 19
        Me.bbtPlantillaCatalogoReportesActualizar.ImageOptions.LargeImageIndex = 20
        Me.bbtPlantillaCatalogoReportesActualizar.Name = "bbtPlantillaCatalogoReportesActualizar"
        '
        'bbtEditar
        '
        Me.bbtEditar.Caption = "Editar"
        Me.bbtEditar.Description = "Editar Registro"
        Me.bbtEditar.Id = 13
        Me.bbtEditar.ImageOptions.LargeImageIndex = 21
        Me.bbtEditar.Name = "bbtEditar"
        toolTipTitleItem261.Text = "Editar"
        toolTipItem282.LeftIndent = 6
        toolTipItem282.Text = "Editar Registro"
        toolTipTitleItem262.LeftIndent = 6
        toolTipTitleItem262.Text = "Presione F1 para obtener ayuda"
        superToolTip150.Items.Add(toolTipTitleItem261)
        superToolTip150.Items.Add(toolTipItem282)
        superToolTip150.Items.Add(toolTipSeparatorItem78)
        superToolTip150.Items.Add(toolTipTitleItem262)
        Me.bbtEditar.SuperTip = superToolTip150
        '
        'bbtCalendario
        '
        Me.bbtCalendario.Caption = "Calendario"
        Me.bbtCalendario.Description = "Seleccionar Periodo"
        Me.bbtCalendario.Id = 14
        Me.bbtCalendario.ImageOptions.LargeImageIndex = 22
        Me.bbtCalendario.Name = "bbtCalendario"
        toolTipTitleItem263.Text = "Calendario"
        toolTipItem283.LeftIndent = 6
        toolTipItem283.Text = "Seleccionar Periodo"
        toolTipTitleItem264.LeftIndent = 6
        toolTipTitleItem264.Text = "Presione F1 para obtener ayuda"
        superToolTip151.Items.Add(toolTipTitleItem263)
        superToolTip151.Items.Add(toolTipItem283)
        superToolTip151.Items.Add(toolTipSeparatorItem79)
        superToolTip151.Items.Add(toolTipTitleItem264)
        Me.bbtCalendario.SuperTip = superToolTip151
        '
        'bbtPlantillaCatalogoReportes
        '
        Me.bbtPlantillaCatalogoReportes.Caption = "Plantilla Actualizar Catálogo"
        Me.bbtPlantillaCatalogoReportes.Id = 17
        Me.bbtPlantillaCatalogoReportes.ImageOptions.LargeImageIndex = 14
        Me.bbtPlantillaCatalogoReportes.Name = "bbtPlantillaCatalogoReportes"
        toolTipTitleItem265.Text = "Plantilla Actualizar Catálogo"
        toolTipItem284.LeftIndent = 6
        toolTipItem284.Text = "Plantilla Actualizar Catálogo"
        toolTipTitleItem266.LeftIndent = 6
        toolTipTitleItem266.Text = "Presione F1 para más información"
        superToolTip152.Items.Add(toolTipTitleItem265)
        superToolTip152.Items.Add(toolTipItem284)
        superToolTip152.Items.Add(toolTipTitleItem266)
        Me.bbtPlantillaCatalogoReportes.SuperTip = superToolTip152
        '
        'bbtPlantillaExportaReportes
        '
        Me.bbtPlantillaExportaReportes.Caption = "Exportar Plantilla"
        Me.bbtPlantillaExportaReportes.Id = 18
        Me.bbtPlantillaExportaReportes.ImageOptions.LargeImageIndex = 5
        Me.bbtPlantillaExportaReportes.Name = "bbtPlantillaExportaReportes"
        Me.bbtPlantillaExportaReportes.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'bbtPlantillaFiltros
        '
        Me.bbtPlantillaFiltros.Caption = "Filtros"
        Me.bbtPlantillaFiltros.Id = 28
        Me.bbtPlantillaFiltros.ImageOptions.LargeImageIndex = 26
        Me.bbtPlantillaFiltros.Name = "bbtPlantillaFiltros"
        '
        'xFEC540011
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1360, 579)
        Me.DescripcionFormulario = "Facturas Recibidas - Análisis"
        Me.FechaCreacionFormulario = New Date(2019, 5, 22, 12, 58, 23, 0)
        Me.IconOptions.Icon = CType(resources.GetObject("xFEC540011.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "xFEC540011"
        Me.ProgramadorAutor = "Luis Moreno"
        Me.Text = "Facturas Recibidas - Análisis por Año y Mes"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CFDDocumentos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.deCFDDocumentoGeneraIngreso1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LookUpEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repImageCheck1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.cboReporte.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numAno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private components As System.ComponentModel.IContainer
    Friend WithEvents CFDDocumentos As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents dgcCFDDocumentoSerie As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoFolio As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoFecha As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoTotal As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoReceptorCodigo As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoReceptorRazonSocial As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoFechaModificacion As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoDescripcion As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoEstado As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoNombreArchivo As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoGeneraIngreso As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents deCFDDocumentoGeneraIngreso1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents LookUpEdit As DevExpress.XtraGrid.GridControl
    Friend WithEvents dgcCFDDocumentoSerie1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoFolioMaterializado As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoFolio1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoReceptorRazonSocial1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoFecha1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoFechaModificacion1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoFechaActualizacion1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoDescripcion1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoParcialidad As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoTotalDocumento As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoTotalPagado As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoTotal1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoSinTimbre As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents repImageCheck1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents dgcCFDDocumentoSolicitudCancelacion As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents dgcCFDDocumentoFormaPagoNombre As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoTipoServicio As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoPedimentoAduanal As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoTotalLetras As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoCertificadoCuentaPilar As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoComprobante As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoCFDI As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoEstadoFirma As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoTasaCambio As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoEsUltimoEstado1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoGeneradoCodigoAlterno As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoEstadoInterno As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoFechaSaldo As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoGenerado As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents dgcCFDDocumentoMensaje As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoIdentificador As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoGeneradoError As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dgcCFDDocumentoNombreArchivo1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemLookUpEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents dgcCFDDocumentoEstado1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents ImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents xtraProgressControl1 As LORVAVEX.MINETRA.WinForms.XtraProgressControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cboReporte As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents numAno As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents labelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents sbnContinuar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents bbtItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents ribPaginaPanelEFacturas As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents rbiImprimirFactura As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtEnviarCorreo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtProductosCatCopiar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtGraficarGenerar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtCopiarInfoPapel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtActualizar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtFiltrosAgregar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtUltimoMes As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtDescargarReporte As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtProductosSatServiciosEspecifico As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtSalir As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtCambiarCFDVenta As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtFiltrosQuitar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtFacturaEstandarAgregarEditar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtReportesFacturaExcel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtDescargarExcel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ribPaginaGroupProductosSat As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bbtProductosSatPublicoGeneral As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ribPaginaGroupOtros As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bbtProductosSatServiciosGeneral As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtGraficarConfigurar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtMostrar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ribPaginaGroupHerramientas As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bbtPlantillaCatalogoReportesActualizar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtEditar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtCalendario As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtPlantillaCatalogoReportes As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtPlantillaExportaReportes As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtPlantillaFiltros As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
End Class
