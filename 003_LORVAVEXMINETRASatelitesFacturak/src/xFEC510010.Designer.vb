<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC510010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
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
        Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC510010))
        Me.rpComprobantes = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.rpgComprobantes = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.bbiReporte = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiEnviarComprobante = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiEnviosVarios = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiConsultarComprobante = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiVerDetalles = New DevExpress.XtraBars.BarButtonItem()
        Me.rpgVistas = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.btnVerPrevia = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiExportarExcel = New DevExpress.XtraBars.BarButtonItem()
        Me.btnBuscar = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiExportarPDF = New DevExpress.XtraBars.BarButtonItem()
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.icSmallImages = New DevExpress.Utils.ImageCollection(Me.components)
        Me.gcDatos = New DevExpress.XtraGrid.GridControl()
        Me.gvDetalles = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNombreImpreso = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSerie = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFechaEmision = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFechaCertificacion = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCliente = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colConcepto = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMoneda = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFechaEnvio = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSubTotal = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colImpuesto = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTotal = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colComprobanteBook = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colEsquema = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPeriodoOperacion = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFolio = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDescuento = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.icLargeImages = New DevExpress.Utils.ImageCollection(Me.components)
        Me.bsInforme = New System.Windows.Forms.BindingSource(Me.components)
        Me.xpcProgress = New LORVAVEX.MINETRA.WinForms.XtraProgressControl()
        Me.RepositoryItemHyperLinkEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.icSmallImages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcDatos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvDetalles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.icLargeImages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsInforme, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemHyperLinkEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbiReporte, Me.bbiEnviarComprobante, Me.bbiEnviosVarios, Me.bbiConsultarComprobante, Me.bbiVerDetalles, Me.bbiExportarExcel, Me.btnBuscar, Me.btnVerPrevia, Me.bbiExportarPDF})
        Me.RibbonControl.LargeImages = Me.icLargeImages
        Me.RibbonControl.MaxItemId = 19
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.rpComprobantes})
        Me.RibbonControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemHyperLinkEdit1})
        Me.RibbonControl.Size = New System.Drawing.Size(776, 130)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.gcDatos)
        Me.ClientPanel.Controls.Add(Me.xpcProgress)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
        Me.ClientPanel.Size = New System.Drawing.Size(776, 418)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "")
        '
        'rpComprobantes
        '
        Me.rpComprobantes.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.rpgComprobantes, Me.rpgVistas})
        Me.rpComprobantes.Name = "rpComprobantes"
        Me.rpComprobantes.Text = "Comprobantes"
        '
        'rpgComprobantes
        '
        Me.rpgComprobantes.ItemLinks.Add(Me.bbiReporte)
        Me.rpgComprobantes.ItemLinks.Add(Me.bbiEnviarComprobante)
        Me.rpgComprobantes.ItemLinks.Add(Me.bbiEnviosVarios)
        Me.rpgComprobantes.ItemLinks.Add(Me.bbiConsultarComprobante)
        Me.rpgComprobantes.ItemLinks.Add(Me.bbiVerDetalles)
        Me.rpgComprobantes.Name = "rpgComprobantes"
        Me.rpgComprobantes.ShowCaptionButton = False
        '
        'bbiReporte
        '
        Me.bbiReporte.Caption = "Reporte"
        Me.bbiReporte.Id = 9
        Me.bbiReporte.ImageOptions.LargeImageIndex = 0
        Me.bbiReporte.Name = "bbiReporte"
        ToolTipTitleItem1.Text = "Reporte"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Visualiza el reporte del Comprobante"
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "Muestra un reporte en pantalla"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.bbiReporte.SuperTip = SuperToolTip1
        '
        'bbiEnviarComprobante
        '
        Me.bbiEnviarComprobante.Caption = "Enviar Email"
        Me.bbiEnviarComprobante.Id = 10
        Me.bbiEnviarComprobante.ImageOptions.LargeImageIndex = 1
        Me.bbiEnviarComprobante.Name = "bbiEnviarComprobante"
        ToolTipTitleItem3.Text = "Enviar Email"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Envia el comprobante seleccionado por Email"
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = "Muestra un reporte en pantalla"
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip2.Items.Add(ToolTipTitleItem4)
        Me.bbiEnviarComprobante.SuperTip = SuperToolTip2
        '
        'bbiEnviosVarios
        '
        Me.bbiEnviosVarios.Caption = "Enviar Varios"
        Me.bbiEnviosVarios.Id = 11
        Me.bbiEnviosVarios.ImageOptions.LargeImageIndex = 3
        Me.bbiEnviosVarios.Name = "bbiEnviosVarios"
        ToolTipTitleItem5.Text = "Enviar Varios"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Permite enviar varios comprobantes en un solo proceso"
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = "Muestra un reporte en pantalla"
        SuperToolTip3.Items.Add(ToolTipTitleItem5)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem3)
        SuperToolTip3.Items.Add(ToolTipTitleItem6)
        Me.bbiEnviosVarios.SuperTip = SuperToolTip3
        '
        'bbiConsultarComprobante
        '
        Me.bbiConsultarComprobante.Caption = "Visor"
        Me.bbiConsultarComprobante.Id = 12
        Me.bbiConsultarComprobante.ImageOptions.LargeImageIndex = 4
        Me.bbiConsultarComprobante.Name = "bbiConsultarComprobante"
        ToolTipTitleItem7.Text = "Visor"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Muestra el comprobante en el visor incorporado"
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "Muestra un reporte en pantalla"
        SuperToolTip4.Items.Add(ToolTipTitleItem7)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.Items.Add(ToolTipSeparatorItem4)
        SuperToolTip4.Items.Add(ToolTipTitleItem8)
        Me.bbiConsultarComprobante.SuperTip = SuperToolTip4
        '
        'bbiVerDetalles
        '
        Me.bbiVerDetalles.Caption = "Descargar Varios"
        Me.bbiVerDetalles.Id = 13
        Me.bbiVerDetalles.ImageOptions.LargeImageIndex = 5
        Me.bbiVerDetalles.Name = "bbiVerDetalles"
        ToolTipTitleItem9.Text = "Descargar Varios"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Permite descargar varios comprobantes en archivos PDF"
        ToolTipTitleItem10.LeftIndent = 6
        ToolTipTitleItem10.Text = "Muestra un reporte en pantalla"
        SuperToolTip5.Items.Add(ToolTipTitleItem9)
        SuperToolTip5.Items.Add(ToolTipItem5)
        SuperToolTip5.Items.Add(ToolTipSeparatorItem5)
        SuperToolTip5.Items.Add(ToolTipTitleItem10)
        Me.bbiVerDetalles.SuperTip = SuperToolTip5
        '
        'rpgVistas
        '
        Me.rpgVistas.ItemLinks.Add(Me.btnVerPrevia)
        Me.rpgVistas.ItemLinks.Add(Me.bbiExportarExcel)
        Me.rpgVistas.ItemLinks.Add(Me.btnBuscar)
        Me.rpgVistas.ItemLinks.Add(Me.bbiExportarPDF, True)
        Me.rpgVistas.Name = "rpgVistas"
        Me.rpgVistas.Text = "Vistas"
        '
        'btnVerPrevia
        '
        Me.btnVerPrevia.Caption = "Reporte"
        Me.btnVerPrevia.Id = 17
        Me.btnVerPrevia.ImageOptions.LargeImageIndex = 10
        Me.btnVerPrevia.Name = "btnVerPrevia"
        '
        'bbiExportarExcel
        '
        Me.bbiExportarExcel.Caption = "Imprimir"
        Me.bbiExportarExcel.Id = 14
        Me.bbiExportarExcel.ImageOptions.LargeImageIndex = 9
        Me.bbiExportarExcel.Name = "bbiExportarExcel"
        ToolTipTitleItem11.Text = "Imprimir"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Imprime el comprobante seleccionado"
        ToolTipTitleItem12.LeftIndent = 6
        ToolTipTitleItem12.Text = "Muestra un reporte en pantalla"
        SuperToolTip6.Items.Add(ToolTipTitleItem11)
        SuperToolTip6.Items.Add(ToolTipItem6)
        SuperToolTip6.Items.Add(ToolTipSeparatorItem6)
        SuperToolTip6.Items.Add(ToolTipTitleItem12)
        Me.bbiExportarExcel.SuperTip = SuperToolTip6
        '
        'btnBuscar
        '
        Me.btnBuscar.Caption = "Ver Detalles"
        Me.btnBuscar.Id = 16
        Me.btnBuscar.ImageOptions.LargeImageIndex = 11
        Me.btnBuscar.Name = "btnBuscar"
        '
        'bbiExportarPDF
        '
        Me.bbiExportarPDF.Caption = "Consultar Addenda"
        Me.bbiExportarPDF.Id = 18
        Me.bbiExportarPDF.ImageOptions.LargeImageIndex = 12
        Me.bbiExportarPDF.Name = "bbiExportarPDF"
        '
        'icSmallImages
        '
        Me.icSmallImages.ImageSize = New System.Drawing.Size(12, 12)
        Me.icSmallImages.ImageStream = CType(resources.GetObject("zf.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.icSmallImages.Images.SetKeyName(0, "")
        Me.icSmallImages.Images.SetKeyName(1, "")
        Me.icSmallImages.Images.SetKeyName(2, "")
        '
        'gcDatos
        '
        Me.gcDatos.Dock = System.Windows.Forms.DockStyle.Fill
        GridLevelNode1.RelationName = "Level1"
        Me.gcDatos.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1})
        Me.gcDatos.Location = New System.Drawing.Point(0, 0)
        Me.gcDatos.MainView = Me.gvDetalles
        Me.gcDatos.MenuManager = Me.RibbonControl
        Me.gcDatos.Name = "gcDatos"
        Me.gcDatos.Size = New System.Drawing.Size(776, 418)
        Me.gcDatos.TabIndex = 0
        Me.gcDatos.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvDetalles})
        '
        'gvDetalles
        '
        Me.gvDetalles.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colId, Me.colNombreImpreso, Me.colSerie, Me.colFechaEmision, Me.colFechaCertificacion, Me.colCliente, Me.colConcepto, Me.colMoneda, Me.colFechaEnvio, Me.colSubTotal, Me.colImpuesto, Me.colTotal, Me.colComprobanteBook, Me.colEsquema, Me.colPeriodoOperacion, Me.colFolio, Me.colDescuento})
        Me.gvDetalles.GridControl = Me.gcDatos
        Me.gvDetalles.Name = "gvDetalles"
        Me.gvDetalles.OptionsView.ColumnAutoWidth = False
        Me.gvDetalles.OptionsView.ShowFooter = True
        '
        'colId
        '
        Me.colId.Caption = "Id"
        Me.colId.FieldName = "CB_Comprobante_Id"
        Me.colId.Name = "colId"
        Me.colId.OptionsColumn.AllowEdit = False
        Me.colId.OptionsColumn.AllowFocus = False
        Me.colId.OptionsColumn.ReadOnly = True
        '
        'colNombreImpreso
        '
        Me.colNombreImpreso.Caption = "Nombre_Impreso"
        Me.colNombreImpreso.FieldName = "Nombre_Impreso"
        Me.colNombreImpreso.Name = "colNombreImpreso"
        Me.colNombreImpreso.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "Nombre_Impreso", "Total Comprobantes : {0:n0}")})
        Me.colNombreImpreso.Visible = True
        Me.colNombreImpreso.VisibleIndex = 0
        '
        'colSerie
        '
        Me.colSerie.Caption = "Serie"
        Me.colSerie.FieldName = "Serie"
        Me.colSerie.Name = "colSerie"
        Me.colSerie.OptionsColumn.AllowEdit = False
        Me.colSerie.OptionsColumn.ReadOnly = True
        Me.colSerie.Visible = True
        Me.colSerie.VisibleIndex = 1
        '
        'colFechaEmision
        '
        Me.colFechaEmision.Caption = "Fecha Emisión"
        Me.colFechaEmision.FieldName = "Fecha_Emision"
        Me.colFechaEmision.Name = "colFechaEmision"
        Me.colFechaEmision.OptionsColumn.AllowEdit = False
        Me.colFechaEmision.OptionsColumn.ReadOnly = True
        Me.colFechaEmision.Visible = True
        Me.colFechaEmision.VisibleIndex = 2
        '
        'colFechaCertificacion
        '
        Me.colFechaCertificacion.Caption = "Fecha_Certificacion"
        Me.colFechaCertificacion.FieldName = "Fecha_Certificacion"
        Me.colFechaCertificacion.Name = "colFechaCertificacion"
        Me.colFechaCertificacion.OptionsColumn.AllowEdit = False
        Me.colFechaCertificacion.OptionsColumn.AllowFocus = False
        Me.colFechaCertificacion.OptionsColumn.ReadOnly = True
        Me.colFechaCertificacion.Visible = True
        Me.colFechaCertificacion.VisibleIndex = 3
        '
        'colCliente
        '
        Me.colCliente.Caption = "Cliente"
        Me.colCliente.FieldName = "_razonSocial"
        Me.colCliente.Name = "colCliente"
        Me.colCliente.OptionsColumn.AllowEdit = False
        Me.colCliente.OptionsColumn.ReadOnly = True
        Me.colCliente.Visible = True
        Me.colCliente.VisibleIndex = 4
        '
        'colConcepto
        '
        Me.colConcepto.Caption = "Concepto"
        Me.colConcepto.FieldName = "Nombre_Concepto"
        Me.colConcepto.Name = "colConcepto"
        Me.colConcepto.OptionsColumn.AllowEdit = False
        Me.colConcepto.OptionsColumn.AllowFocus = False
        Me.colConcepto.OptionsColumn.ReadOnly = True
        Me.colConcepto.Visible = True
        Me.colConcepto.VisibleIndex = 5
        '
        'colMoneda
        '
        Me.colMoneda.Caption = "Moneda"
        Me.colMoneda.FieldName = "Simbolo"
        Me.colMoneda.Name = "colMoneda"
        Me.colMoneda.OptionsColumn.AllowEdit = False
        Me.colMoneda.OptionsColumn.ReadOnly = True
        Me.colMoneda.Visible = True
        Me.colMoneda.VisibleIndex = 6
        '
        'colFechaEnvio
        '
        Me.colFechaEnvio.Caption = "F.Envio"
        Me.colFechaEnvio.FieldName = "Fecha_Envio"
        Me.colFechaEnvio.Name = "colFechaEnvio"
        Me.colFechaEnvio.OptionsColumn.AllowEdit = False
        Me.colFechaEnvio.OptionsColumn.ReadOnly = True
        Me.colFechaEnvio.Visible = True
        Me.colFechaEnvio.VisibleIndex = 7
        '
        'colSubTotal
        '
        Me.colSubTotal.Caption = "Sub_Total"
        Me.colSubTotal.DisplayFormat.FormatString = "$ ###,###,##0.00"
        Me.colSubTotal.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.colSubTotal.FieldName = "Sub_Total"
        Me.colSubTotal.Name = "colSubTotal"
        Me.colSubTotal.OptionsColumn.AllowEdit = False
        Me.colSubTotal.OptionsColumn.ReadOnly = True
        Me.colSubTotal.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Sub_Total", "{0:$ ###,###,##0.00}")})
        Me.colSubTotal.Visible = True
        Me.colSubTotal.VisibleIndex = 8
        '
        'colImpuesto
        '
        Me.colImpuesto.Caption = "Impuesto"
        Me.colImpuesto.DisplayFormat.FormatString = "$ ###,###,##0.00"
        Me.colImpuesto.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.colImpuesto.FieldName = "Impuesto"
        Me.colImpuesto.Name = "colImpuesto"
        Me.colImpuesto.OptionsColumn.AllowEdit = False
        Me.colImpuesto.OptionsColumn.ReadOnly = True
        Me.colImpuesto.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Impuesto", "{0:$ ###,###,##0.00}")})
        Me.colImpuesto.Visible = True
        Me.colImpuesto.VisibleIndex = 9
        '
        'colTotal
        '
        Me.colTotal.Caption = "Total"
        Me.colTotal.DisplayFormat.FormatString = "$ ###,###,##0.00"
        Me.colTotal.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTotal.FieldName = "Total"
        Me.colTotal.Name = "colTotal"
        Me.colTotal.OptionsColumn.AllowEdit = False
        Me.colTotal.OptionsColumn.ReadOnly = True
        Me.colTotal.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Total", "{0:$ ###,###,##0.00}")})
        Me.colTotal.Visible = True
        Me.colTotal.VisibleIndex = 10
        '
        'colComprobanteBook
        '
        Me.colComprobanteBook.Caption = "Conador_Id"
        Me.colComprobanteBook.FieldName = "Conador_Id"
        Me.colComprobanteBook.Name = "colComprobanteBook"
        Me.colComprobanteBook.OptionsColumn.AllowEdit = False
        Me.colComprobanteBook.OptionsColumn.ReadOnly = True
        '
        'colEsquema
        '
        Me.colEsquema.Caption = "Esquema"
        Me.colEsquema.FieldName = "Esquema_Id"
        Me.colEsquema.Name = "colEsquema"
        Me.colEsquema.OptionsColumn.AllowEdit = False
        Me.colEsquema.OptionsColumn.ReadOnly = True
        '
        'colPeriodoOperacion
        '
        Me.colPeriodoOperacion.Caption = "Id Per.Op."
        Me.colPeriodoOperacion.FieldName = "Periodo_Operacion_Id"
        Me.colPeriodoOperacion.Name = "colPeriodoOperacion"
        Me.colPeriodoOperacion.OptionsColumn.AllowEdit = False
        Me.colPeriodoOperacion.OptionsColumn.ReadOnly = True
        '
        'colFolio
        '
        Me.colFolio.Caption = "Folio"
        Me.colFolio.FieldName = "Folio"
        Me.colFolio.Name = "colFolio"
        Me.colFolio.OptionsColumn.AllowEdit = False
        Me.colFolio.OptionsColumn.ReadOnly = True
        '
        'colDescuento
        '
        Me.colDescuento.Caption = "Descuento"
        Me.colDescuento.DisplayFormat.FormatString = "$ ###,###,##0.00"
        Me.colDescuento.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.colDescuento.FieldName = "Descuento"
        Me.colDescuento.Name = "colDescuento"
        Me.colDescuento.OptionsColumn.AllowEdit = False
        Me.colDescuento.OptionsColumn.ReadOnly = True
        '
        'icLargeImages
        '
        Me.icLargeImages.ImageSize = New System.Drawing.Size(32, 32)
        Me.icLargeImages.ImageStream = CType(resources.GetObject("n.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.icLargeImages.Images.SetKeyName(0, "")
        Me.icLargeImages.Images.SetKeyName(1, "")
        Me.icLargeImages.Images.SetKeyName(2, "")
        Me.icLargeImages.Images.SetKeyName(3, "")
        Me.icLargeImages.Images.SetKeyName(4, "")
        Me.icLargeImages.Images.SetKeyName(5, "")
        Me.icLargeImages.Images.SetKeyName(6, "")
        Me.icLargeImages.Images.SetKeyName(7, "")
        Me.icLargeImages.Images.SetKeyName(8, "")
        Me.icLargeImages.Images.SetKeyName(9, "")
        Me.icLargeImages.Images.SetKeyName(10, "")
        Me.icLargeImages.Images.SetKeyName(11, "")
        Me.icLargeImages.Images.SetKeyName(12, "")
        '
        'bsInforme
        '
        Me.bsInforme.DataSource = GetType(CLS_InformeInfo)
        '
        'xpcProgress
        '
        Me.xpcProgress.Location = New System.Drawing.Point(316, 127)
        Me.xpcProgress.MaxValue = 100
        Me.xpcProgress.MinValue = 0
        Me.xpcProgress.Name = "xpcProgress"
        Me.xpcProgress.ShowPorcentage = False
        Me.xpcProgress.Size = New System.Drawing.Size(150, 150)
        Me.xpcProgress.Step = 0
        Me.xpcProgress.TabIndex = 2
        Me.xpcProgress.Value = 0
        '
        'RepositoryItemHyperLinkEdit1
        '
        Me.RepositoryItemHyperLinkEdit1.AutoHeight = False
        Me.RepositoryItemHyperLinkEdit1.Name = "RepositoryItemHyperLinkEdit1"
        '
        'xFEC510010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(776, 579)
        Me.Name = "xFEC510010"
        Me.Text = "Comprobantes"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.icSmallImages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcDatos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvDetalles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.icLargeImages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsInforme, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemHyperLinkEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bbiReporte As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rpComprobantes As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents rpgComprobantes As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bbiEnviarComprobante As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiEnviosVarios As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents icSmallImages As DevExpress.Utils.ImageCollection
    Friend WithEvents bbiConsultarComprobante As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiVerDetalles As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiExportarExcel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents gcDatos As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvDetalles As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents icLargeImages As DevExpress.Utils.ImageCollection
    Friend WithEvents colId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNombreImpreso As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSerie As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFechaEmision As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFechaCertificacion As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCliente As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colConcepto As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMoneda As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFechaEnvio As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSubTotal As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colImpuesto As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTotal As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colComprobanteBook As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colEsquema As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPeriodoOperacion As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents bsInforme As System.Windows.Forms.BindingSource
    Friend WithEvents xpcProgress As LORVAVEX.MINETRA.WinForms.XtraProgressControl
    Friend WithEvents RepositoryItemHyperLinkEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit
    Friend WithEvents colFolio As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDescuento As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents btnBuscar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnVerPrevia As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rpgVistas As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bbiExportarPDF As DevExpress.XtraBars.BarButtonItem
End Class
