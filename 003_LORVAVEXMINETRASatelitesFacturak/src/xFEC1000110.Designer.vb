<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC1000110
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region "Windows Form Designer generated code "

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC1000110))
        Me.lcMain = New DevExpress.XtraLayout.LayoutControl()
        Me.grdComprobantes = New DevExpress.XtraGrid.GridControl()
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.grdColComprobanteId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grdColUUID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grdColFolioSerie = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grdColTipoComprobante = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grdColCertificado = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grdColFechaFacturacion = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grdColFechaTimbrado = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grdColBookId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grdColIdentificador = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grdColImporte = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grdColReceptor = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grdColDuplicar = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.pnlGronDetail = New DevExpress.XtraEditors.PanelControl()
        Me.lcEncabezadoFechas = New DevExpress.XtraLayout.LayoutControl()
        Me.efecRefrescaBoton = New DevExpress.XtraEditors.SimpleButton()
        Me.dtpFechaFin = New DevExpress.XtraEditors.DateEdit()
        Me.dtpFechaInicio = New DevExpress.XtraEditors.DateEdit()
        Me.lcgEncabezado = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.lciFechaDesde = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lciFechaHasta = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lcLastSpaceItemEncabezado = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.lcgMain = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.lciBotonAccion = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lciGrid = New DevExpress.XtraLayout.LayoutControlItem()
        Me.RibbonPage2 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup5 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.btnMarcarComprobantes = New DevExpress.XtraBars.BarButtonItem()
        Me.gicEFACTURAS = New DevExpress.Utils.ImageCollection(Me.components)
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcMain.SuspendLayout()
        CType(Me.grdComprobantes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlGronDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGronDetail.SuspendLayout()
        CType(Me.lcEncabezadoFechas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcEncabezadoFechas.SuspendLayout()
        CType(Me.dtpFechaFin.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFechaFin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFechaInicio.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFechaInicio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcgEncabezado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lciFechaDesde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lciFechaHasta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcLastSpaceItemEncabezado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lciBotonAccion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lciGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gicEFACTURAS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.btnMarcarComprobantes})
        Me.RibbonControl.LargeImages = Me.gicEFACTURAS
        Me.RibbonControl.MaxItemId = 11
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage2})
        Me.RibbonControl.Size = New System.Drawing.Size(813, 130)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.lcMain)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
        Me.ClientPanel.Size = New System.Drawing.Size(813, 438)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "Icono0")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "Icono1")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "Icono2")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Icono3")
        Me.GeneralSmallImageCollection.Images.SetKeyName(4, "Icono4")
        '
        'lcMain
        '
        Me.lcMain.Controls.Add(Me.grdComprobantes)
        Me.lcMain.Controls.Add(Me.pnlGronDetail)
        Me.lcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcMain.Location = New System.Drawing.Point(0, 0)
        Me.lcMain.Name = "lcMain"
        Me.lcMain.OptionsView.UseDefaultDragAndDropRendering = False
        Me.lcMain.Root = Me.lcgMain
        Me.lcMain.Size = New System.Drawing.Size(813, 438)
        Me.lcMain.TabIndex = 0
        Me.lcMain.Text = "lcMain"
        '
        'grdComprobantes
        '
        Me.grdComprobantes.Location = New System.Drawing.Point(2, 37)
        Me.grdComprobantes.MainView = Me.GridView2
        Me.grdComprobantes.MenuManager = Me.RibbonControl
        Me.grdComprobantes.Name = "grdComprobantes"
        Me.grdComprobantes.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEdit1})
        Me.grdComprobantes.Size = New System.Drawing.Size(809, 399)
        Me.grdComprobantes.TabIndex = 5
        Me.grdComprobantes.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView2})
        '
        'GridView2
        '
        Me.GridView2.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.grdColComprobanteId, Me.grdColUUID, Me.grdColFolioSerie, Me.grdColTipoComprobante, Me.grdColCertificado, Me.grdColFechaFacturacion, Me.grdColFechaTimbrado, Me.grdColBookId, Me.grdColIdentificador, Me.grdColImporte, Me.grdColReceptor, Me.grdColDuplicar})
        Me.GridView2.GridControl = Me.grdComprobantes
        Me.GridView2.Name = "GridView2"
        Me.GridView2.OptionsView.ColumnAutoWidth = False
        Me.GridView2.OptionsView.ShowFooter = True
        '
        'grdColComprobanteId
        '
        Me.grdColComprobanteId.Caption = "Comprobante"
        Me.grdColComprobanteId.FieldName = "ComprobanteId"
        Me.grdColComprobanteId.Name = "grdColComprobanteId"
        Me.grdColComprobanteId.OptionsColumn.AllowEdit = False
        Me.grdColComprobanteId.OptionsColumn.ReadOnly = True
        '
        'grdColUUID
        '
        Me.grdColUUID.Caption = "UUID"
        Me.grdColUUID.FieldName = "UUID"
        Me.grdColUUID.Name = "grdColUUID"
        Me.grdColUUID.OptionsColumn.AllowEdit = False
        Me.grdColUUID.OptionsColumn.ReadOnly = True
        Me.grdColUUID.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "UUID", "{0}")})
        Me.grdColUUID.Visible = True
        Me.grdColUUID.VisibleIndex = 0
        Me.grdColUUID.Width = 150
        '
        'grdColFolioSerie
        '
        Me.grdColFolioSerie.Caption = "Folio Serie"
        Me.grdColFolioSerie.FieldName = "Serie"
        Me.grdColFolioSerie.Name = "grdColFolioSerie"
        Me.grdColFolioSerie.OptionsColumn.AllowEdit = False
        Me.grdColFolioSerie.OptionsColumn.ReadOnly = True
        Me.grdColFolioSerie.Visible = True
        Me.grdColFolioSerie.VisibleIndex = 1
        Me.grdColFolioSerie.Width = 93
        '
        'grdColTipoComprobante
        '
        Me.grdColTipoComprobante.Caption = "Tipo de Comprobante"
        Me.grdColTipoComprobante.FieldName = "TipoComprobante"
        Me.grdColTipoComprobante.Name = "grdColTipoComprobante"
        Me.grdColTipoComprobante.OptionsColumn.AllowEdit = False
        Me.grdColTipoComprobante.OptionsColumn.ReadOnly = True
        Me.grdColTipoComprobante.Visible = True
        Me.grdColTipoComprobante.VisibleIndex = 2
        Me.grdColTipoComprobante.Width = 97
        '
        'grdColCertificado
        '
        Me.grdColCertificado.Caption = "NumeroCertificado"
        Me.grdColCertificado.FieldName = "NumeroCertificado"
        Me.grdColCertificado.Name = "grdColCertificado"
        Me.grdColCertificado.OptionsColumn.AllowEdit = False
        Me.grdColCertificado.OptionsColumn.ReadOnly = True
        Me.grdColCertificado.Visible = True
        Me.grdColCertificado.VisibleIndex = 3
        Me.grdColCertificado.Width = 132
        '
        'grdColFechaFacturacion
        '
        Me.grdColFechaFacturacion.Caption = "Fecha Facturación"
        Me.grdColFechaFacturacion.FieldName = "FechaFacturacion"
        Me.grdColFechaFacturacion.Name = "grdColFechaFacturacion"
        Me.grdColFechaFacturacion.OptionsColumn.AllowEdit = False
        Me.grdColFechaFacturacion.OptionsColumn.ReadOnly = True
        Me.grdColFechaFacturacion.Visible = True
        Me.grdColFechaFacturacion.VisibleIndex = 4
        Me.grdColFechaFacturacion.Width = 111
        '
        'grdColFechaTimbrado
        '
        Me.grdColFechaTimbrado.Caption = "Fecha Timbrado"
        Me.grdColFechaTimbrado.FieldName = "FechaTimbrado"
        Me.grdColFechaTimbrado.Name = "grdColFechaTimbrado"
        Me.grdColFechaTimbrado.OptionsColumn.AllowEdit = False
        Me.grdColFechaTimbrado.OptionsColumn.ReadOnly = True
        Me.grdColFechaTimbrado.Visible = True
        Me.grdColFechaTimbrado.VisibleIndex = 5
        Me.grdColFechaTimbrado.Width = 124
        '
        'grdColBookId
        '
        Me.grdColBookId.Caption = "Folio"
        Me.grdColBookId.FieldName = "BookId"
        Me.grdColBookId.Name = "grdColBookId"
        Me.grdColBookId.OptionsColumn.AllowEdit = False
        Me.grdColBookId.OptionsColumn.ReadOnly = True
        '
        'grdColIdentificador
        '
        Me.grdColIdentificador.Caption = "Identificador"
        Me.grdColIdentificador.FieldName = "Identificador"
        Me.grdColIdentificador.Name = "grdColIdentificador"
        Me.grdColIdentificador.OptionsColumn.AllowEdit = False
        Me.grdColIdentificador.OptionsColumn.ReadOnly = True
        '
        'grdColImporte
        '
        Me.grdColImporte.Caption = "Importe Pagado"
        Me.grdColImporte.FieldName = "Importe"
        Me.grdColImporte.Name = "grdColImporte"
        Me.grdColImporte.OptionsColumn.AllowEdit = False
        Me.grdColImporte.OptionsColumn.ReadOnly = True
        Me.grdColImporte.Visible = True
        Me.grdColImporte.VisibleIndex = 6
        Me.grdColImporte.Width = 150
        '
        'grdColReceptor
        '
        Me.grdColReceptor.Caption = "Nombre Receptor"
        Me.grdColReceptor.FieldName = "Receptor"
        Me.grdColReceptor.Name = "grdColReceptor"
        Me.grdColReceptor.OptionsColumn.AllowEdit = False
        Me.grdColReceptor.OptionsColumn.ReadOnly = True
        Me.grdColReceptor.Visible = True
        Me.grdColReceptor.VisibleIndex = 7
        Me.grdColReceptor.Width = 200
        '
        'grdColDuplicar
        '
        Me.grdColDuplicar.Caption = "Duplicado"
        Me.grdColDuplicar.ColumnEdit = Me.RepositoryItemCheckEdit1
        Me.grdColDuplicar.FieldName = "Duplicar"
        Me.grdColDuplicar.Name = "grdColDuplicar"
        Me.grdColDuplicar.OptionsColumn.AllowEdit = False
        Me.grdColDuplicar.OptionsColumn.ReadOnly = True
        Me.grdColDuplicar.Visible = True
        Me.grdColDuplicar.VisibleIndex = 8
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.RepositoryItemCheckEdit1.ImageOptions.ImageChecked = CType(resources.GetObject("RepositoryItemCheckEdit1.ImageOptions.ImageChecked"), System.Drawing.Image)
        Me.RepositoryItemCheckEdit1.ImageOptions.ImageGrayed = CType(resources.GetObject("RepositoryItemCheckEdit1.ImageOptions.ImageGrayed"), System.Drawing.Image)
        Me.RepositoryItemCheckEdit1.ImageOptions.ImageUnchecked = CType(resources.GetObject("RepositoryItemCheckEdit1.ImageOptions.ImageUnchecked"), System.Drawing.Image)
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'pnlGronDetail
        '
        Me.pnlGronDetail.Controls.Add(Me.lcEncabezadoFechas)
        Me.pnlGronDetail.Location = New System.Drawing.Point(2, 2)
        Me.pnlGronDetail.Name = "pnlGronDetail"
        Me.pnlGronDetail.Size = New System.Drawing.Size(809, 31)
        Me.pnlGronDetail.TabIndex = 4
        '
        'lcEncabezadoFechas
        '
        Me.lcEncabezadoFechas.Controls.Add(Me.efecRefrescaBoton)
        Me.lcEncabezadoFechas.Controls.Add(Me.dtpFechaFin)
        Me.lcEncabezadoFechas.Controls.Add(Me.dtpFechaInicio)
        Me.lcEncabezadoFechas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcEncabezadoFechas.Location = New System.Drawing.Point(2, 2)
        Me.lcEncabezadoFechas.Name = "lcEncabezadoFechas"
        Me.lcEncabezadoFechas.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(512, 645, 650, 400)
        Me.lcEncabezadoFechas.OptionsView.UseDefaultDragAndDropRendering = False
        Me.lcEncabezadoFechas.Root = Me.lcgEncabezado
        Me.lcEncabezadoFechas.Size = New System.Drawing.Size(805, 27)
        Me.lcEncabezadoFechas.TabIndex = 0
        Me.lcEncabezadoFechas.Text = "lcEncabezadoFechas"
        '
        'efecRefrescaBoton
        '
        Me.efecRefrescaBoton.Location = New System.Drawing.Point(557, 2)
        Me.efecRefrescaBoton.Name = "efecRefrescaBoton"
        Me.efecRefrescaBoton.Size = New System.Drawing.Size(76, 22)
        Me.efecRefrescaBoton.StyleController = Me.lcEncabezadoFechas
        Me.efecRefrescaBoton.TabIndex = 6
        Me.efecRefrescaBoton.Text = "Refrescar"
        '
        'dtpFechaFin
        '
        Me.dtpFechaFin.EditValue = Nothing
        Me.dtpFechaFin.Location = New System.Drawing.Point(360, 2)
        Me.dtpFechaFin.MenuManager = Me.RibbonControl
        Me.dtpFechaFin.Name = "dtpFechaFin"
        Me.dtpFechaFin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpFechaFin.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpFechaFin.Properties.DisplayFormat.FormatString = "dd/MM/yyyy"
        Me.dtpFechaFin.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.dtpFechaFin.Properties.EditFormat.FormatString = "dd/MM/yyyy"
        Me.dtpFechaFin.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.dtpFechaFin.Properties.Mask.EditMask = "dd/MM/yyyy"
        Me.dtpFechaFin.Size = New System.Drawing.Size(193, 20)
        Me.dtpFechaFin.StyleController = Me.lcEncabezadoFechas
        Me.dtpFechaFin.TabIndex = 5
        '
        'dtpFechaInicio
        '
        Me.dtpFechaInicio.EditValue = Nothing
        Me.dtpFechaInicio.Location = New System.Drawing.Point(88, 2)
        Me.dtpFechaInicio.MenuManager = Me.RibbonControl
        Me.dtpFechaInicio.Name = "dtpFechaInicio"
        Me.dtpFechaInicio.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpFechaInicio.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpFechaInicio.Properties.DisplayFormat.FormatString = "dd/MM/yyyy"
        Me.dtpFechaInicio.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.dtpFechaInicio.Properties.EditFormat.FormatString = "dd/MM/yyyy"
        Me.dtpFechaInicio.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.dtpFechaInicio.Properties.Mask.EditMask = "dd/MM/yyyy"
        Me.dtpFechaInicio.Size = New System.Drawing.Size(192, 20)
        Me.dtpFechaInicio.StyleController = Me.lcEncabezadoFechas
        Me.dtpFechaInicio.TabIndex = 4
        '
        'lcgEncabezado
        '
        Me.lcgEncabezado.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.lcgEncabezado.GroupBordersVisible = False
        Me.lcgEncabezado.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.lciFechaDesde, Me.lciFechaHasta, Me.lcLastSpaceItemEncabezado, Me.EmptySpaceItem1, Me.EmptySpaceItem2})
        Me.lcgEncabezado.Name = "lcgEncabezado"
        Me.lcgEncabezado.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.lcgEncabezado.Size = New System.Drawing.Size(805, 27)
        Me.lcgEncabezado.TextVisible = False
        '
        'lciFechaDesde
        '
        Me.lciFechaDesde.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lciFechaDesde.AppearanceItemCaption.Options.UseFont = True
        Me.lciFechaDesde.Control = Me.dtpFechaInicio
        Me.lciFechaDesde.Location = New System.Drawing.Point(10, 0)
        Me.lciFechaDesde.Name = "lciFechaDesde"
        Me.lciFechaDesde.Size = New System.Drawing.Size(272, 27)
        Me.lciFechaDesde.Text = "Fecha Desde:"
        Me.lciFechaDesde.TextSize = New System.Drawing.Size(73, 13)
        '
        'lciFechaHasta
        '
        Me.lciFechaHasta.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lciFechaHasta.AppearanceItemCaption.Options.UseFont = True
        Me.lciFechaHasta.Control = Me.dtpFechaFin
        Me.lciFechaHasta.Location = New System.Drawing.Point(282, 0)
        Me.lciFechaHasta.Name = "lciFechaHasta"
        Me.lciFechaHasta.Size = New System.Drawing.Size(273, 27)
        Me.lciFechaHasta.Text = "Fecha Hasta:"
        Me.lciFechaHasta.TextSize = New System.Drawing.Size(73, 13)
        '
        'lcLastSpaceItemEncabezado
        '
        Me.lcLastSpaceItemEncabezado.Control = Me.efecRefrescaBoton
        Me.lcLastSpaceItemEncabezado.Location = New System.Drawing.Point(555, 0)
        Me.lcLastSpaceItemEncabezado.Name = "lcLastSpaceItemEncabezado"
        Me.lcLastSpaceItemEncabezado.Size = New System.Drawing.Size(80, 27)
        Me.lcLastSpaceItemEncabezado.TextSize = New System.Drawing.Size(0, 0)
        Me.lcLastSpaceItemEncabezado.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(635, 0)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(170, 27)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 0)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(10, 27)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'lcgMain
        '
        Me.lcgMain.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.lcgMain.GroupBordersVisible = False
        Me.lcgMain.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.lciBotonAccion, Me.lciGrid})
        Me.lcgMain.Name = "lcgMain"
        Me.lcgMain.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.lcgMain.Size = New System.Drawing.Size(813, 438)
        Me.lcgMain.TextVisible = False
        '
        'lciBotonAccion
        '
        Me.lciBotonAccion.Control = Me.pnlGronDetail
        Me.lciBotonAccion.Location = New System.Drawing.Point(0, 0)
        Me.lciBotonAccion.Name = "lciBotonAccion"
        Me.lciBotonAccion.Size = New System.Drawing.Size(813, 35)
        Me.lciBotonAccion.TextSize = New System.Drawing.Size(0, 0)
        Me.lciBotonAccion.TextVisible = False
        '
        'lciGrid
        '
        Me.lciGrid.Control = Me.grdComprobantes
        Me.lciGrid.Location = New System.Drawing.Point(0, 35)
        Me.lciGrid.Name = "lciGrid"
        Me.lciGrid.Size = New System.Drawing.Size(813, 403)
        Me.lciGrid.TextSize = New System.Drawing.Size(0, 0)
        Me.lciGrid.TextVisible = False
        '
        'RibbonPage2
        '
        Me.RibbonPage2.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup5})
        Me.RibbonPage2.Name = "RibbonPage2"
        Me.RibbonPage2.Text = "Comprobantes"
        '
        'RibbonPageGroup5
        '
        Me.RibbonPageGroup5.ItemLinks.Add(Me.btnMarcarComprobantes)
        Me.RibbonPageGroup5.Name = "RibbonPageGroup5"
        Me.RibbonPageGroup5.Text = "Comprobantes"
        '
        'btnMarcarComprobantes
        '
        Me.btnMarcarComprobantes.Caption = "Timbrado de Nota de Cargo"
        Me.btnMarcarComprobantes.Id = 10
        Me.btnMarcarComprobantes.ImageOptions.LargeImageIndex = 2
        Me.btnMarcarComprobantes.Name = "btnMarcarComprobantes"
        Me.btnMarcarComprobantes.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'gicEFACTURAS
        '
        Me.gicEFACTURAS.ImageSize = New System.Drawing.Size(32, 32)
        Me.gicEFACTURAS.ImageStream = CType(resources.GetObject("gicEFACTURAS.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.gicEFACTURAS.Images.SetKeyName(0, "Imagen0")
        Me.gicEFACTURAS.Images.SetKeyName(1, "Imagen1")
        Me.gicEFACTURAS.Images.SetKeyName(2, "Imagen2")
        Me.gicEFACTURAS.InsertImage(Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.Imagen3, "Imagen3", GetType(Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources), 3)
        Me.gicEFACTURAS.Images.SetKeyName(3, "Imagen3")
        Me.gicEFACTURAS.InsertImage(Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.Imagen4, "Imagen4", GetType(Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources), 4)
        Me.gicEFACTURAS.Images.SetKeyName(4, "Imagen4")
        Me.gicEFACTURAS.InsertImage(Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.Imagen5, "Imagen5", GetType(Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources), 5)
        Me.gicEFACTURAS.Images.SetKeyName(5, "Imagen5")
        Me.gicEFACTURAS.InsertImage(Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.Imagen6, "Imagen6", GetType(Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources), 6)
        Me.gicEFACTURAS.Images.SetKeyName(6, "Imagen6")
        '
        'SplashScreenManager1
        '
        Me.SplashScreenManager1.ClosingDelay = 500
        '
        'xFEC1000110
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(813, 599)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xFEC1000110"
        Me.Text = "Duplicado de Comprobantes de Pago"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcMain.ResumeLayout(False)
        CType(Me.grdComprobantes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlGronDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGronDetail.ResumeLayout(False)
        CType(Me.lcEncabezadoFechas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcEncabezadoFechas.ResumeLayout(False)
        CType(Me.dtpFechaFin.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFechaFin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFechaInicio.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFechaInicio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcgEncabezado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lciFechaDesde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lciFechaHasta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcLastSpaceItemEncabezado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcgMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lciBotonAccion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lciGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gicEFACTURAS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lcMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lcgMain As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents btnMarcarComprobantes As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage2 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup5 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents gicEFACTURAS As DevExpress.Utils.ImageCollection
    Friend WithEvents grdComprobantes As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents pnlGronDetail As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lciBotonAccion As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lciGrid As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lcEncabezadoFechas As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents efecRefrescaBoton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents dtpFechaFin As DevExpress.XtraEditors.DateEdit
    Friend WithEvents dtpFechaInicio As DevExpress.XtraEditors.DateEdit
    Friend WithEvents lcgEncabezado As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents lciFechaDesde As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lciFechaHasta As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lcLastSpaceItemEncabezado As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents grdColComprobanteId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grdColUUID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grdColFolioSerie As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grdColTipoComprobante As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grdColCertificado As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grdColFechaFacturacion As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grdColFechaTimbrado As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grdColBookId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grdColIdentificador As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grdColImporte As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grdColReceptor As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents grdColDuplicar As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
#End Region

End Class
