<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC590110
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC590110))
        Me.BarButtonItem_VerDocumento = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_ComprobanteSerie = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_ComprobanteImporte = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_ComprobanteImporteCobrado = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_SaldoPendiente = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_Estatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_ComprobanteTalon = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_ComprobanteFactura = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_ComprobanteProveedor = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_Cantidadf = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemTextEdit_Cantidadf = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.GridColumn_ComprobanteSerieFactura = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.riImporteCobrado = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.GridColumn_ComprobanteImporteSeleccionado = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_OperacionObservaciones4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.labelSerieTitulo = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl14 = New DevExpress.XtraEditors.LabelControl()
        Me.TextEdit3 = New DevExpress.XtraEditors.LabelControl()
        Me.TextEdit2 = New DevExpress.XtraEditors.LabelControl()
        Me.TextEdit1 = New DevExpress.XtraEditors.LabelControl()
        Me.labelTALONNumber = New DevExpress.XtraEditors.LabelControl()
        Me.labelRfc = New DevExpress.XtraEditors.LabelControl()
        Me.labelFolio = New DevExpress.XtraEditors.LabelControl()
        Me.labelTipoRelacion = New DevExpress.XtraEditors.LabelControl()
        Me.TextEdit9 = New DevExpress.XtraEditors.MemoEdit()
        Me.checkEditActive = New DevExpress.XtraEditors.LookUpEdit()
        Me.GeneralLargeImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit_Cantidadf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.riImporteCobrado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.TextEdit9.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.checkEditActive.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GeneralLargeImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl3.SuspendLayout()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItem_VerDocumento})
        Me.RibbonControl.LargeImages = Me.GeneralLargeImageCollection
        Me.RibbonControl.MaxItemId = 11
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.Size = New System.Drawing.Size(790, 131)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.PanelControl3)
        Me.ClientPanel.Controls.Add(Me.PanelControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 131)
        Me.ClientPanel.Size = New System.Drawing.Size(790, 437)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "Save")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "Add")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "Edit")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Delete")
        Me.GeneralSmallImageCollection.Images.SetKeyName(4, "Approve")
        '
        'BarButtonItem_VerDocumento
        '
        Me.BarButtonItem_VerDocumento.Caption = "Save"
        Me.BarButtonItem_VerDocumento.Id = 9
        Me.BarButtonItem_VerDocumento.LargeImageIndex = 4
        Me.BarButtonItem_VerDocumento.Name = "BarButtonItem_VerDocumento"
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup3})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Facturación de Anticipos"
        '
        'RibbonPageGroup3
        '
        Me.RibbonPageGroup3.ItemLinks.Add(Me.BarButtonItem_VerDocumento)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.Text = "Facturación de Anticipos"
        '
        'GridControl1
        '
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(2, 2)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.MenuManager = Me.RibbonControl
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.riImporteCobrado, Me.RepositoryItemTextEdit_Cantidadf})
        Me.GridControl1.Size = New System.Drawing.Size(786, 323)
        Me.GridControl1.TabIndex = 10
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn1, Me.GridColumn_ComprobanteSerie, Me.GridColumn2, Me.GridColumn3, Me.GridColumn4, Me.GridColumn_ComprobanteImporte, Me.GridColumn_ComprobanteImporteCobrado, Me.GridColumn_SaldoPendiente, Me.GridColumn_Estatus, Me.GridColumn_ComprobanteTalon, Me.GridColumn_ComprobanteFactura, Me.GridColumn_ComprobanteProveedor, Me.GridColumn_Cantidadf, Me.GridColumn_ComprobanteSerieFactura, Me.GridColumn_ComprobanteImporteSeleccionado, Me.GridColumn_OperacionObservaciones4})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "Id"
        Me.GridColumn1.FieldName = "serie"
        Me.GridColumn1.Name = "Id"
        Me.GridColumn1.OptionsColumn.AllowEdit = False
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 0
        Me.GridColumn1.Width = 43
        '
        'GridColumn_ComprobanteSerie
        '
        Me.GridColumn_ComprobanteSerie.Caption = "OperationId"
        Me.GridColumn_ComprobanteSerie.FieldName = "OperationId"
        Me.GridColumn_ComprobanteSerie.Name = "OperationId"
        Me.GridColumn_ComprobanteSerie.Visible = True
        Me.GridColumn_ComprobanteSerie.VisibleIndex = 1
        '
        'GridColumn2
        '
        Me.GridColumn2.Caption = "Serie"
        Me.GridColumn2.FieldName = "FolioSeries"
        Me.GridColumn2.Name = "Serie"
        Me.GridColumn2.OptionsColumn.AllowEdit = False
        Me.GridColumn2.Visible = True
        Me.GridColumn2.VisibleIndex = 3
        Me.GridColumn2.Width = 40
        '
        'GridColumn3
        '
        Me.GridColumn3.Caption = "Folio"
        Me.GridColumn3.FieldName = "Folio"
        Me.GridColumn3.Name = "Folio"
        Me.GridColumn3.OptionsColumn.AllowEdit = False
        Me.GridColumn3.Visible = True
        Me.GridColumn3.VisibleIndex = 4
        Me.GridColumn3.Width = 40
        '
        'GridColumn4
        '
        Me.GridColumn4.Caption = "Fecha"
        Me.GridColumn4.FieldName = "Fecha"
        Me.GridColumn4.Name = "Fecha"
        Me.GridColumn4.OptionsColumn.AllowEdit = False
        Me.GridColumn4.Visible = True
        Me.GridColumn4.VisibleIndex = 5
        Me.GridColumn4.Width = 40
        '
        'GridColumn_ComprobanteImporte
        '
        Me.GridColumn_ComprobanteImporte.Caption = "Empresa"
        Me.GridColumn_ComprobanteImporte.FieldName = "Empresa"
        Me.GridColumn_ComprobanteImporte.Name = "Empresa"
        Me.GridColumn_ComprobanteImporte.OptionsColumn.AllowEdit = False
        Me.GridColumn_ComprobanteImporte.Visible = True
        Me.GridColumn_ComprobanteImporte.VisibleIndex = 6
        Me.GridColumn_ComprobanteImporte.Width = 40
        '
        'GridColumn_ComprobanteImporteCobrado
        '
        Me.GridColumn_ComprobanteImporteCobrado.Caption = "Proveedor"
        Me.GridColumn_ComprobanteImporteCobrado.FieldName = "Proveedor"
        Me.GridColumn_ComprobanteImporteCobrado.Name = "Proveedor"
        Me.GridColumn_ComprobanteImporteCobrado.OptionsColumn.AllowEdit = False
        Me.GridColumn_ComprobanteImporteCobrado.Visible = True
        Me.GridColumn_ComprobanteImporteCobrado.VisibleIndex = 7
        Me.GridColumn_ComprobanteImporteCobrado.Width = 40
        '
        'GridColumn_SaldoPendiente
        '
        Me.GridColumn_SaldoPendiente.Caption = "Importe"
        Me.GridColumn_SaldoPendiente.FieldName = "Importe"
        Me.GridColumn_SaldoPendiente.Name = "Importe"
        Me.GridColumn_SaldoPendiente.OptionsColumn.AllowEdit = False
        Me.GridColumn_SaldoPendiente.Visible = True
        Me.GridColumn_SaldoPendiente.VisibleIndex = 8
        Me.GridColumn_SaldoPendiente.Width = 40
        '
        'GridColumn_Estatus
        '
        Me.GridColumn_Estatus.Caption = "SubTotal"
        Me.GridColumn_Estatus.FieldName = "SubTotal"
        Me.GridColumn_Estatus.Name = "SubTotal"
        Me.GridColumn_Estatus.OptionsColumn.AllowEdit = False
        Me.GridColumn_Estatus.Visible = True
        Me.GridColumn_Estatus.VisibleIndex = 9
        Me.GridColumn_Estatus.Width = 40
        '
        'GridColumn_ComprobanteTalon
        '
        Me.GridColumn_ComprobanteTalon.Caption = "Impuesto"
        Me.GridColumn_ComprobanteTalon.FieldName = "Impuesto"
        Me.GridColumn_ComprobanteTalon.Name = "Impuesto"
        Me.GridColumn_ComprobanteTalon.OptionsColumn.AllowEdit = False
        Me.GridColumn_ComprobanteTalon.Visible = True
        Me.GridColumn_ComprobanteTalon.VisibleIndex = 10
        Me.GridColumn_ComprobanteTalon.Width = 40
        '
        'GridColumn_ComprobanteFactura
        '
        Me.GridColumn_ComprobanteFactura.Caption = "Total"
        Me.GridColumn_ComprobanteFactura.FieldName = "Total"
        Me.GridColumn_ComprobanteFactura.Name = "Total"
        Me.GridColumn_ComprobanteFactura.OptionsColumn.AllowEdit = False
        Me.GridColumn_ComprobanteFactura.Visible = True
        Me.GridColumn_ComprobanteFactura.VisibleIndex = 11
        Me.GridColumn_ComprobanteFactura.Width = 40
        '
        'GridColumn_ComprobanteProveedor
        '
        Me.GridColumn_ComprobanteProveedor.Caption = "Moneda"
        Me.GridColumn_ComprobanteProveedor.FieldName = "Moneda"
        Me.GridColumn_ComprobanteProveedor.Name = "Moneda"
        Me.GridColumn_ComprobanteProveedor.OptionsColumn.AllowEdit = False
        Me.GridColumn_ComprobanteProveedor.Visible = True
        Me.GridColumn_ComprobanteProveedor.VisibleIndex = 12
        Me.GridColumn_ComprobanteProveedor.Width = 40
        '
        'GridColumn_Cantidadf
        '
        Me.GridColumn_Cantidadf.Caption = "Saldo"
        Me.GridColumn_Cantidadf.ColumnEdit = Me.RepositoryItemTextEdit_Cantidadf
        Me.GridColumn_Cantidadf.FieldName = "Saldo"
        Me.GridColumn_Cantidadf.Name = "Saldo"
        Me.GridColumn_Cantidadf.OptionsColumn.AllowEdit = False
        Me.GridColumn_Cantidadf.Visible = True
        Me.GridColumn_Cantidadf.VisibleIndex = 13
        Me.GridColumn_Cantidadf.Width = 40
        '
        'RepositoryItemTextEdit_Cantidadf
        '
        Me.RepositoryItemTextEdit_Cantidadf.AutoHeight = False
        Me.RepositoryItemTextEdit_Cantidadf.Name = "RepositoryItemTextEdit_Cantidadf"
        '
        'GridColumn_ComprobanteSerieFactura
        '
        Me.GridColumn_ComprobanteSerieFactura.Caption = "A Capitalizar"
        Me.GridColumn_ComprobanteSerieFactura.ColumnEdit = Me.riImporteCobrado
        Me.GridColumn_ComprobanteSerieFactura.FieldName = "A Capitalizar"
        Me.GridColumn_ComprobanteSerieFactura.Name = "A Capitalizar"
        Me.GridColumn_ComprobanteSerieFactura.Visible = True
        Me.GridColumn_ComprobanteSerieFactura.VisibleIndex = 14
        Me.GridColumn_ComprobanteSerieFactura.Width = 46
        '
        'riImporteCobrado
        '
        Me.riImporteCobrado.AutoHeight = False
        Me.riImporteCobrado.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.riImporteCobrado.Name = "riImporteCobrado"
        '
        'GridColumn_ComprobanteImporteSeleccionado
        '
        Me.GridColumn_ComprobanteImporteSeleccionado.Caption = "CxP"
        Me.GridColumn_ComprobanteImporteSeleccionado.FieldName = "CxP"
        Me.GridColumn_ComprobanteImporteSeleccionado.Name = "CxP"
        Me.GridColumn_ComprobanteImporteSeleccionado.Width = 74
        '
        'GridColumn_OperacionObservaciones4
        '
        Me.GridColumn_OperacionObservaciones4.Caption = "Observaciones"
        Me.GridColumn_OperacionObservaciones4.FieldName = "Observaciones"
        Me.GridColumn_OperacionObservaciones4.Name = "Observaciones"
        Me.GridColumn_OperacionObservaciones4.Visible = True
        Me.GridColumn_OperacionObservaciones4.VisibleIndex = 2
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.labelSerieTitulo)
        Me.PanelControl1.Controls.Add(Me.LabelControl12)
        Me.PanelControl1.Controls.Add(Me.LabelControl13)
        Me.PanelControl1.Controls.Add(Me.LabelControl14)
        Me.PanelControl1.Controls.Add(Me.TextEdit3)
        Me.PanelControl1.Controls.Add(Me.TextEdit2)
        Me.PanelControl1.Controls.Add(Me.TextEdit1)
        Me.PanelControl1.Controls.Add(Me.labelTALONNumber)
        Me.PanelControl1.Controls.Add(Me.labelRfc)
        Me.PanelControl1.Controls.Add(Me.labelFolio)
        Me.PanelControl1.Controls.Add(Me.labelTipoRelacion)
        Me.PanelControl1.Controls.Add(Me.TextEdit9)
        Me.PanelControl1.Controls.Add(Me.checkEditActive)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(790, 110)
        Me.PanelControl1.TabIndex = 3
        '
        'labelSerieTitulo
        '
        Me.labelSerieTitulo.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.labelSerieTitulo.Location = New System.Drawing.Point(5, 85)
        Me.labelSerieTitulo.Name = "labelSerieTitulo"
        Me.labelSerieTitulo.Size = New System.Drawing.Size(49, 19)
        Me.labelSerieTitulo.TabIndex = 15
        Me.labelSerieTitulo.Text = "Moneda"
        '
        'LabelControl12
        '
        Me.LabelControl12.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.LabelControl12.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LabelControl12.Location = New System.Drawing.Point(59, 85)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(98, 19)
        Me.LabelControl12.TabIndex = 14
        Me.LabelControl12.Text = "LabelControl12"
        '
        'LabelControl13
        '
        Me.LabelControl13.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.LabelControl13.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LabelControl13.Location = New System.Drawing.Point(212, 6)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(98, 19)
        Me.LabelControl13.TabIndex = 13
        Me.LabelControl13.Text = "labelSerieTitulo"
        '
        'LabelControl14
        '
        Me.LabelControl14.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.LabelControl14.Location = New System.Drawing.Point(171, 6)
        Me.LabelControl14.Name = "LabelControl14"
        Me.LabelControl14.Size = New System.Drawing.Size(42, 19)
        Me.LabelControl14.TabIndex = 12
        Me.LabelControl14.Text = "Serie: "
        '
        'TextEdit3
        '
        Me.TextEdit3.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.TextEdit3.Appearance.ForeColor = System.Drawing.Color.Red
        Me.TextEdit3.Location = New System.Drawing.Point(587, 7)
        Me.TextEdit3.Name = "TextEdit3"
        Me.TextEdit3.Size = New System.Drawing.Size(98, 19)
        Me.TextEdit3.TabIndex = 11
        Me.TextEdit3.Text = "TextEdit3"
        '
        'TextEdit2
        '
        Me.TextEdit2.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.TextEdit2.Appearance.ForeColor = System.Drawing.Color.Red
        Me.TextEdit2.Location = New System.Drawing.Point(67, 6)
        Me.TextEdit2.Name = "TextEdit2"
        Me.TextEdit2.Size = New System.Drawing.Size(98, 19)
        Me.TextEdit2.TabIndex = 10
        Me.TextEdit2.Text = "LabelControl12"
        '
        'TextEdit1
        '
        Me.TextEdit1.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.TextEdit1.Appearance.ForeColor = System.Drawing.Color.Red
        Me.TextEdit1.Location = New System.Drawing.Point(360, 7)
        Me.TextEdit1.Name = "TextEdit1"
        Me.TextEdit1.Size = New System.Drawing.Size(98, 19)
        Me.TextEdit1.TabIndex = 9
        Me.TextEdit1.Text = "labelSerieTitulo"
        '
        'labelTALONNumber
        '
        Me.labelTALONNumber.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.labelTALONNumber.Location = New System.Drawing.Point(497, 8)
        Me.labelTALONNumber.Name = "labelTALONNumber"
        Me.labelTALONNumber.Size = New System.Drawing.Size(84, 19)
        Me.labelTALONNumber.TabIndex = 8
        Me.labelTALONNumber.Text = "labelTALONNumber"
        '
        'labelRfc
        '
        Me.labelRfc.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.labelRfc.Location = New System.Drawing.Point(316, 7)
        Me.labelRfc.Name = "labelRfc"
        Me.labelRfc.Size = New System.Drawing.Size(38, 19)
        Me.labelRfc.TabIndex = 7
        Me.labelRfc.Text = "Rfc: "
        '
        'labelFolio
        '
        Me.labelFolio.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.labelFolio.Location = New System.Drawing.Point(13, 6)
        Me.labelFolio.Name = "labelFolio"
        Me.labelFolio.Size = New System.Drawing.Size(48, 19)
        Me.labelFolio.TabIndex = 6
        Me.labelFolio.Text = "Folio: "
        '
        'labelTipoRelacion
        '
        Me.labelTipoRelacion.Location = New System.Drawing.Point(5, 30)
        Me.labelTipoRelacion.Name = "labelTipoRelacion"
        Me.labelTipoRelacion.Size = New System.Drawing.Size(78, 13)
        Me.labelTipoRelacion.TabIndex = 5
        Me.labelTipoRelacion.Text = "Tipo Relación:"
        '
        'TextEdit9
        '
        Me.TextEdit9.Enabled = False
        Me.TextEdit9.Location = New System.Drawing.Point(384, 27)
        Me.TextEdit9.MenuManager = Me.RibbonControl
        Me.TextEdit9.Name = "TextEdit9"
        Me.TextEdit9.Size = New System.Drawing.Size(301, 83)
        Me.TextEdit9.TabIndex = 4
        '
        'checkEditActive
        '
        Me.checkEditActive.Location = New System.Drawing.Point(5, 49)
        Me.checkEditActive.MenuManager = Me.RibbonControl
        Me.checkEditActive.Name = "checkEditActive"
        Me.checkEditActive.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.checkEditActive.Size = New System.Drawing.Size(375, 20)
        Me.checkEditActive.TabIndex = 1
        '
        'GeneralLargeImageCollection
        '
        Me.GeneralLargeImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.GeneralLargeImageCollection.ImageStream = CType(resources.GetObject("GeneralLargeImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralLargeImageCollection.Images.SetKeyName(0, "Add.ico")
        Me.GeneralLargeImageCollection.Images.SetKeyName(1, "Edit.ico")
        Me.GeneralLargeImageCollection.Images.SetKeyName(2, "Delete.ico")
        Me.GeneralLargeImageCollection.Images.SetKeyName(3, "Approve.ico")
        Me.GeneralLargeImageCollection.Images.SetKeyName(4, "Save.ico")
        '
        'PanelControl3
        '
        Me.PanelControl3.Controls.Add(Me.GridControl1)
        Me.PanelControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl3.Location = New System.Drawing.Point(0, 110)
        Me.PanelControl3.Name = "PanelControl3"
        Me.PanelControl3.Size = New System.Drawing.Size(790, 327)
        Me.PanelControl3.TabIndex = 4
        '
        'FormOperacion9
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(790, 599)
        Me.Name = "FormOperacion9"
        Me.Text = "Anticipos"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit_Cantidadf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.riImporteCobrado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.TextEdit9.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.checkEditActive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GeneralLargeImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BarButtonItem_VerDocumento As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup3 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents PanelControl3 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents checkEditActive As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents TextEdit9 As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents labelTipoRelacion As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GeneralLargeImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn_ComprobanteImporte As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn_ComprobanteImporteCobrado As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn_SaldoPendiente As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn_Estatus As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn_ComprobanteTalon As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn_ComprobanteFactura As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn_ComprobanteProveedor As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TextEdit3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TextEdit2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TextEdit1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents labelTALONNumber As DevExpress.XtraEditors.LabelControl
    Friend WithEvents labelRfc As DevExpress.XtraEditors.LabelControl
    Friend WithEvents labelFolio As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl14 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents labelSerieTitulo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GridColumn_Cantidadf As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn_ComprobanteSerieFactura As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents riImporteCobrado As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents RepositoryItemTextEdit_Cantidadf As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents GridColumn_ComprobanteSerie As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn_ComprobanteImporteSeleccionado As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn_OperacionObservaciones4 As DevExpress.XtraGrid.Columns.GridColumn
End Class
