<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC590010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC590010))
        Me.btnNewOperation = New DevExpress.XtraBars.BarButtonItem()
        Me.Pagina = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.GroupPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.gridOperations = New DevExpress.XtraGrid.GridControl()
        Me.gridViewOperations = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colUUID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSerie = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFolio = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colInvoiceDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colReceptorRFC = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSubTotal = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMoneda = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTipoCambio = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIVA = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTotal = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSaldo = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSaldoCxc = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAplicarPago = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemTextEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.ckSumar = New DevExpress.XtraEditors.CheckEdit()
        Me.txtParidad = New DevExpress.XtraEditors.TextEdit()
        Me.Label5 = New DevExpress.XtraEditors.LabelControl()
        Me.cbMoneda = New DevExpress.XtraEditors.LookUpEdit()
        Me.Label3 = New DevExpress.XtraEditors.LabelControl()
        Me.btnDel = New DevExpress.XtraEditors.SimpleButton()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.btnAdd = New DevExpress.XtraEditors.SimpleButton()
        Me.txtSerieDoc = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.txtFolio = New DevExpress.XtraEditors.TextEdit()
        Me.lblTipoComprobante = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.lblTotal = New DevExpress.XtraEditors.LabelControl()
        Me.lblSerie = New DevExpress.XtraEditors.LabelControl()
        Me.lblReceptor = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.txtNotes = New DevExpress.XtraEditors.MemoEdit()
        Me.lpeTipoRelacion = New DevExpress.XtraEditors.LookUpEdit()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridOperations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridViewOperations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.ckSumar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtParidad.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbMoneda.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSerieDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFolio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNotes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lpeTipoRelacion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.btnNewOperation})
        Me.RibbonControl.LargeImages = Me.ImageCollection1
        Me.RibbonControl.MaxItemId = 11
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.Pagina})
        Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.RibbonControl.SearchEditItem.EditWidth = 150
        Me.RibbonControl.SearchEditItem.Id = -5000
        Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.RibbonControl.Size = New System.Drawing.Size(690, 130)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.PanelControl1)
        Me.ClientPanel.Controls.Add(Me.PanelControl2)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
        Me.ClientPanel.Size = New System.Drawing.Size(690, 367)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "imagen0.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "imagen1.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "imagen2.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "imagen3.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(4, "imagen4.png")
        '
        'btnNewOperation
        '
        Me.btnNewOperation.Caption = "Generar"
        Me.btnNewOperation.Id = 9
        Me.btnNewOperation.ImageOptions.LargeImageIndex = 4
        Me.btnNewOperation.Name = "btnNewOperation"
        '
        'Pagina
        '
        Me.Pagina.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.GroupPageGroup})
        Me.Pagina.Name = "Pagina"
        Me.Pagina.Text = "Operaciones"
        '
        'GroupPageGroup
        '
        Me.GroupPageGroup.ItemLinks.Add(Me.btnNewOperation)
        Me.GroupPageGroup.Name = "GroupPageGroup"
        Me.GroupPageGroup.Text = "Operaciones"
        '
        'gridOperations
        '
        Me.gridOperations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridOperations.Location = New System.Drawing.Point(2, 2)
        Me.gridOperations.MainView = Me.gridViewOperations
        Me.gridOperations.MenuManager = Me.RibbonControl
        Me.gridOperations.Name = "gridOperations"
        Me.gridOperations.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit2})
        Me.gridOperations.Size = New System.Drawing.Size(686, 221)
        Me.gridOperations.TabIndex = 10
        Me.gridOperations.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gridViewOperations})
        '
        'gridViewOperations
        '
        Me.gridViewOperations.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colUUID, Me.colSerie, Me.colFolio, Me.colInvoiceDate, Me.colReceptorRFC, Me.colSubTotal, Me.colMoneda, Me.colTipoCambio, Me.colIVA, Me.colTotal, Me.colSaldo, Me.colSaldoCxc, Me.colAplicarPago})
        Me.gridViewOperations.GridControl = Me.gridOperations
        Me.gridViewOperations.Name = "gridViewOperations"
        '
        'colUUID
        '
        Me.colUUID.Caption = "UUID"
        Me.colUUID.FieldName = "Folio"
        Me.colUUID.Name = "colUUID"
        Me.colUUID.OptionsColumn.AllowEdit = False
        Me.colUUID.Visible = True
        Me.colUUID.VisibleIndex = 0
        '
        'colSerie
        '
        Me.colSerie.Caption = "Serie"
        Me.colSerie.FieldName = "FolioCFDI"
        Me.colSerie.Name = "colSerie"
        Me.colSerie.OptionsColumn.AllowEdit = False
        Me.colSerie.Visible = True
        Me.colSerie.VisibleIndex = 1
        '
        'colFolio
        '
        Me.colFolio.Caption = "Folio"
        Me.colFolio.FieldName = "Serie"
        Me.colFolio.Name = "colFolio"
        Me.colFolio.OptionsColumn.AllowEdit = False
        Me.colFolio.Visible = True
        Me.colFolio.VisibleIndex = 2
        '
        'colInvoiceDate
        '
        Me.colInvoiceDate.Caption = "InvoiceDate"
        Me.colInvoiceDate.FieldName = "InvoiceDate"
        Me.colInvoiceDate.Name = "colInvoiceDate"
        Me.colInvoiceDate.OptionsColumn.AllowEdit = False
        Me.colInvoiceDate.Visible = True
        Me.colInvoiceDate.VisibleIndex = 3
        '
        'colReceptorRFC
        '
        Me.colReceptorRFC.Caption = "ReceptorRFC"
        Me.colReceptorRFC.FieldName = "ReceptorRFC"
        Me.colReceptorRFC.Name = "colReceptorRFC"
        Me.colReceptorRFC.OptionsColumn.AllowEdit = False
        Me.colReceptorRFC.Visible = True
        Me.colReceptorRFC.VisibleIndex = 4
        '
        'colSubTotal
        '
        Me.colSubTotal.Caption = "SubTotal"
        Me.colSubTotal.FieldName = "SubTotal"
        Me.colSubTotal.Name = "colSubTotal"
        Me.colSubTotal.OptionsColumn.AllowEdit = False
        Me.colSubTotal.Visible = True
        Me.colSubTotal.VisibleIndex = 7
        '
        'colMoneda
        '
        Me.colMoneda.Caption = "Moneda"
        Me.colMoneda.FieldName = "Moneda"
        Me.colMoneda.Name = "colMoneda"
        Me.colMoneda.OptionsColumn.AllowEdit = False
        Me.colMoneda.Visible = True
        Me.colMoneda.VisibleIndex = 5
        '
        'colTipoCambio
        '
        Me.colTipoCambio.Caption = "tipo_cambio"
        Me.colTipoCambio.FieldName = "tipo_cambio"
        Me.colTipoCambio.Name = "colTipoCambio"
        Me.colTipoCambio.OptionsColumn.AllowEdit = False
        Me.colTipoCambio.Visible = True
        Me.colTipoCambio.VisibleIndex = 6
        '
        'colIVA
        '
        Me.colIVA.Caption = "IVA"
        Me.colIVA.FieldName = "IVA"
        Me.colIVA.Name = "colIVA"
        Me.colIVA.OptionsColumn.AllowEdit = False
        Me.colIVA.Visible = True
        Me.colIVA.VisibleIndex = 8
        '
        'colTotal
        '
        Me.colTotal.Caption = "Total"
        Me.colTotal.FieldName = "Total"
        Me.colTotal.Name = "colTotal"
        Me.colTotal.OptionsColumn.AllowEdit = False
        Me.colTotal.Visible = True
        Me.colTotal.VisibleIndex = 9
        '
        'colSaldo
        '
        Me.colSaldo.Caption = "Saldo"
        Me.colSaldo.FieldName = "Saldo"
        Me.colSaldo.Name = "colSaldo"
        Me.colSaldo.OptionsColumn.AllowEdit = False
        Me.colSaldo.Visible = True
        Me.colSaldo.VisibleIndex = 10
        '
        'colSaldoCxc
        '
        Me.colSaldoCxc.Caption = "cxcFolioPoliza"
        Me.colSaldoCxc.FieldName = "cxcFolioPoliza"
        Me.colSaldoCxc.Name = "colSaldoCxc"
        Me.colSaldoCxc.OptionsColumn.ReadOnly = True
        Me.colSaldoCxc.Visible = True
        Me.colSaldoCxc.VisibleIndex = 12
        '
        'colAplicarPago
        '
        Me.colAplicarPago.Caption = "AplicarPago"
        Me.colAplicarPago.ColumnEdit = Me.RepositoryItemTextEdit2
        Me.colAplicarPago.DisplayFormat.FormatString = "n2"
        Me.colAplicarPago.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colAplicarPago.FieldName = "AplicarPago"
        Me.colAplicarPago.GroupFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colAplicarPago.GroupInterval = DevExpress.XtraGrid.ColumnGroupInterval.Value
        Me.colAplicarPago.Name = "colAplicarPago"
        Me.colAplicarPago.Visible = True
        Me.colAplicarPago.VisibleIndex = 11
        '
        'RepositoryItemTextEdit2
        '
        Me.RepositoryItemTextEdit2.AutoHeight = False
        Me.RepositoryItemTextEdit2.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.RepositoryItemTextEdit2.Name = "RepositoryItemTextEdit2"
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.ckSumar)
        Me.PanelControl2.Controls.Add(Me.txtParidad)
        Me.PanelControl2.Controls.Add(Me.Label5)
        Me.PanelControl2.Controls.Add(Me.cbMoneda)
        Me.PanelControl2.Controls.Add(Me.Label3)
        Me.PanelControl2.Controls.Add(Me.btnDel)
        Me.PanelControl2.Controls.Add(Me.btnAdd)
        Me.PanelControl2.Controls.Add(Me.txtSerieDoc)
        Me.PanelControl2.Controls.Add(Me.LabelControl1)
        Me.PanelControl2.Controls.Add(Me.LabelControl2)
        Me.PanelControl2.Controls.Add(Me.txtFolio)
        Me.PanelControl2.Controls.Add(Me.lblTipoComprobante)
        Me.PanelControl2.Controls.Add(Me.LabelControl7)
        Me.PanelControl2.Controls.Add(Me.lblTotal)
        Me.PanelControl2.Controls.Add(Me.lblSerie)
        Me.PanelControl2.Controls.Add(Me.lblReceptor)
        Me.PanelControl2.Controls.Add(Me.LabelControl5)
        Me.PanelControl2.Controls.Add(Me.LabelControl4)
        Me.PanelControl2.Controls.Add(Me.LabelControl3)
        Me.PanelControl2.Controls.Add(Me.LabelControl10)
        Me.PanelControl2.Controls.Add(Me.txtNotes)
        Me.PanelControl2.Controls.Add(Me.lpeTipoRelacion)
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl2.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(690, 142)
        Me.PanelControl2.TabIndex = 3
        '
        'ckSumar
        '
        Me.ckSumar.Location = New System.Drawing.Point(271, 115)
        Me.ckSumar.MenuManager = Me.RibbonControl
        Me.ckSumar.Name = "ckSumar"
        Me.ckSumar.Properties.Caption = "Sumar Totales"
        Me.ckSumar.Size = New System.Drawing.Size(109, 19)
        Me.ckSumar.TabIndex = 23
        '
        'txtParidad
        '
        Me.txtParidad.Location = New System.Drawing.Point(588, 111)
        Me.txtParidad.MenuManager = Me.RibbonControl
        Me.txtParidad.Name = "txtParidad"
        Me.txtParidad.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtParidad.Size = New System.Drawing.Size(90, 20)
        Me.txtParidad.TabIndex = 22
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(509, 118)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(73, 13)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Tipo de cambio"
        '
        'cbMoneda
        '
        Me.cbMoneda.Location = New System.Drawing.Point(440, 111)
        Me.cbMoneda.MenuManager = Me.RibbonControl
        Me.cbMoneda.Name = "cbMoneda"
        Me.cbMoneda.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbMoneda.Size = New System.Drawing.Size(63, 20)
        Me.cbMoneda.TabIndex = 20
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(396, 118)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Moneda"
        '
        'btnDel
        '
        Me.btnDel.ImageOptions.ImageIndex = 3
        Me.btnDel.ImageOptions.ImageList = Me.ImageCollection1
        Me.btnDel.Location = New System.Drawing.Point(328, 72)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(39, 34)
        Me.btnDel.TabIndex = 5
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "imagen0.png")
        Me.ImageCollection1.Images.SetKeyName(1, "imagen1.png")
        Me.ImageCollection1.Images.SetKeyName(2, "imagen2.png")
        Me.ImageCollection1.Images.SetKeyName(3, "imagen3.png")
        Me.ImageCollection1.Images.SetKeyName(4, "imagen4.png")
        '
        'btnAdd
        '
        Me.btnAdd.ImageOptions.ImageIndex = 2
        Me.btnAdd.ImageOptions.ImageList = Me.ImageCollection1
        Me.btnAdd.Location = New System.Drawing.Point(272, 72)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(39, 34)
        Me.btnAdd.TabIndex = 4
        '
        'txtSerieDoc
        '
        Me.txtSerieDoc.Location = New System.Drawing.Point(36, 75)
        Me.txtSerieDoc.MenuManager = Me.RibbonControl
        Me.txtSerieDoc.Name = "txtSerieDoc"
        Me.txtSerieDoc.Size = New System.Drawing.Size(60, 20)
        Me.txtSerieDoc.TabIndex = 2
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(111, 82)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(22, 13)
        Me.LabelControl1.TabIndex = 17
        Me.LabelControl1.Text = "Folio"
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(6, 82)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(24, 13)
        Me.LabelControl2.TabIndex = 16
        Me.LabelControl2.Text = "Serie"
        '
        'txtFolio
        '
        Me.txtFolio.Location = New System.Drawing.Point(139, 77)
        Me.txtFolio.MenuManager = Me.RibbonControl
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Size = New System.Drawing.Size(100, 20)
        Me.txtFolio.TabIndex = 3
        '
        'lblTipoComprobante
        '
        Me.lblTipoComprobante.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.lblTipoComprobante.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lblTipoComprobante.Appearance.Options.UseFont = True
        Me.lblTipoComprobante.Appearance.Options.UseForeColor = True
        Me.lblTipoComprobante.Location = New System.Drawing.Point(212, 6)
        Me.lblTipoComprobante.Name = "lblTipoComprobante"
        Me.lblTipoComprobante.Size = New System.Drawing.Size(98, 19)
        Me.lblTipoComprobante.TabIndex = 13
        Me.lblTipoComprobante.Text = "LabelControl2"
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.LabelControl7.Appearance.Options.UseFont = True
        Me.LabelControl7.Location = New System.Drawing.Point(171, 6)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(42, 19)
        Me.LabelControl7.TabIndex = 12
        Me.LabelControl7.Text = "Tipo:"
        '
        'lblTotal
        '
        Me.lblTotal.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.lblTotal.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lblTotal.Appearance.Options.UseFont = True
        Me.lblTotal.Appearance.Options.UseForeColor = True
        Me.lblTotal.Location = New System.Drawing.Point(587, 7)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(98, 19)
        Me.lblTotal.TabIndex = 11
        Me.lblTotal.Text = "Label3"
        '
        'lblSerie
        '
        Me.lblSerie.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.lblSerie.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lblSerie.Appearance.Options.UseFont = True
        Me.lblSerie.Appearance.Options.UseForeColor = True
        Me.lblSerie.Location = New System.Drawing.Point(67, 6)
        Me.lblSerie.Name = "lblSerie"
        Me.lblSerie.Size = New System.Drawing.Size(98, 19)
        Me.lblSerie.TabIndex = 10
        Me.lblSerie.Text = "LabelControl1"
        '
        'lblReceptor
        '
        Me.lblReceptor.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.lblReceptor.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lblReceptor.Appearance.Options.UseFont = True
        Me.lblReceptor.Appearance.Options.UseForeColor = True
        Me.lblReceptor.Location = New System.Drawing.Point(360, 7)
        Me.lblReceptor.Name = "lblReceptor"
        Me.lblReceptor.Size = New System.Drawing.Size(98, 19)
        Me.lblReceptor.TabIndex = 9
        Me.lblReceptor.Text = "LabelControl2"
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.LabelControl5.Appearance.Options.UseFont = True
        Me.LabelControl5.Location = New System.Drawing.Point(497, 8)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(84, 19)
        Me.LabelControl5.TabIndex = 8
        Me.LabelControl5.Text = "Total:"
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(316, 7)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(38, 19)
        Me.LabelControl4.TabIndex = 7
        Me.LabelControl4.Text = "RFC:"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(13, 6)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(48, 19)
        Me.LabelControl3.TabIndex = 6
        Me.LabelControl3.Text = "Serie:"
        '
        'LabelControl10
        '
        Me.LabelControl10.Location = New System.Drawing.Point(5, 30)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(78, 13)
        Me.LabelControl10.TabIndex = 5
        Me.LabelControl10.Text = "Tipo de relación"
        '
        'txtNotes
        '
        Me.txtNotes.Enabled = False
        Me.txtNotes.Location = New System.Drawing.Point(384, 27)
        Me.txtNotes.MenuManager = Me.RibbonControl
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(301, 78)
        Me.txtNotes.TabIndex = 4
        '
        'lpeTipoRelacion
        '
        Me.lpeTipoRelacion.Location = New System.Drawing.Point(5, 49)
        Me.lpeTipoRelacion.MenuManager = Me.RibbonControl
        Me.lpeTipoRelacion.Name = "lpeTipoRelacion"
        Me.lpeTipoRelacion.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lpeTipoRelacion.Size = New System.Drawing.Size(375, 20)
        Me.lpeTipoRelacion.TabIndex = 1
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.gridOperations)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl1.Location = New System.Drawing.Point(0, 142)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(690, 225)
        Me.PanelControl1.TabIndex = 4
        '
        'xFEC590010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(690, 530)
        Me.IconOptions.Icon = CType(resources.GetObject("xFEC590010.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "xFEC590010"
        Me.Text = "Documentos relacionados"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridOperations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridViewOperations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        Me.PanelControl2.PerformLayout()
        CType(Me.ckSumar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtParidad.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbMoneda.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSerieDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFolio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNotes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lpeTipoRelacion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnNewOperation As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Pagina As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents GroupPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents gridOperations As DevExpress.XtraGrid.GridControl
    Friend WithEvents gridViewOperations As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lpeTipoRelacion As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents txtNotes As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents colUUID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSerie As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFolio As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colInvoiceDate As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colReceptorRFC As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSubTotal As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMoneda As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTipoCambio As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIVA As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTotal As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSaldo As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents lblTotal As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSerie As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblReceptor As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblTipoComprobante As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtFolio As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtSerieDoc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnDel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents colAplicarPago As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemTextEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents Label3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cbMoneda As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents Label5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtParidad As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ckSumar As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents colSaldoCxc As DevExpress.XtraGrid.Columns.GridColumn

End Class
