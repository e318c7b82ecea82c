<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC500010
    Inherits DevExpress.XtraEditors.XtraForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC500010))
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Me.ImageListGrande = New DevExpress.Utils.ImageCollection(Me.components)
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.GridFacturas = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.ColBase = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColEsVentaGeneral = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColSerie = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColFolio = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColFecha = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColReceptor = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColLineaServicio = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColLineaProducto = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColCliente = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColArticulo = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColFolioFiscal = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColTinventario = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSerieOperacion = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnImprimir = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnMarcarImportacion = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnCerrar = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnVistaPrevia = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnModificarFactura = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnPdfCfdi = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnXmlCfdi = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.Bar5 = New DevExpress.XtraBars.Bar()
        Me.BarStaticItem2 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarStaticItem3 = New DevExpress.XtraBars.BarStaticItem()
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl()
        Me.ImageListChicas = New DevExpress.Utils.ImageCollection(Me.components)
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.ProgressBarTimbres = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.ProgressBarEstatus = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.rpIconoActivo = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.NavBarControl1 = New DevExpress.XtraNavBar.NavBarControl()
        Me.NavBarGroup1 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarGroupControlContainer2 = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.btnAplicarFiltros = New DevExpress.XtraEditors.SimpleButton()
        Me.txtTipoFactura = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.Label10 = New DevExpress.XtraEditors.LabelControl()
        Me.cbFacturables = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblPeriodo = New DevExpress.XtraEditors.LabelControl()
        Me.NavBarItem3 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarGroupControlContainer1 = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.txtSerie = New DevExpress.XtraEditors.LabelControl()
        Me.lblProximoFolio = New DevExpress.XtraEditors.LabelControl()
        Me.NavBarGroup2 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.ProgressControl1 = New LORVAVEX.MINETRA.WinForms.XtraProgressControl()
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        CType(Me.ImageListGrande, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.GridFacturas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageListChicas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProgressBarTimbres, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProgressBarEstatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rpIconoActivo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NavBarControl1.SuspendLayout()
        Me.NavBarGroupControlContainer2.SuspendLayout()
        CType(Me.txtTipoFactura.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbFacturables.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NavBarGroupControlContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageListGrande
        '
        Me.ImageListGrande.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageListGrande.ImageStream = CType(resources.GetObject("ImageListGrande.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageListGrande.Images.SetKeyName(0, "ImagenGrande0")
        Me.ImageListGrande.Images.SetKeyName(1, "ImagenGrande1")
        Me.ImageListGrande.Images.SetKeyName(2, "ImagenGrande2")
        Me.ImageListGrande.Images.SetKeyName(3, "ImagenGrande3")
        Me.ImageListGrande.Images.SetKeyName(4, "ImagenGrande4")
        Me.ImageListGrande.Images.SetKeyName(5, "ImagenGrande5")
        Me.ImageListGrande.Images.SetKeyName(6, "ImagenGrande6")
        Me.ImageListGrande.Images.SetKeyName(7, "ImagenGrande7")
        '
        'PanelControl3
        '
        Me.PanelControl3.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl3.Location = New System.Drawing.Point(0, 81)
        Me.PanelControl3.Name = "PanelControl3"
        Me.PanelControl3.Size = New System.Drawing.Size(652, 33)
        Me.PanelControl3.TabIndex = 0
        Me.PanelControl3.Visible = False
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.ProgressControl1)
        Me.PanelControl2.Controls.Add(Me.GridFacturas)
        Me.PanelControl2.Controls.Add(Me.NavBarControl1)
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl2.Location = New System.Drawing.Point(0, 114)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(652, 328)
        Me.PanelControl2.TabIndex = 1
        '
        'GridFacturas
        '
        Me.GridFacturas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridFacturas.Location = New System.Drawing.Point(234, 2)
        Me.GridFacturas.MainView = Me.GridView1
        Me.GridFacturas.MenuManager = Me.BarManager1
        Me.GridFacturas.Name = "GridFacturas"
        Me.GridFacturas.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.rpIconoActivo})
        Me.GridFacturas.Size = New System.Drawing.Size(416, 324)
        Me.GridFacturas.TabIndex = 1
        Me.GridFacturas.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ColBase, Me.ColEsVentaGeneral, Me.ColSerie, Me.ColFolio, Me.ColFecha, Me.ColReceptor, Me.ColLineaServicio, Me.ColLineaProducto, Me.ColCliente, Me.ColArticulo, Me.ColFolioFiscal, Me.ColTinventario, Me.colSerieOperacion})
        Me.GridView1.CustomizationFormBounds = New System.Drawing.Rectangle(424, 261, 216, 178)
        Me.GridView1.GridControl = Me.GridFacturas
        Me.GridView1.GroupPanelText = "GridView1"
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ShowFooter = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'ColBase
        '
        Me.ColBase.Caption = "Base"
        Me.ColBase.FieldName = "Base"
        Me.ColBase.Name = "ColBase"
        Me.ColBase.OptionsColumn.AllowEdit = False
        Me.ColBase.OptionsColumn.AllowFocus = False
        Me.ColBase.OptionsColumn.ReadOnly = True
        Me.ColBase.Visible = True
        Me.ColBase.VisibleIndex = 0
        Me.ColBase.Width = 32
        '
        'ColEsVentaGeneral
        '
        Me.ColEsVentaGeneral.Caption = "EsVentaGeneral"
        Me.ColEsVentaGeneral.FieldName = "EsVentaGeneral"
        Me.ColEsVentaGeneral.Name = "ColEsVentaGeneral"
        Me.ColEsVentaGeneral.OptionsColumn.AllowEdit = False
        Me.ColEsVentaGeneral.OptionsColumn.AllowFocus = False
        Me.ColEsVentaGeneral.OptionsColumn.ReadOnly = True
        Me.ColEsVentaGeneral.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "EsVentaGeneral", "{0}")})
        Me.ColEsVentaGeneral.Visible = True
        Me.ColEsVentaGeneral.VisibleIndex = 1
        Me.ColEsVentaGeneral.Width = 25
        '
        'ColSerie
        '
        Me.ColSerie.Caption = "Serie"
        Me.ColSerie.DisplayFormat.FormatString = "G"
        Me.ColSerie.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.ColSerie.FieldName = "Serie"
        Me.ColSerie.Name = "ColSerie"
        Me.ColSerie.OptionsColumn.AllowEdit = False
        Me.ColSerie.OptionsColumn.AllowFocus = False
        Me.ColSerie.OptionsColumn.ReadOnly = True
        Me.ColSerie.Visible = True
        Me.ColSerie.VisibleIndex = 2
        Me.ColSerie.Width = 33
        '
        'ColFolio
        '
        Me.ColFolio.Caption = "Folio"
        Me.ColFolio.FieldName = "Folio"
        Me.ColFolio.Name = "ColFolio"
        Me.ColFolio.OptionsColumn.AllowEdit = False
        Me.ColFolio.OptionsColumn.AllowFocus = False
        Me.ColFolio.OptionsColumn.ReadOnly = True
        Me.ColFolio.Visible = True
        Me.ColFolio.VisibleIndex = 3
        Me.ColFolio.Width = 33
        '
        'ColFecha
        '
        Me.ColFecha.Caption = "Fecha"
        Me.ColFecha.FieldName = "Fecha"
        Me.ColFecha.Name = "ColFecha"
        Me.ColFecha.OptionsColumn.AllowEdit = False
        Me.ColFecha.OptionsColumn.AllowFocus = False
        Me.ColFecha.OptionsColumn.FixedWidth = True
        Me.ColFecha.OptionsColumn.ReadOnly = True
        Me.ColFecha.Visible = True
        Me.ColFecha.VisibleIndex = 4
        Me.ColFecha.Width = 72
        '
        'ColReceptor
        '
        Me.ColReceptor.Caption = "Receptor"
        Me.ColReceptor.FieldName = "Receptor"
        Me.ColReceptor.Name = "ColReceptor"
        Me.ColReceptor.OptionsColumn.AllowEdit = False
        Me.ColReceptor.OptionsColumn.AllowFocus = False
        Me.ColReceptor.OptionsColumn.ReadOnly = True
        Me.ColReceptor.Visible = True
        Me.ColReceptor.VisibleIndex = 5
        Me.ColReceptor.Width = 32
        '
        'ColLineaServicio
        '
        Me.ColLineaServicio.Caption = "LineaServicio"
        Me.ColLineaServicio.FieldName = "LineaServicio"
        Me.ColLineaServicio.Name = "ColLineaServicio"
        Me.ColLineaServicio.OptionsColumn.AllowEdit = False
        Me.ColLineaServicio.OptionsColumn.AllowFocus = False
        Me.ColLineaServicio.OptionsColumn.ReadOnly = True
        Me.ColLineaServicio.Visible = True
        Me.ColLineaServicio.VisibleIndex = 6
        Me.ColLineaServicio.Width = 32
        '
        'ColLineaProducto
        '
        Me.ColLineaProducto.Caption = "LineaProducto"
        Me.ColLineaProducto.FieldName = "LineaProducto"
        Me.ColLineaProducto.Name = "ColLineaProducto"
        Me.ColLineaProducto.OptionsColumn.AllowEdit = False
        Me.ColLineaProducto.OptionsColumn.AllowFocus = False
        Me.ColLineaProducto.OptionsColumn.ReadOnly = True
        Me.ColLineaProducto.Visible = True
        Me.ColLineaProducto.VisibleIndex = 7
        Me.ColLineaProducto.Width = 32
        '
        'ColCliente
        '
        Me.ColCliente.Caption = "Cliente"
        Me.ColCliente.DisplayFormat.FormatString = "n2"
        Me.ColCliente.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.ColCliente.FieldName = "Cliente"
        Me.ColCliente.Name = "ColCliente"
        Me.ColCliente.OptionsColumn.AllowEdit = False
        Me.ColCliente.OptionsColumn.AllowFocus = False
        Me.ColCliente.OptionsColumn.ReadOnly = True
        Me.ColCliente.Visible = True
        Me.ColCliente.VisibleIndex = 8
        Me.ColCliente.Width = 32
        '
        'ColArticulo
        '
        Me.ColArticulo.Caption = "Articulo"
        Me.ColArticulo.DisplayFormat.FormatString = "n2"
        Me.ColArticulo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.ColArticulo.FieldName = "Articulo"
        Me.ColArticulo.Name = "ColArticulo"
        Me.ColArticulo.OptionsColumn.AllowEdit = False
        Me.ColArticulo.OptionsColumn.AllowFocus = False
        Me.ColArticulo.OptionsColumn.ReadOnly = True
        Me.ColArticulo.Visible = True
        Me.ColArticulo.VisibleIndex = 9
        Me.ColArticulo.Width = 32
        '
        'ColFolioFiscal
        '
        Me.ColFolioFiscal.Caption = "FolioFiscal"
        Me.ColFolioFiscal.DisplayFormat.FormatString = "n2"
        Me.ColFolioFiscal.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.ColFolioFiscal.FieldName = "FolioFiscal"
        Me.ColFolioFiscal.Name = "ColFolioFiscal"
        Me.ColFolioFiscal.OptionsColumn.AllowEdit = False
        Me.ColFolioFiscal.OptionsColumn.AllowFocus = False
        Me.ColFolioFiscal.OptionsColumn.ReadOnly = True
        Me.ColFolioFiscal.Visible = True
        Me.ColFolioFiscal.VisibleIndex = 10
        Me.ColFolioFiscal.Width = 61
        '
        'ColTinventario
        '
        Me.ColTinventario.Caption = "Tinventario"
        Me.ColTinventario.FieldName = "Tinventario"
        Me.ColTinventario.Name = "ColTinventario"
        Me.ColTinventario.OptionsColumn.AllowEdit = False
        Me.ColTinventario.OptionsColumn.AllowFocus = False
        Me.ColTinventario.OptionsColumn.ReadOnly = True
        '
        'colSerieOperacion
        '
        Me.colSerieOperacion.Caption = "SerieOperacion"
        Me.colSerieOperacion.FieldName = "SerieOperacion"
        Me.colSerieOperacion.Name = "colSerieOperacion"
        Me.colSerieOperacion.OptionsColumn.AllowEdit = False
        Me.colSerieOperacion.OptionsColumn.AllowFocus = False
        Me.colSerieOperacion.OptionsColumn.ReadOnly = True
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2, Me.Bar5, Me.Bar1})
        Me.BarManager1.Categories.AddRange(New DevExpress.XtraBars.BarManagerCategory() {New DevExpress.XtraBars.BarManagerCategory("Categoria1", New System.Guid("a1b2c3d4-e5f6-4a7b-8c9d-0e1f2a3b4c5d"))})
        Me.BarManager1.DockControls.Add(Me.BarDockControl1)
        Me.BarManager1.DockControls.Add(Me.BarDockControl2)
        Me.BarManager1.DockControls.Add(Me.BarDockControl3)
        Me.BarManager1.DockControls.Add(Me.BarDockControl4)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.ImageListChicas
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItem1, Me.btnImprimir, Me.btnVistaPrevia, Me.btnModificarFactura, Me.BarStaticItem1, Me.BarStaticItem2, Me.BarStaticItem3, Me.btnCerrar, Me.btnMarcarImportacion, Me.BarButtonItem2, Me.btnXmlCfdi, Me.btnPdfCfdi})
        Me.BarManager1.LargeImages = Me.ImageListGrande
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 18
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.ProgressBarTimbres, Me.ProgressBarEstatus})
        Me.BarManager1.StatusBar = Me.Bar5
        '
        'Bar2
        '
        Me.Bar2.BarName = "Bar2"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.btnImprimir), New DevExpress.XtraBars.LinkPersistInfo(Me.btnMarcarImportacion), New DevExpress.XtraBars.LinkPersistInfo(Me.btnCerrar), New DevExpress.XtraBars.LinkPersistInfo(Me.btnVistaPrevia), New DevExpress.XtraBars.LinkPersistInfo(Me.btnModificarFactura, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnPdfCfdi), New DevExpress.XtraBars.LinkPersistInfo(Me.btnXmlCfdi)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Bar2"
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "BarButtonItem1"
        Me.BarButtonItem1.CategoryGuid = New System.Guid("a1b2c3d4-e5f6-4a7b-8c9d-0e1f2a3b4c5d")
        Me.BarButtonItem1.Id = 0
        Me.BarButtonItem1.ImageOptions.ImageIndex = 0
        Me.BarButtonItem1.ImageOptions.LargeImageIndex = 0
        Me.BarButtonItem1.ItemAppearance.Normal.Options.UseFont = True
        Me.BarButtonItem1.Name = "BarButtonItem1"
        ToolTipTitleItem1.Text = "BarButtonItem1"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "ToolTipItem1"
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "ToolTipTitleItem2"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.BarButtonItem1.SuperTip = SuperToolTip1
        '
        'btnImprimir
        '
        Me.btnImprimir.Caption = "btnImprimir"
        Me.btnImprimir.CategoryGuid = New System.Guid("a1b2c3d4-e5f6-4a7b-8c9d-0e1f2a3b4c5d")
        Me.btnImprimir.Id = 3
        Me.btnImprimir.ImageOptions.LargeImageIndex = 1
        Me.btnImprimir.Name = "btnImprimir"
        ToolTipTitleItem3.Text = "ToolTipTitleItem3"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "ToolTipItem2"
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem2)
        Me.btnImprimir.SuperTip = SuperToolTip2
        '
        'btnMarcarImportacion
        '
        Me.btnMarcarImportacion.Caption = "btnMarcarImportacion"
        Me.btnMarcarImportacion.Id = 14
        Me.btnMarcarImportacion.ImageOptions.LargeImageIndex = 5
        Me.btnMarcarImportacion.Name = "btnMarcarImportacion"
        '
        'btnCerrar
        '
        Me.btnCerrar.Caption = "btnCerrar"
        Me.btnCerrar.Id = 13
        Me.btnCerrar.ImageOptions.LargeImageIndex = 4
        Me.btnCerrar.Name = "btnCerrar"
        ToolTipTitleItem4.Text = "btnCerrar"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "ToolTipItem3"
        ToolTipTitleItem5.LeftIndent = 6
        ToolTipTitleItem5.Text = "ToolTipTitleItem2"
        SuperToolTip3.Items.Add(ToolTipTitleItem4)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip3.Items.Add(ToolTipTitleItem5)
        Me.btnCerrar.SuperTip = SuperToolTip3
        '
        'btnVistaPrevia
        '
        Me.btnVistaPrevia.Caption = "btnVistaPrevia"
        Me.btnVistaPrevia.Id = 6
        Me.btnVistaPrevia.ImageOptions.LargeImageIndex = 2
        Me.btnVistaPrevia.Name = "btnVistaPrevia"
        '
        'btnModificarFactura
        '
        Me.btnModificarFactura.Caption = "btnModificarFactura"
        Me.btnModificarFactura.Id = 7
        Me.btnModificarFactura.ImageOptions.LargeImageIndex = 3
        Me.btnModificarFactura.Name = "btnModificarFactura"
        '
        'btnPdfCfdi
        '
        Me.btnPdfCfdi.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.btnPdfCfdi.Caption = "btnPdfCfdi"
        Me.btnPdfCfdi.Id = 17
        Me.btnPdfCfdi.ImageOptions.LargeImageIndex = 7
        Me.btnPdfCfdi.Name = "btnPdfCfdi"
        Me.btnPdfCfdi.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'btnXmlCfdi
        '
        Me.btnXmlCfdi.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.btnXmlCfdi.Caption = "btnXmlCfdi"
        Me.btnXmlCfdi.Id = 16
        Me.btnXmlCfdi.ImageOptions.LargeImageIndex = 6
        Me.btnXmlCfdi.Name = "btnXmlCfdi"
        '
        'Bar5
        '
        Me.Bar5.BarName = "Bar5"
        Me.Bar5.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar5.DockCol = 0
        Me.Bar5.DockRow = 0
        Me.Bar5.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar5.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem2), New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem3)})
        Me.Bar5.OptionsBar.AllowQuickCustomization = False
        Me.Bar5.OptionsBar.DrawDragBorder = False
        Me.Bar5.OptionsBar.UseWholeRow = True
        Me.Bar5.Text = "Bar5"
        '
        'BarStaticItem2
        '
        Me.BarStaticItem2.Caption = "BarStaticItem2"
        Me.BarStaticItem2.Id = 11
        Me.BarStaticItem2.Name = "BarStaticItem2"
        '
        'BarStaticItem3
        '
        Me.BarStaticItem3.Caption = "BarStaticItem3"
        Me.BarStaticItem3.Id = 12
        Me.BarStaticItem3.Name = "BarStaticItem3"
        '
        'Bar1
        '
        Me.Bar1.BarName = "Bar1"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 1
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem2)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Bar1"
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "Bar1"
        Me.BarButtonItem2.Id = 15
        Me.BarButtonItem2.ImageOptions.ImageIndex = 3
        Me.BarButtonItem2.Name = "BarButtonItem2"
        ToolTipTitleItem6.Text = "Bar1"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "ToolTipItem4"
        SuperToolTip4.Items.Add(ToolTipTitleItem6)
        SuperToolTip4.Items.Add(ToolTipItem4)
        Me.BarButtonItem2.SuperTip = SuperToolTip4
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl1.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl1.Manager = Me.BarManager1
        Me.BarDockControl1.Size = New System.Drawing.Size(652, 81)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 442)
        Me.BarDockControl2.Manager = Me.BarManager1
        Me.BarDockControl2.Size = New System.Drawing.Size(652, 22)
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl3.Location = New System.Drawing.Point(0, 81)
        Me.BarDockControl3.Manager = Me.BarManager1
        Me.BarDockControl3.Size = New System.Drawing.Size(0, 361)
        '
        'BarDockControl4
        '
        Me.BarDockControl4.CausesValidation = False
        Me.BarDockControl4.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl4.Location = New System.Drawing.Point(652, 81)
        Me.BarDockControl4.Manager = Me.BarManager1
        Me.BarDockControl4.Size = New System.Drawing.Size(0, 361)
        '
        'ImageListChicas
        '
        Me.ImageListChicas.ImageStream = CType(resources.GetObject("ImageListChicas.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageListChicas.Images.SetKeyName(0, "ImagenChica0")
        Me.ImageListChicas.Images.SetKeyName(1, "ImagenChica1")
        Me.ImageListChicas.Images.SetKeyName(2, "ImagenChica2")
        Me.ImageListChicas.Images.SetKeyName(3, "ImagenChica3")
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.Caption = "BarStaticItem1"
        Me.BarStaticItem1.Id = 9
        Me.BarStaticItem1.Name = "BarStaticItem1"
        '
        'ProgressBarTimbres
        '
        Me.ProgressBarTimbres.Name = "ProgressBarTimbres"
        Me.ProgressBarTimbres.Step = 1
        '
        'ProgressBarEstatus
        '
        Me.ProgressBarEstatus.Name = "ProgressBarEstatus"
        '
        'rpIconoActivo
        '
        Me.rpIconoActivo.AutoHeight = False
        Me.rpIconoActivo.Name = "rpIconoActivo"
        '
        'NavBarControl1
        '
        Me.NavBarControl1.ActiveGroup = Me.NavBarGroup1
        Me.NavBarControl1.ContentButtonHint = Nothing
        Me.NavBarControl1.Controls.Add(Me.NavBarGroupControlContainer2)
        Me.NavBarControl1.Controls.Add(Me.NavBarGroupControlContainer1)
        Me.NavBarControl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.NavBarControl1.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.NavBarGroup1, Me.NavBarGroup2})
        Me.NavBarControl1.Items.AddRange(New DevExpress.XtraNavBar.NavBarItem() {Me.NavBarItem3})
        Me.NavBarControl1.Location = New System.Drawing.Point(2, 2)
        Me.NavBarControl1.Name = "NavBarControl1"
        Me.NavBarControl1.OptionsNavPane.ExpandedWidth = 232
        Me.NavBarControl1.Size = New System.Drawing.Size(232, 324)
        Me.NavBarControl1.TabIndex = 0
        Me.NavBarControl1.Text = "NavBarControl1"
        Me.NavBarControl1.Visible = False
        '
        'NavBarGroup1
        '
        Me.NavBarGroup1.Caption = "NavBarGroup1"
        Me.NavBarGroup1.ControlContainer = Me.NavBarGroupControlContainer2
        Me.NavBarGroup1.Expanded = True
        Me.NavBarGroup1.GroupClientHeight = 99
        Me.NavBarGroup1.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.NavBarGroup1.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem3)})
        Me.NavBarGroup1.Name = "NavBarGroup1"
        '
        'NavBarGroupControlContainer2
        '
        Me.NavBarGroupControlContainer2.Controls.Add(Me.btnAplicarFiltros)
        Me.NavBarGroupControlContainer2.Controls.Add(Me.txtTipoFactura)
        Me.NavBarGroupControlContainer2.Controls.Add(Me.Label10)
        Me.NavBarGroupControlContainer2.Controls.Add(Me.cbFacturables)
        Me.NavBarGroupControlContainer2.Controls.Add(Me.lblPeriodo)
        Me.NavBarGroupControlContainer2.Name = "NavBarGroupControlContainer2"
        Me.NavBarGroupControlContainer2.Size = New System.Drawing.Size(232, 99)
        Me.NavBarGroupControlContainer2.TabIndex = 0
        '
        'btnAplicarFiltros
        '
        Me.btnAplicarFiltros.ImageOptions.ImageIndex = 2
        Me.btnAplicarFiltros.ImageOptions.ImageList = Me.ImageListChicas
        Me.btnAplicarFiltros.Location = New System.Drawing.Point(70, 64)
        Me.btnAplicarFiltros.Name = "btnAplicarFiltros"
        Me.btnAplicarFiltros.Size = New System.Drawing.Size(118, 23)
        Me.btnAplicarFiltros.TabIndex = 5
        Me.btnAplicarFiltros.Text = "btnAplicarFiltros"
        '
        'txtTipoFactura
        '
        Me.txtTipoFactura.EditValue = String.Empty
        Me.txtTipoFactura.Location = New System.Drawing.Point(70, 38)
        Me.txtTipoFactura.MenuManager = Me.BarManager1
        Me.txtTipoFactura.Name = "txtTipoFactura"
        Me.txtTipoFactura.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtTipoFactura.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Opcion1"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Opcion2"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Opcion3")})
        Me.txtTipoFactura.Size = New System.Drawing.Size(118, 20)
        Me.txtTipoFactura.TabIndex = 4
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 41)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(31, 13)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Label10"
        '
        'cbFacturables
        '
        Me.cbFacturables.Location = New System.Drawing.Point(70, 13)
        Me.cbFacturables.MenuManager = Me.BarManager1
        Me.cbFacturables.Name = "cbFacturables"
        Me.cbFacturables.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbFacturables.Size = New System.Drawing.Size(119, 20)
        Me.cbFacturables.TabIndex = 2
        '
        'lblPeriodo
        '
        Me.lblPeriodo.Location = New System.Drawing.Point(8, 16)
        Me.lblPeriodo.Name = "lblPeriodo"
        Me.lblPeriodo.Size = New System.Drawing.Size(56, 13)
        Me.lblPeriodo.TabIndex = 0
        Me.lblPeriodo.Text = "lblPeriodo"
        '
        'NavBarItem3
        '
        Me.NavBarItem3.Caption = "NavBarItem3"
        Me.NavBarItem3.Name = "NavBarItem3"
        '
        'NavBarGroupControlContainer1
        '
        Me.NavBarGroupControlContainer1.Controls.Add(Me.txtSerie)
        Me.NavBarGroupControlContainer1.Controls.Add(Me.lblProximoFolio)
        Me.NavBarGroupControlContainer1.Name = "NavBarGroupControlContainer1"
        Me.NavBarGroupControlContainer1.Size = New System.Drawing.Size(232, 48)
        Me.NavBarGroupControlContainer1.TabIndex = 1
        '
        'txtSerie
        '
        Me.txtSerie.Appearance.BackColor = System.Drawing.Color.White
        Me.txtSerie.Appearance.Options.UseBackColor = True
        Me.txtSerie.Appearance.Options.UseTextOptions = True
        Me.txtSerie.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.txtSerie.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.txtSerie.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        Me.txtSerie.Location = New System.Drawing.Point(104, 11)
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(84, 21)
        Me.txtSerie.TabIndex = 1
        Me.txtSerie.ToolTip = "txtSerie"
        Me.txtSerie.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        '
        'lblProximoFolio
        '
        Me.lblProximoFolio.Location = New System.Drawing.Point(8, 15)
        Me.lblProximoFolio.Name = "lblProximoFolio"
        Me.lblProximoFolio.Size = New System.Drawing.Size(90, 13)
        Me.lblProximoFolio.TabIndex = 0
        Me.lblProximoFolio.Text = "lblProximoFolio"
        '
        'NavBarGroup2
        '
        Me.NavBarGroup2.Caption = "NavBarGroup2"
        Me.NavBarGroup2.ControlContainer = Me.NavBarGroupControlContainer1
        Me.NavBarGroup2.Expanded = True
        Me.NavBarGroup2.GroupClientHeight = 48
        Me.NavBarGroup2.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.NavBarGroup2.Name = "NavBarGroup2"
        Me.NavBarGroup2.NavigationPaneVisible = False
        '
        'ProgressControl1
        '
        Me.ProgressControl1.Location = New System.Drawing.Point(316, 104)
        Me.ProgressControl1.MaxValue = 100
        Me.ProgressControl1.MinValue = 0
        Me.ProgressControl1.Name = "ProgressControl1"
        Me.ProgressControl1.ShowPorcentage = False
        Me.ProgressControl1.Size = New System.Drawing.Size(150, 150)
        Me.ProgressControl1.Step = 0
        Me.ProgressControl1.TabIndex = 2
        Me.ProgressControl1.Value = 0
        Me.ProgressControl1.Visible = False
        '
        'xFEC500010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(652, 464)
        Me.Controls.Add(Me.PanelControl2)
        Me.Controls.Add(Me.PanelControl3)
        Me.Controls.Add(Me.BarDockControl3)
        Me.Controls.Add(Me.BarDockControl4)
        Me.Controls.Add(Me.BarDockControl2)
        Me.Controls.Add(Me.BarDockControl1)
        Me.IconOptions.Icon = CType(resources.GetObject("xFEC500010.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "xFEC500010"
        Me.Text = "xFEC500010"
        CType(Me.ImageListGrande, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        CType(Me.GridFacturas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageListChicas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProgressBarTimbres, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProgressBarEstatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rpIconoActivo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NavBarControl1.ResumeLayout(False)
        Me.NavBarGroupControlContainer2.ResumeLayout(False)
        Me.NavBarGroupControlContainer2.PerformLayout()
        CType(Me.txtTipoFactura.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbFacturables.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NavBarGroupControlContainer1.ResumeLayout(False)
        Me.NavBarGroupControlContainer1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ImageListGrande As DevExpress.Utils.ImageCollection
    Friend WithEvents PanelControl3 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents Bar5 As DevExpress.XtraBars.Bar
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents ImageListChicas As DevExpress.Utils.ImageCollection
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents GridFacturas As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents NavBarControl1 As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents NavBarGroup1 As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents btnImprimir As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnVistaPrevia As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnModificarFactura As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents NavBarItem3 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarGroupControlContainer2 As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Friend WithEvents cbFacturables As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblPeriodo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtTipoFactura As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents Label10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnAplicarFiltros As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents NavBarGroupControlContainer1 As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Friend WithEvents txtSerie As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblProximoFolio As DevExpress.XtraEditors.LabelControl
    Friend WithEvents NavBarGroup2 As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents ColBase As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ColSerie As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ColFolio As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ColFecha As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ColReceptor As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ColLineaServicio As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ColLineaProducto As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ColCliente As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ColArticulo As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ColFolioFiscal As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents rpIconoActivo As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents ColEsVentaGeneral As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ProgressBarTimbres As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents ProgressBarEstatus As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents ProgressControl1 As LORVAVEX.MINETRA.WinForms.XtraProgressControl
    Friend WithEvents BarStaticItem2 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticItem3 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents ColTinventario As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents btnCerrar As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnMarcarImportacion As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colSerieOperacion As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents btnPdfCfdi As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnXmlCfdi As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
End Class
