Imports DevExpress.XtraBars
Imports DevExpress.Utils

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC550010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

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
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC550010))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem4 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem5 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem6 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.ImageCollection2 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem5 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem13 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BarButtonItem8 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem7 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem9 = New DevExpress.XtraBars.BarButtonItem()
        Me.GridControl = New DevExpress.XtraGrid.GridControl()
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.grcNumeroRelacion = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grcId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grcComprobanteBook = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grcfhCreationDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grcFechaTimbrado = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grcFolio = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grcTaxPayerName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grcCuenta = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grcSubTotal = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grcTotal = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grcas = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grcCFDITipoComprobante = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grcMonedaClave = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grcTipoCambio = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grcMoneda = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grcSerie = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grcCFDIMotivoCancelacion = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grcTotalMN = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grcCFDI = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grcCFDIRelacionadoUUID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grcUUIDCancelacion = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemButtonEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.grcCanceladoPor = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ProgressControl = New LORVAVEX.MINETRA.WinForms.XtraProgressControl()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
        '
        '
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItem4, Me.BarButtonItem5, Me.BarButtonItem7, Me.BarButtonItem8, Me.BarButtonItem9, Me.BarButtonItem13})
        Me.RibbonControl.LargeImages = Me.ImageCollection1
        Me.RibbonControl.MaxItemId = 13
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        '
        '
        '
        Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.RibbonControl.SearchEditItem.EditWidth = 150
        Me.RibbonControl.SearchEditItem.Id = -5000
        Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.RibbonControl.Size = New System.Drawing.Size(782, 141)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.ProgressControl)
        Me.ClientPanel.Controls.Add(Me.GridControl)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 141)
        Me.ClientPanel.Size = New System.Drawing.Size(782, 414)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "microsoft-excel-2010.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "logout.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "ok-2.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "refresh.png")
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "emptymofset.png")
        Me.ImageCollection1.Images.SetKeyName(1, "32.png")
        Me.ImageCollection1.Images.SetKeyName(2, "360_F_103993191_DGil9xv5iBRkvh3MnGWU8TdNgOGyy1fF 32.png")
        Me.ImageCollection1.Images.SetKeyName(3, "456049-arcade-icon-32.png")
        Me.ImageCollection1.Images.SetKeyName(4, "851328-school-chalkboard-icon-32.png")
        Me.ImageCollection1.Images.SetKeyName(5, "refresh.png")
        Me.ImageCollection1.Images.SetKeyName(6, "script-text-icon 32.png")
        Me.ImageCollection1.Images.SetKeyName(7, "1291044213_view-detailed 32.png")
        Me.ImageCollection1.Images.SetKeyName(8, "715826-32.png")
        Me.ImageCollection1.Images.SetKeyName(9, "1436475245_Cancel 32.png")
        Me.ImageCollection1.Images.SetKeyName(10, "cfdi_sign32.png")
        Me.ImageCollection1.Images.SetKeyName(11, "cfdi_cfg32.png")
        Me.ImageCollection1.Images.SetKeyName(12, "cfdi_send32.png")
        '
        'ImageCollection2
        '
        Me.ImageCollection2.ImageStream = CType(resources.GetObject("ImageCollection2.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection2.Images.SetKeyName(0, "1298575926_stock-apply.png")
        '
        'BindingSource1
        '
        Me.BindingSource1.DataSource = GetType(CLS_InformeInfo)
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1, Me.RibbonPageGroup2})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Formas Express"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItem4)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItem5)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItem13)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Comprobante"
        '
        'BarButtonItem4
        '
        Me.BarButtonItem4.Caption = "Vista Previa"
        Me.BarButtonItem4.Id = 7
        Me.BarButtonItem4.ImageOptions.LargeImageIndex = 0
        Me.BarButtonItem4.Name = "BarButtonItem4"
        ToolTipTitleItem7.Text = "Vista Previa de Comprobantes"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Muestra la vista previa de los comprobantes seleccionados."
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "Presione F1 para más ayuda."
        SuperToolTip1.Items.Add(ToolTipTitleItem7)
        SuperToolTip1.Items.Add(ToolTipItem4)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem4)
        SuperToolTip1.Items.Add(ToolTipTitleItem8)
        Me.BarButtonItem4.SuperTip = SuperToolTip1
        '
        'BarButtonItem5
        '
        Me.BarButtonItem5.Caption = "Imprimir"
        Me.BarButtonItem5.Enabled = False
        Me.BarButtonItem5.Id = 8
        Me.BarButtonItem5.ImageOptions.LargeImageIndex = 4
        Me.BarButtonItem5.Name = "BarButtonItem5"
        ToolTipTitleItem10.Text = "Imprimir"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Imprime los comprobantes seleccionados."
        ToolTipTitleItem11.LeftIndent = 6
        ToolTipTitleItem11.Text = "Presione F1 para más ayuda."
        SuperToolTip2.Items.Add(ToolTipTitleItem10)
        SuperToolTip2.Items.Add(ToolTipItem5)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem5)
        SuperToolTip2.Items.Add(ToolTipTitleItem11)
        Me.BarButtonItem5.SuperTip = SuperToolTip2
        Me.BarButtonItem5.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarButtonItem13
        '
        Me.BarButtonItem13.Caption = "Exportar a Excel"
        Me.BarButtonItem13.Id = 12
        Me.BarButtonItem13.ImageOptions.LargeImageIndex = 2
        Me.BarButtonItem13.Name = "BarButtonItem13"
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.BarButtonItem8)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.BarButtonItem7)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.BarButtonItem9)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Operaciones"
        '
        'BarButtonItem8
        '
        Me.BarButtonItem8.Caption = "Copiar"
        Me.BarButtonItem8.Id = 10
        Me.BarButtonItem8.ImageOptions.LargeImageIndex = 8
        Me.BarButtonItem8.Name = "BarButtonItem8"
        '
        'BarButtonItem7
        '
        Me.BarButtonItem7.Caption = "Excel"
        Me.BarButtonItem7.Id = 9
        Me.BarButtonItem7.ImageOptions.LargeImageIndex = 7
        Me.BarButtonItem7.Name = "BarButtonItem7"
        ToolTipTitleItem12.Text = "Excel"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Exporta la relación de comprobantes a Excel."
        ToolTipTitleItem13.LeftIndent = 6
        ToolTipTitleItem13.Text = "Presione F1 para más ayuda."
        SuperToolTip3.Items.Add(ToolTipTitleItem12)
        SuperToolTip3.Items.Add(ToolTipItem6)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem6)
        SuperToolTip3.Items.Add(ToolTipTitleItem13)
        Me.BarButtonItem7.SuperTip = SuperToolTip3
        '
        'BarButtonItem9
        '
        Me.BarButtonItem9.Caption = "Buscar"
        Me.BarButtonItem9.Id = 11
        Me.BarButtonItem9.ImageOptions.LargeImageIndex = 9
        Me.BarButtonItem9.Name = "BarButtonItem9"
        '
        'GridControl
        '
        Me.GridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl.Location = New System.Drawing.Point(0, 0)
        Me.GridControl.MainView = Me.GridView2
        Me.GridControl.MenuManager = Me.RibbonControl
        Me.GridControl.Name = "GridControl"
        Me.GridControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemButtonEdit1})
        Me.GridControl.Size = New System.Drawing.Size(782, 414)
        Me.GridControl.TabIndex = 0
        Me.GridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView2})
        '
        'GridView2
        '
        Me.GridView2.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.grcNumeroRelacion, Me.grcId, Me.grcComprobanteBook, Me.grcfhCreationDate, Me.grcFechaTimbrado, Me.grcFolio, Me.grcTaxPayerName, Me.grcCuenta, Me.grcSubTotal, Me.grcTotal, Me.grcas, Me.grcCFDITipoComprobante, Me.grcMonedaClave, Me.grcTipoCambio, Me.grcMoneda, Me.grcSerie, Me.grcCFDIMotivoCancelacion, Me.grcTotalMN, Me.grcCFDI, Me.grcCFDIRelacionadoUUID, Me.grcUUIDCancelacion, Me.grcCanceladoPor})
        Me.GridView2.GridControl = Me.GridControl
        Me.GridView2.Name = "GridView2"
        Me.GridView2.OptionsBehavior.Editable = False
        Me.GridView2.OptionsBehavior.ReadOnly = True
        Me.GridView2.OptionsView.ShowFooter = True
        '
        'grcNumeroRelacion
        '
        Me.grcNumeroRelacion.Caption = "#"
        Me.grcNumeroRelacion.FieldName = "NumeroRelacion"
        Me.grcNumeroRelacion.Name = "grcNumeroRelacion"
        Me.grcNumeroRelacion.OptionsColumn.AllowEdit = False
        Me.grcNumeroRelacion.OptionsColumn.AllowFocus = False
        Me.grcNumeroRelacion.OptionsColumn.ReadOnly = True
        Me.grcNumeroRelacion.Visible = True
        Me.grcNumeroRelacion.VisibleIndex = 0
        Me.grcNumeroRelacion.Width = 54
        '
        'grcId
        '
        Me.grcId.Caption = "ID"
        Me.grcId.FieldName = "Id"
        Me.grcId.Name = "grcId"
        Me.grcId.OptionsColumn.AllowEdit = False
        Me.grcId.OptionsColumn.AllowFocus = False
        Me.grcId.OptionsColumn.ReadOnly = True
        Me.grcId.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count)})
        Me.grcId.Visible = True
        Me.grcId.VisibleIndex = 1
        Me.grcId.Width = 54
        '
        'grcComprobanteBook
        '
        Me.grcComprobanteBook.Caption = "ComprobanteBookId"
        Me.grcComprobanteBook.FieldName = "ComprobanteBookId"
        Me.grcComprobanteBook.Name = "grcComprobanteBook"
        Me.grcComprobanteBook.OptionsColumn.AllowFocus = False
        Me.grcComprobanteBook.OptionsColumn.ReadOnly = True
        Me.grcComprobanteBook.Visible = True
        Me.grcComprobanteBook.VisibleIndex = 2
        Me.grcComprobanteBook.Width = 54
        '
        'grcfhCreationDate
        '
        Me.grcfhCreationDate.Caption = "Fecha Creación"
        Me.grcfhCreationDate.FieldName = "CreationDate"
        Me.grcfhCreationDate.Name = "grcfhCreationDate"
        Me.grcfhCreationDate.OptionsColumn.AllowEdit = False
        Me.grcfhCreationDate.OptionsColumn.AllowFocus = False
        Me.grcfhCreationDate.OptionsColumn.ReadOnly = True
        Me.grcfhCreationDate.Visible = True
        Me.grcfhCreationDate.VisibleIndex = 3
        Me.grcfhCreationDate.Width = 54
        '
        'grcFechaTimbrado
        '
        Me.grcFechaTimbrado.Caption = "Fecha Timbrado"
        Me.grcFechaTimbrado.FieldName = "fhCreationDate"
        Me.grcFechaTimbrado.Name = "grcFechaTimbrado"
        Me.grcFechaTimbrado.OptionsColumn.AllowEdit = False
        Me.grcFechaTimbrado.OptionsColumn.AllowFocus = False
        Me.grcFechaTimbrado.OptionsColumn.ReadOnly = True
        Me.grcFechaTimbrado.Visible = True
        Me.grcFechaTimbrado.VisibleIndex = 4
        Me.grcFechaTimbrado.Width = 54
        '
        'grcFolio
        '
        Me.grcFolio.Caption = "Folio"
        Me.grcFolio.FieldName = "Folio"
        Me.grcFolio.Name = "grcFolio"
        Me.grcFolio.OptionsColumn.AllowEdit = False
        Me.grcFolio.OptionsColumn.AllowFocus = False
        Me.grcFolio.OptionsColumn.ReadOnly = True
        Me.grcFolio.Visible = True
        Me.grcFolio.VisibleIndex = 6
        Me.grcFolio.Width = 65
        '
        'grcTaxPayerName
        '
        Me.grcTaxPayerName.Caption = "Cliente"
        Me.grcTaxPayerName.FieldName = "TaxPayerName"
        Me.grcTaxPayerName.Name = "grcTaxPayerName"
        Me.grcTaxPayerName.OptionsColumn.AllowEdit = False
        Me.grcTaxPayerName.OptionsColumn.AllowFocus = False
        Me.grcTaxPayerName.OptionsColumn.ReadOnly = True
        Me.grcTaxPayerName.Visible = True
        Me.grcTaxPayerName.VisibleIndex = 7
        Me.grcTaxPayerName.Width = 51
        '
        'grcCuenta
        '
        Me.grcCuenta.Caption = "Cuenta"
        Me.grcCuenta.DisplayFormat.FormatString = "c2"
        Me.grcCuenta.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.grcCuenta.FieldName = "Cuenta"
        Me.grcCuenta.Name = "grcCuenta"
        Me.grcCuenta.OptionsColumn.AllowEdit = False
        Me.grcCuenta.OptionsColumn.AllowFocus = False
        Me.grcCuenta.OptionsColumn.ReadOnly = True
        Me.grcCuenta.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Cuenta", "c2")})
        Me.grcCuenta.Visible = True
        Me.grcCuenta.VisibleIndex = 8
        Me.grcCuenta.Width = 51
        '
        'grcSubTotal
        '
        Me.grcSubTotal.Caption = "Sub Total"
        Me.grcSubTotal.DisplayFormat.FormatString = "c2"
        Me.grcSubTotal.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.grcSubTotal.FieldName = "SubTotal"
        Me.grcSubTotal.Name = "grcSubTotal"
        Me.grcSubTotal.OptionsColumn.AllowEdit = False
        Me.grcSubTotal.OptionsColumn.AllowFocus = False
        Me.grcSubTotal.OptionsColumn.ReadOnly = True
        Me.grcSubTotal.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "SubTotal", "c2")})
        Me.grcSubTotal.Visible = True
        Me.grcSubTotal.VisibleIndex = 9
        Me.grcSubTotal.Width = 51
        '
        'grcTotal
        '
        Me.grcTotal.Caption = "Total"
        Me.grcTotal.DisplayFormat.FormatString = "c2"
        Me.grcTotal.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.grcTotal.FieldName = "Total"
        Me.grcTotal.Name = "grcTotal"
        Me.grcTotal.OptionsColumn.AllowEdit = False
        Me.grcTotal.OptionsColumn.AllowFocus = False
        Me.grcTotal.OptionsColumn.ReadOnly = True
        Me.grcTotal.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Total", "c2")})
        Me.grcTotal.Visible = True
        Me.grcTotal.VisibleIndex = 10
        Me.grcTotal.Width = 51
        '
        'grcas
        '
        Me.grcas.Caption = "Es Cancelado"
        Me.grcas.FieldName = "Cancelado"
        Me.grcas.Name = "grcas"
        Me.grcas.OptionsColumn.AllowEdit = False
        Me.grcas.OptionsColumn.AllowFocus = False
        Me.grcas.OptionsColumn.ReadOnly = True
        Me.grcas.Visible = True
        Me.grcas.VisibleIndex = 11
        Me.grcas.Width = 51
        '
        'grcCFDITipoComprobante
        '
        Me.grcCFDITipoComprobante.Caption = "T.C"
        Me.grcCFDITipoComprobante.FieldName = "CFDITipoComprobante"
        Me.grcCFDITipoComprobante.Name = "grcCFDITipoComprobante"
        Me.grcCFDITipoComprobante.OptionsColumn.AllowEdit = False
        Me.grcCFDITipoComprobante.OptionsColumn.AllowFocus = False
        Me.grcCFDITipoComprobante.OptionsColumn.ReadOnly = True
        Me.grcCFDITipoComprobante.Visible = True
        Me.grcCFDITipoComprobante.VisibleIndex = 5
        Me.grcCFDITipoComprobante.Width = 54
        '
        'grcMonedaClave
        '
        Me.grcMonedaClave.Caption = "MonedaClave"
        Me.grcMonedaClave.FieldName = "MonedaClave"
        Me.grcMonedaClave.Name = "grcMonedaClave"
        Me.grcMonedaClave.OptionsColumn.AllowEdit = False
        Me.grcMonedaClave.OptionsColumn.AllowFocus = False
        Me.grcMonedaClave.OptionsColumn.ReadOnly = True
        '
        'grcTipoCambio
        '
        Me.grcTipoCambio.Caption = "Tipo Cambio"
        Me.grcTipoCambio.FieldName = "TipoCambio"
        Me.grcTipoCambio.Name = "grcTipoCambio"
        Me.grcTipoCambio.OptionsColumn.AllowEdit = False
        Me.grcTipoCambio.OptionsColumn.AllowFocus = False
        Me.grcTipoCambio.OptionsColumn.ReadOnly = True
        '
        'grcMoneda
        '
        Me.grcMoneda.Caption = "Moneda"
        Me.grcMoneda.FieldName = "MonedaDescripcion"
        Me.grcMoneda.Name = "grcMoneda"
        Me.grcMoneda.OptionsColumn.AllowEdit = False
        Me.grcMoneda.OptionsColumn.AllowFocus = False
        Me.grcMoneda.OptionsColumn.ReadOnly = True
        '
        'grcSerie
        '
        Me.grcSerie.Caption = "Serie"
        Me.grcSerie.FieldName = "Serie"
        Me.grcSerie.Name = "grcSerie"
        Me.grcSerie.OptionsColumn.AllowEdit = False
        Me.grcSerie.OptionsColumn.AllowFocus = False
        Me.grcSerie.OptionsColumn.ReadOnly = True
        '
        'grcCFDIMotivoCancelacion
        '
        Me.grcCFDIMotivoCancelacion.Caption = "CFDIMotivoCancelacion"
        Me.grcCFDIMotivoCancelacion.FieldName = "CFDIMotivoCancelacion"
        Me.grcCFDIMotivoCancelacion.Name = "grcCFDIMotivoCancelacion"
        '
        'grcTotalMN
        '
        Me.grcTotalMN.Caption = "Total MN"
        Me.grcTotalMN.FieldName = "TotalMN"
        Me.grcTotalMN.GroupFormat.FormatString = "c2"
        Me.grcTotalMN.GroupFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.grcTotalMN.Name = "grcTotalMN"
        '
        'grcCFDI
        '
        Me.grcCFDI.Caption = "Es CFDI"
        Me.grcCFDI.FieldName = "CFDI"
        Me.grcCFDI.Name = "grcCFDI"
        Me.grcCFDI.OptionsColumn.AllowEdit = False
        Me.grcCFDI.OptionsColumn.AllowFocus = False
        Me.grcCFDI.OptionsColumn.ReadOnly = True
        Me.grcCFDI.Visible = True
        Me.grcCFDI.VisibleIndex = 12
        Me.grcCFDI.Width = 51
        '
        'grcCFDIRelacionadoUUID
        '
        Me.grcCFDIRelacionadoUUID.Caption = "UUID Relacionado"
        Me.grcCFDIRelacionadoUUID.FieldName = "CFDIRelacionadoUUID"
        Me.grcCFDIRelacionadoUUID.Name = "grcCFDIRelacionadoUUID"
        Me.grcCFDIRelacionadoUUID.OptionsColumn.AllowEdit = False
        Me.grcCFDIRelacionadoUUID.OptionsColumn.AllowFocus = False
        Me.grcCFDIRelacionadoUUID.OptionsColumn.ReadOnly = True
        Me.grcCFDIRelacionadoUUID.Visible = True
        Me.grcCFDIRelacionadoUUID.VisibleIndex = 13
        Me.grcCFDIRelacionadoUUID.Width = 69
        '
        'grcUUIDCancelacion
        '
        Me.grcUUIDCancelacion.Caption = "UUID "
        Me.grcUUIDCancelacion.ColumnEdit = Me.RepositoryItemButtonEdit1
        Me.grcUUIDCancelacion.FieldName = "CFDICancelacionUUID"
        Me.grcUUIDCancelacion.Name = "grcUUIDCancelacion"
        Me.grcUUIDCancelacion.Visible = True
        Me.grcUUIDCancelacion.VisibleIndex = 14
        '
        'RepositoryItemButtonEdit1
        '
        Me.RepositoryItemButtonEdit1.AutoHeight = False
        Me.RepositoryItemButtonEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemButtonEdit1.Name = "RepositoryItemButtonEdit1"
        Me.RepositoryItemButtonEdit1.NullText = "Clic para Seleccionar"
        '
        'grcCanceladoPor
        '
        Me.grcCanceladoPor.Caption = "Cancelado Por"
        Me.grcCanceladoPor.FieldName = "CFDICancelacionMotivoClave"
        Me.grcCanceladoPor.Name = "grcCanceladoPor"
        Me.grcCanceladoPor.Visible = True
        Me.grcCanceladoPor.VisibleIndex = 15
        '
        'ProgressControl
        '
        Me.ProgressControl.Location = New System.Drawing.Point(316, 124)
        Me.ProgressControl.MaxValue = 100
        Me.ProgressControl.MinValue = 0
        Me.ProgressControl.Name = "ProgressControl"
        Me.ProgressControl.ShowPorcentage = False
        Me.ProgressControl.Size = New System.Drawing.Size(150, 150)
        Me.ProgressControl.Step = 0
        Me.ProgressControl.TabIndex = 7
        Me.ProgressControl.Value = 0
        '
        'xFEC550010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(782, 579)
        Me.IconOptions.Icon = CType(resources.GetObject("xFEC550010.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "xFEC550010"
        Me.Text = "Relación de Comprobantes Impresos"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents ImageCollection2 As DevExpress.Utils.ImageCollection
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem5 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents GridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents grcNumeroRelacion As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grcfhCreationDate As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grcTaxPayerName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grcSerie As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grcFolio As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grcCuenta As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grcTotal As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grcMonedaClave As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grcTipoCambio As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grcTotalMN As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grcCFDITipoComprobante As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grcSubTotal As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ProgressControl As LORVAVEX.MINETRA.WinForms.XtraProgressControl
    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItem7 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents grcMoneda As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grcas As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarButtonItem8 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents grcCFDIMotivoCancelacion As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grcCFDIRelacionadoUUID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarButtonItem9 As BarButtonItem
    Friend WithEvents BarButtonItem13 As BarButtonItem
    Friend WithEvents grcCFDI As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grcUUIDCancelacion As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemButtonEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents grcCanceladoPor As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grcId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grcComprobanteBook As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grcFechaTimbrado As DevExpress.XtraGrid.Columns.GridColumn
End Class
