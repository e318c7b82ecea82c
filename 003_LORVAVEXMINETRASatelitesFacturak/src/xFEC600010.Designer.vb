<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC600010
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC600010))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem8 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem9 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem10 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.DefaultLookAndFeel = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.GeneralImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.eBookInfoBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.btnCancelar = New DevExpress.XtraBars.BarButtonItem()
        Me.btnCancelarMasivamente = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.brnImprimirPDF = New DevExpress.XtraBars.BarButtonItem()
        Me.btnGeneraExcel = New DevExpress.XtraBars.BarButtonItem()
        Me.btnBuscar = New DevExpress.XtraBars.BarButtonItem()
        Me.gridCDFIs = New DevExpress.XtraGrid.GridControl()
        Me.gridVwCDFIs = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gridColumnSerie = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gridColumnFolio = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gridColumnFechaGenerado = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gridColumnEstatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gridColumnCliente = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gridColumnFolioPedido = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gridColumnRemisionN = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gridColumnTotal = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gridColumnIVA = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gridColumnSSubtotal = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gridColumnChkLimpiar = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gridColumnClienteNombre = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gridColumnFolAnexoRef = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gridColumnComprobanteBookId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gridColumnEstatusAnexo = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gridColumnFolAnexoRem = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gridColumnTieneXmlFechaTimbrada = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gridColumnImporteFactoraje = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gridColumnComprobanteBook = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gridColumnFactoraje = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.xtraProgressControl1 = New LORVAVEX.MINETRA.WinForms.XtraProgressControl()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GeneralImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.eBookInfoBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridCDFIs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridVwCDFIs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.btnCancelar, Me.btnCancelarMasivamente, Me.btnGeneraExcel, Me.brnImprimirPDF, Me.btnBuscar})
        Me.RibbonControl.LargeImages = Me.GeneralImageCollection
        Me.RibbonControl.MaxItemId = 13
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.Size = New System.Drawing.Size(782, 131)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.gridCDFIs)
        Me.ClientPanel.Controls.Add(Me.xtraProgressControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 131)
        Me.ClientPanel.Size = New System.Drawing.Size(782, 417)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "document-new.ico")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "document-new.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "page-edit.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "printer.png")
        '
        'GeneralImageCollection
        '
        Me.GeneralImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.GeneralImageCollection.ImageStream = CType(resources.GetObject("GeneralImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralImageCollection.Images.SetKeyName(0, "page_excel.png")
        Me.GeneralImageCollection.Images.SetKeyName(1, "document-new.png")
        Me.GeneralImageCollection.Images.SetKeyName(2, "document-edit.png")
        Me.GeneralImageCollection.Images.SetKeyName(3, "document-export.png")
        Me.GeneralImageCollection.Images.SetKeyName(4, "document-find.png")
        Me.GeneralImageCollection.Images.SetKeyName(5, "printer.png")
        Me.GeneralImageCollection.Images.SetKeyName(6, "page-edit.png")
        Me.GeneralImageCollection.Images.SetKeyName(7, "LayoutGrande_EnviarFactura.jpg")
        Me.GeneralImageCollection.Images.SetKeyName(8, "CancelarFacturaEncabezado.png")
        Me.GeneralImageCollection.Images.SetKeyName(9, "CancelarFacturaMASIVA.png")
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "")
        '
        'eBookInfoBindingSource
        '
        Me.eBookInfoBindingSource.DataSource = GetType(LORVAVEX.MINETRA.Satelites.Facturak.BusinessEntities.CLS_InformeInfo)
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1, Me.RibbonPageGroup2})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Gestión"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.btnCancelar)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.btnCancelarMasivamente)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "InfoCFDI"
        '
        'btnCancelar
        '
        Me.btnCancelar.Caption = "Cancelar CFDI"
        Me.btnCancelar.Id = 7
        Me.btnCancelar.LargeImageIndex = 0
        Me.btnCancelar.Name = "btnCancelar"
        ToolTipTitleItem1.Text = "Cancelar CFDI"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Cancelar el CFDI Seleccionado"
        ToolTipTitleItem13.LeftIndent = 6
        ToolTipTitleItem13.Text = "Presione F1 para Obtener Ayuda"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem8)
        SuperToolTip1.Items.Add(ToolTipTitleItem13)
        Me.btnCancelar.SuperTip = SuperToolTip1
        '
        'btnCancelarMasivamente
        '
        Me.btnCancelarMasivamente.Caption = "Cancelar masivamente "
        Me.btnCancelarMasivamente.Id = 8
        Me.btnCancelarMasivamente.LargeImageIndex = 1
        Me.btnCancelarMasivamente.Name = "btnCancelarMasivamente"
        ToolTipTitleItem2.Text = "Cancelar CFDIs masivamente "
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Cancelar los CFDIs  Seleccionados"
        ToolTipTitleItem14.LeftIndent = 6
        ToolTipTitleItem14.Text = "Presione F1 para Obtener Ayuda"
        SuperToolTip2.Items.Add(ToolTipTitleItem2)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem9)
        SuperToolTip2.Items.Add(ToolTipTitleItem14)
        Me.btnCancelarMasivamente.SuperTip = SuperToolTip2
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.brnImprimirPDF)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.btnGeneraExcel)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.btnBuscar)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Reportes"
        '
        'brnImprimirPDF
        '
        Me.brnImprimirPDF.Caption = "Imprimir PDF"
        Me.brnImprimirPDF.Id = 10
        Me.brnImprimirPDF.LargeImageIndex = 8
        Me.brnImprimirPDF.Name = "brnImprimirPDF"
        '
        'btnGeneraExcel
        '
        Me.btnGeneraExcel.Caption = "Generar Excel"
        Me.btnGeneraExcel.Id = 9
        Me.btnGeneraExcel.LargeImageIndex = 7
        Me.btnGeneraExcel.Name = "btnGeneraExcel"
        ToolTipTitleItem3.Text = "Generar Excel"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Genera un informe en MS- Excel"
        ToolTipTitleItem15.LeftIndent = 6
        ToolTipTitleItem15.Text = "Presione F1 para Obtener Ayuda"
        SuperToolTip3.Items.Add(ToolTipTitleItem3)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem10)
        SuperToolTip3.Items.Add(ToolTipTitleItem15)
        Me.btnGeneraExcel.SuperTip = SuperToolTip3
        '
        'btnBuscar
        '
        Me.btnBuscar.Caption = "Buscar"
        Me.btnBuscar.Id = 11
        Me.btnBuscar.LargeImageIndex = 9
        Me.btnBuscar.Name = "btnBuscar"
        '
        'gridCDFIs
        '
        Me.gridCDFIs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridCDFIs.Location = New System.Drawing.Point(0, 0)
        Me.gridCDFIs.MainView = Me.gridVwCDFIs
        Me.gridCDFIs.MenuManager = Me.RibbonControl
        Me.gridCDFIs.Name = "gridCDFIs"
        Me.gridCDFIs.Size = New System.Drawing.Size(782, 417)
        Me.gridCDFIs.TabIndex = 0
        Me.gridCDFIs.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gridVwCDFIs})
        '
        'gridVwCDFIs
        '
        Me.gridVwCDFIs.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gridColumnSerie, Me.gridColumnFolio, Me.gridColumnFechaGenerado, Me.gridColumnEstatus, Me.gridColumnCliente, Me.gridColumnFolioPedido, Me.gridColumnRemisionN, Me.gridColumnTotal, Me.gridColumnIVA, Me.gridColumnSSubtotal, Me.gridColumnChkLimpiar, Me.gridColumnClienteNombre, Me.gridColumnFolAnexoRef, Me.gridColumnComprobanteBookId, Me.gridColumnEstatusAnexo, Me.gridColumnFolAnexoRem, Me.gridColumnTieneXmlFechaTimbrada, Me.gridColumnImporteFactoraje, Me.gridColumnComprobanteBook, Me.gridColumnFactoraje})
        Me.gridVwCDFIs.GridControl = Me.gridCDFIs
        Me.gridVwCDFIs.Name = "gridVwCDFIs"
        Me.gridVwCDFIs.OptionsView.ShowFooter = True
        '
        'gridColumnSerie
        '
        Me.gridColumnSerie.Caption = "Serie"
        Me.gridColumnSerie.FieldName = "FolioSerie"
        Me.gridColumnSerie.Name = "gridColumnSerie"
        Me.gridColumnSerie.OptionsColumn.AllowEdit = False
        Me.gridColumnSerie.OptionsColumn.AllowFocus = False
        Me.gridColumnSerie.OptionsColumn.ReadOnly = True
        Me.gridColumnSerie.Visible = True
        Me.gridColumnSerie.VisibleIndex = 0
        '
        'gridColumnFolio
        '
        Me.gridColumnFolio.Caption = "Folio"
        Me.gridColumnFolio.FieldName = "FolioNumber"
        Me.gridColumnFolio.Name = "gridColumnFolio"
        Me.gridColumnFolio.OptionsColumn.AllowEdit = False
        Me.gridColumnFolio.OptionsColumn.AllowFocus = False
        Me.gridColumnFolio.OptionsColumn.ReadOnly = True
        Me.gridColumnFolio.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count)})
        Me.gridColumnFolio.Visible = True
        Me.gridColumnFolio.VisibleIndex = 1
        '
        'gridColumnFechaGenerado
        '
        Me.gridColumnFechaGenerado.Caption = "FechaGenerado"
        Me.gridColumnFechaGenerado.FieldName = "FechaGenerado"
        Me.gridColumnFechaGenerado.Name = "gridColumnFechaGenerado"
        Me.gridColumnFechaGenerado.OptionsColumn.AllowEdit = False
        Me.gridColumnFechaGenerado.OptionsColumn.AllowFocus = False
        Me.gridColumnFechaGenerado.OptionsColumn.ReadOnly = True
        Me.gridColumnFechaGenerado.Visible = True
        Me.gridColumnFechaGenerado.VisibleIndex = 2
        '
        'gridColumnEstatus
        '
        Me.gridColumnEstatus.Caption = "Estatus"
        Me.gridColumnEstatus.FieldName = "StatusDescription"
        Me.gridColumnEstatus.Name = "gridColumnEstatus"
        Me.gridColumnEstatus.OptionsColumn.AllowEdit = False
        Me.gridColumnEstatus.OptionsColumn.AllowFocus = False
        Me.gridColumnEstatus.OptionsColumn.ReadOnly = True
        Me.gridColumnEstatus.Visible = True
        Me.gridColumnEstatus.VisibleIndex = 3
        '
        'gridColumnCliente
        '
        Me.gridColumnCliente.Caption = "Cliente"
        Me.gridColumnCliente.FieldName = "BusinessName"
        Me.gridColumnCliente.Name = "gridColumnCliente"
        Me.gridColumnCliente.OptionsColumn.AllowEdit = False
        Me.gridColumnCliente.OptionsColumn.AllowFocus = False
        Me.gridColumnCliente.OptionsColumn.ReadOnly = True
        Me.gridColumnCliente.Visible = True
        Me.gridColumnCliente.VisibleIndex = 4
        '
        'gridColumnFolioPedido
        '
        Me.gridColumnFolioPedido.Caption = "Folio Pedido"
        Me.gridColumnFolioPedido.FieldName = "FolPedido"
        Me.gridColumnFolioPedido.Name = "gridColumnFolioPedido"
        Me.gridColumnFolioPedido.OptionsColumn.AllowEdit = False
        Me.gridColumnFolioPedido.OptionsColumn.AllowFocus = False
        Me.gridColumnFolioPedido.OptionsColumn.ReadOnly = True
        Me.gridColumnFolioPedido.Visible = True
        Me.gridColumnFolioPedido.VisibleIndex = 6
        '
        'gridColumnRemisionN
        '
        Me.gridColumnRemisionN.Caption = "Remision"
        Me.gridColumnRemisionN.FieldName = "RemisionNumber"
        Me.gridColumnRemisionN.Name = "gridColumnRemisionN"
        Me.gridColumnRemisionN.OptionsColumn.AllowEdit = False
        Me.gridColumnRemisionN.OptionsColumn.AllowFocus = False
        Me.gridColumnRemisionN.OptionsColumn.ReadOnly = True
        Me.gridColumnRemisionN.Visible = True
        Me.gridColumnRemisionN.VisibleIndex = 7
        '
        'gridColumnTotal
        '
        Me.gridColumnTotal.Caption = "Total"
        Me.gridColumnTotal.DisplayFormat.FormatString = "c"
        Me.gridColumnTotal.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.gridColumnTotal.FieldName = "Total"
        Me.gridColumnTotal.Name = "gridColumnTotal"
        Me.gridColumnTotal.OptionsColumn.AllowEdit = False
        Me.gridColumnTotal.OptionsColumn.AllowFocus = False
        Me.gridColumnTotal.OptionsColumn.ReadOnly = True
        Me.gridColumnTotal.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Total", "c")})
        Me.gridColumnTotal.Visible = True
        Me.gridColumnTotal.VisibleIndex = 8
        '
        'gridColumnIVA
        '
        Me.gridColumnIVA.Caption = "IVA"
        Me.gridColumnIVA.DisplayFormat.FormatString = "c"
        Me.gridColumnIVA.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.gridColumnIVA.FieldName = "Tax"
        Me.gridColumnIVA.Name = "gridColumnIVA"
        Me.gridColumnIVA.OptionsColumn.AllowEdit = False
        Me.gridColumnIVA.OptionsColumn.AllowFocus = False
        Me.gridColumnIVA.OptionsColumn.ReadOnly = True
        Me.gridColumnIVA.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Tax", "c")})
        Me.gridColumnIVA.Visible = True
        Me.gridColumnIVA.VisibleIndex = 9
        '
        'gridColumnSSubtotal
        '
        Me.gridColumnSSubtotal.Caption = "SubTotal"
        Me.gridColumnSSubtotal.DisplayFormat.FormatString = "c"
        Me.gridColumnSSubtotal.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.gridColumnSSubtotal.FieldName = "SubTotal"
        Me.gridColumnSSubtotal.Name = "gridColumnSSubtotal"
        Me.gridColumnSSubtotal.OptionsColumn.AllowEdit = False
        Me.gridColumnSSubtotal.OptionsColumn.AllowFocus = False
        Me.gridColumnSSubtotal.OptionsColumn.ReadOnly = True
        Me.gridColumnSSubtotal.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "SubTotal", "c")})
        Me.gridColumnSSubtotal.Visible = True
        Me.gridColumnSSubtotal.VisibleIndex = 10
        '
        'gridColumnChkLimpiar
        '
        Me.gridColumnChkLimpiar.Caption = "CFDI Cancelado en el SAT"
        Me.gridColumnChkLimpiar.FieldName = "Comprobante_Cancelado"
        Me.gridColumnChkLimpiar.Name = "gridColumnChkLimpiar"
        Me.gridColumnChkLimpiar.OptionsColumn.AllowEdit = False
        Me.gridColumnChkLimpiar.OptionsColumn.AllowFocus = False
        Me.gridColumnChkLimpiar.OptionsColumn.ReadOnly = True
        Me.gridColumnChkLimpiar.Visible = True
        Me.gridColumnChkLimpiar.VisibleIndex = 11
        '
        'gridColumnClienteNombre
        '
        Me.gridColumnClienteNombre.Caption = "Nombre Cliente"
        Me.gridColumnClienteNombre.FieldName = "FiscalName"
        Me.gridColumnClienteNombre.Name = "gridColumnClienteNombre"
        Me.gridColumnClienteNombre.OptionsColumn.AllowEdit = False
        Me.gridColumnClienteNombre.OptionsColumn.AllowFocus = False
        Me.gridColumnClienteNombre.OptionsColumn.ReadOnly = True
        Me.gridColumnClienteNombre.Visible = True
        Me.gridColumnClienteNombre.VisibleIndex = 5
        '
        'gridColumnFolAnexoRef
        '
        Me.gridColumnFolAnexoRef.Caption = "Notas de Crédito"
        Me.gridColumnFolAnexoRef.FieldName = "AnexoReferenciaFolio"
        Me.gridColumnFolAnexoRef.Name = "gridColumnFolAnexoRef"
        Me.gridColumnFolAnexoRef.OptionsColumn.AllowEdit = False
        Me.gridColumnFolAnexoRef.OptionsColumn.AllowFocus = False
        Me.gridColumnFolAnexoRef.OptionsColumn.ReadOnly = True
        '
        'gridColumnComprobanteBookId
        '
        Me.gridColumnComprobanteBookId.Caption = "Id Comprobante Book"
        Me.gridColumnComprobanteBookId.FieldName = "ComprobanteBookId"
        Me.gridColumnComprobanteBookId.Name = "gridColumnComprobanteBookId"
        Me.gridColumnComprobanteBookId.OptionsColumn.AllowEdit = False
        Me.gridColumnComprobanteBookId.OptionsColumn.AllowFocus = False
        Me.gridColumnComprobanteBookId.OptionsColumn.ReadOnly = True
        '
        'gridColumnEstatusAnexo
        '
        Me.gridColumnEstatusAnexo.Caption = "Estatus Anexo"
        Me.gridColumnEstatusAnexo.FieldName = "AnexoStatusDescription"
        Me.gridColumnEstatusAnexo.Name = "gridColumnEstatusAnexo"
        Me.gridColumnEstatusAnexo.OptionsColumn.AllowEdit = False
        Me.gridColumnEstatusAnexo.OptionsColumn.AllowFocus = False
        Me.gridColumnEstatusAnexo.OptionsColumn.ReadOnly = True
        '
        'gridColumnFolAnexoRem
        '
        Me.gridColumnFolAnexoRem.Caption = "Facturas Asoc. a Remision"
        Me.gridColumnFolAnexoRem.FieldName = "AnexoRemisionFolio"
        Me.gridColumnFolAnexoRem.Name = "gridColumnFolAnexoRem"
        Me.gridColumnFolAnexoRem.OptionsColumn.AllowEdit = False
        Me.gridColumnFolAnexoRem.OptionsColumn.AllowFocus = False
        Me.gridColumnFolAnexoRem.OptionsColumn.ReadOnly = True
        '
        'gridColumnTieneXmlFechaTimbrada
        '
        Me.gridColumnTieneXmlFechaTimbrada.Caption = "tbxml"
        Me.gridColumnTieneXmlFechaTimbrada.FieldName = "tbxml"
        Me.gridColumnTieneXmlFechaTimbrada.Name = "gridColumnTieneXmlFechaTimbrada"
        '
        'gridColumnImporteFactoraje
        '
        Me.gridColumnImporteFactoraje.Caption = "Saldo"
        Me.gridColumnImporteFactoraje.FieldName = "fsaldo"
        Me.gridColumnImporteFactoraje.GroupFormat.FormatString = "c"
        Me.gridColumnImporteFactoraje.GroupFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.gridColumnImporteFactoraje.Name = "gridColumnImporteFactoraje"
        '
        'gridColumnComprobanteBook
        '
        Me.gridColumnComprobanteBook.Caption = "Comprobante Book"
        Me.gridColumnComprobanteBook.FieldName = "ComprobanteBook"
        Me.gridColumnComprobanteBook.Name = "gridColumnComprobanteBook"
        Me.gridColumnComprobanteBook.OptionsColumn.AllowEdit = False
        Me.gridColumnComprobanteBook.OptionsColumn.AllowFocus = False
        Me.gridColumnComprobanteBook.OptionsColumn.ReadOnly = True
        Me.gridColumnComprobanteBook.Visible = True
        Me.gridColumnComprobanteBook.VisibleIndex = 12
        '
        'gridColumnFactoraje
        '
        Me.gridColumnFactoraje.Caption = "Factoraje"
        Me.gridColumnFactoraje.FieldName = "fingstotales"
        Me.gridColumnFactoraje.Name = "gridColumnFactoraje"
        Me.gridColumnFactoraje.OptionsColumn.AllowEdit = False
        Me.gridColumnFactoraje.OptionsColumn.AllowFocus = False
        Me.gridColumnFactoraje.OptionsColumn.ReadOnly = True
        Me.gridColumnFactoraje.Visible = True
        Me.gridColumnFactoraje.VisibleIndex = 13
        '
        'xtraProgressControl1
        '
        Me.xtraProgressControl1.Location = New System.Drawing.Point(316, 124)
        Me.xtraProgressControl1.MaxValue = 100
        Me.xtraProgressControl1.MinValue = 0
        Me.xtraProgressControl1.Name = "xtraProgressControl1"
        Me.xtraProgressControl1.ShowPorcentage = False
        Me.xtraProgressControl1.Size = New System.Drawing.Size(150, 150)
        Me.xtraProgressControl1.Step = 0
        Me.xtraProgressControl1.TabIndex = 7
        Me.xtraProgressControl1.Value = 0
        '
        'xFEC600010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(782, 579)
        Me.Name = "xFEC600010"
        Me.ShowInTaskbar = True
        Me.Text = "Reporte Detalle de CFDIs"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GeneralImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.eBookInfoBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridCDFIs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridVwCDFIs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DefaultLookAndFeel As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents GeneralImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents eBookInfoBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents btnCancelar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnCancelarMasivamente As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnGeneraExcel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents gridCDFIs As DevExpress.XtraGrid.GridControl
    Friend WithEvents gridVwCDFIs As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gridColumnSerie As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumnFolio As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumnFechaGenerado As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumnEstatus As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumnCliente As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumnFolioPedido As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumnRemisionN As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumnTotal As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumnIVA As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumnSSubtotal As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumnChkLimpiar As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumnClienteNombre As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumnFolAnexoRef As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumnComprobanteBookId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumnEstatusAnexo As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumnFolAnexoRem As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents xtraProgressControl1 As LORVAVEX.MINETRA.WinForms.XtraProgressControl
    Friend WithEvents gridColumnTieneXmlFechaTimbrada As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumnImporteFactoraje As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents brnImprimirPDF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnBuscar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents gridColumnComprobanteBook As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumnFactoraje As DevExpress.XtraGrid.Columns.GridColumn
End Class
