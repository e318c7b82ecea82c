<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC1140010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC1140010))
        Me.XRibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.XRibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.btnPrintPOSInvoice = New DevExpress.XtraBars.BarButtonItem()
        Me.btnEditPrepago = New DevExpress.XtraBars.BarButtonItem()
        Me.btnDeletePOSInvoice = New DevExpress.XtraBars.BarButtonItem()
        Me.btnGeneratePOSInvoice = New DevExpress.XtraBars.BarButtonItem()
        Me.grcMain = New DevExpress.XtraGrid.GridControl()
        Me.grvMain = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colOperationId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colComprobanteSerie = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colComprobanteFolio = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colComprobanteFecha = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colClientName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colRFC = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colComprobanteTipo = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colOperationBookId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colReferencia = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTotalDelPago = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGenerado = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GeneralImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.pgcMain = New LORVAVEX.MINETRA.WinForms.XtraProgressControl()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GeneralImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.btnEditPrepago, Me.btnDeletePOSInvoice, Me.btnGeneratePOSInvoice, Me.btnPrintPOSInvoice})
        Me.RibbonControl.LargeImages = Me.GeneralImageCollection
        Me.RibbonControl.MaxItemId = 13
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.XRibbonPage1})
        Me.RibbonControl.Size = New System.Drawing.Size(1025, 130)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.grcMain)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
        Me.ClientPanel.Size = New System.Drawing.Size(1025, 323)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "SmallImage0")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "SmallImage1")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "SmallImage2")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "SmallImage3")
        Me.GeneralSmallImageCollection.Images.SetKeyName(4, "SmallImage4")
        '
        'XRibbonPage1
        '
        Me.XRibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.XRibbonPageGroup1})
        Me.XRibbonPage1.Name = "XRibbonPage1"
        Me.XRibbonPage1.Text = "Prepagos"
        '
        'XRibbonPageGroup1
        '
        Me.XRibbonPageGroup1.ItemLinks.Add(Me.btnPrintPOSInvoice)
        Me.XRibbonPageGroup1.ItemLinks.Add(Me.btnEditPrepago)
        Me.XRibbonPageGroup1.ItemLinks.Add(Me.btnDeletePOSInvoice)
        Me.XRibbonPageGroup1.ItemLinks.Add(Me.btnGeneratePOSInvoice)
        Me.XRibbonPageGroup1.Name = "XRibbonPageGroup1"
        Me.XRibbonPageGroup1.Text = "Acciones"
        '
        'btnPrintPOSInvoice
        '
        Me.btnPrintPOSInvoice.Caption = "Vista Previa"
        Me.btnPrintPOSInvoice.Id = 12
        Me.btnPrintPOSInvoice.ImageOptions.LargeImageIndex = 8
        Me.btnPrintPOSInvoice.Name = "btnPrintPOSInvoice"
        Me.btnPrintPOSInvoice.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'btnEditPrepago
        '
        Me.btnEditPrepago.Caption = "Modificar"
        Me.btnEditPrepago.Id = 9
        Me.btnEditPrepago.ImageOptions.LargeImageIndex = 6
        Me.btnEditPrepago.Name = "btnEditPrepago"
        Me.btnEditPrepago.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        Me.btnEditPrepago.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInCustomizing
        '
        'btnDeletePOSInvoice
        '
        Me.btnDeletePOSInvoice.Caption = "Eliminar"
        Me.btnDeletePOSInvoice.Id = 10
        Me.btnDeletePOSInvoice.ImageOptions.LargeImageIndex = 7
        Me.btnDeletePOSInvoice.Name = "btnDeletePOSInvoice"
        Me.btnDeletePOSInvoice.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'btnGeneratePOSInvoice
        '
        Me.btnGeneratePOSInvoice.Caption = "Generar"
        Me.btnGeneratePOSInvoice.Id = 11
        Me.btnGeneratePOSInvoice.ImageOptions.LargeImageIndex = 2
        Me.btnGeneratePOSInvoice.Name = "btnGeneratePOSInvoice"
        Me.btnGeneratePOSInvoice.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'grcMain
        '
        Me.grcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grcMain.Location = New System.Drawing.Point(0, 0)
        Me.grcMain.MainView = Me.grvMain
        Me.grcMain.MenuManager = Me.RibbonControl
        Me.grcMain.Name = "grcMain"
        Me.grcMain.Size = New System.Drawing.Size(1025, 323)
        Me.grcMain.TabIndex = 0
        Me.grcMain.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvMain})
        '
        'grvMain
        '
        Me.grvMain.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colOperationId, Me.colComprobanteSerie, Me.colGenerado, Me.colComprobanteFolio, Me.colComprobanteFecha, Me.colClientName, Me.colRFC, Me.colComprobanteTipo, Me.colOperationBookId, Me.colReferencia, Me.colTotalDelPago})
        Me.grvMain.GridControl = Me.grcMain
        Me.grvMain.Name = "grvMain"
        Me.grvMain.OptionsPrint.AutoWidth = False
        Me.grvMain.OptionsView.ColumnAutoWidth = False
        Me.grvMain.OptionsView.ShowFooter = True
        '
        'colOperationId
        '
        Me.colOperationId.Caption = "Operación"
        Me.colOperationId.FieldName = "OperationId"
        Me.colOperationId.Name = "colOperationId"
        Me.colOperationId.OptionsColumn.AllowEdit = False
        Me.colOperationId.Visible = True
        Me.colOperationId.VisibleIndex = 0
        Me.colOperationId.Width = 100
        '
        'colComprobanteSerie
        '
        Me.colComprobanteSerie.Caption = "Serie"
        Me.colComprobanteSerie.FieldName = "ComprobanteSerie"
        Me.colComprobanteSerie.Name = "colComprobanteSerie"
        Me.colComprobanteSerie.OptionsColumn.AllowEdit = False
        Me.colComprobanteSerie.Visible = True
        Me.colComprobanteSerie.VisibleIndex = 1
        Me.colComprobanteSerie.Width = 100
        '
        'colComprobanteFolio
        '
        Me.colComprobanteFolio.Caption = "Folio"
        Me.colComprobanteFolio.FieldName = "ComprobanteFolio"
        Me.colComprobanteFolio.Name = "colComprobanteFolio"
        Me.colComprobanteFolio.OptionsColumn.AllowEdit = False
        Me.colComprobanteFolio.Visible = True
        Me.colComprobanteFolio.VisibleIndex = 3
        Me.colComprobanteFolio.Width = 100
        '
        'colComprobanteFecha
        '
        Me.colComprobanteFecha.Caption = "Fecha"
        Me.colComprobanteFecha.FieldName = "ComprobanteFecha"
        Me.colComprobanteFecha.Name = "colComprobanteFecha"
        Me.colComprobanteFecha.OptionsColumn.AllowEdit = False
        Me.colComprobanteFecha.Visible = True
        Me.colComprobanteFecha.VisibleIndex = 4
        Me.colComprobanteFecha.Width = 100
        '
        'colClientName
        '
        Me.colClientName.Caption = "Cliente"
        Me.colClientName.FieldName = "ClientName"
        Me.colClientName.Name = "colClientName"
        Me.colClientName.OptionsColumn.AllowEdit = False
        Me.colClientName.Visible = True
        Me.colClientName.VisibleIndex = 5
        Me.colClientName.Width = 350
        '
        'colRFC
        '
        Me.colRFC.Caption = "RFC"
        Me.colRFC.FieldName = "RFC"
        Me.colRFC.Name = "colRFC"
        Me.colRFC.OptionsColumn.AllowEdit = False
        Me.colRFC.Visible = True
        Me.colRFC.VisibleIndex = 6
        Me.colRFC.Width = 100
        '
        'colComprobanteTipo
        '
        Me.colComprobanteTipo.Caption = "Tipo"
        Me.colComprobanteTipo.FieldName = "ComprobanteTipo"
        Me.colComprobanteTipo.Name = "colComprobanteTipo"
        Me.colComprobanteTipo.OptionsColumn.AllowEdit = False
        Me.colComprobanteTipo.Visible = True
        Me.colComprobanteTipo.VisibleIndex = 7
        Me.colComprobanteTipo.Width = 100
        '
        'colOperationBookId
        '
        Me.colOperationBookId.Caption = "Libro"
        Me.colOperationBookId.FieldName = "OperationBookId"
        Me.colOperationBookId.Name = "colOperationBookId"
        Me.colOperationBookId.OptionsColumn.AllowEdit = False
        Me.colOperationBookId.Visible = True
        Me.colOperationBookId.VisibleIndex = 8
        Me.colOperationBookId.Width = 100
        '
        'colReferencia
        '
        Me.colReferencia.Caption = "Referencia"
        Me.colReferencia.FieldName = "Referencia"
        Me.colReferencia.Name = "colReferencia"
        Me.colReferencia.OptionsColumn.AllowEdit = False
        Me.colReferencia.Visible = True
        Me.colReferencia.VisibleIndex = 9
        Me.colReferencia.Width = 100
        '
        'colTotalDelPago
        '
        Me.colTotalDelPago.Caption = "Total del Pago"
        Me.colTotalDelPago.DisplayFormat.FormatString = "n2"
        Me.colTotalDelPago.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colTotalDelPago.FieldName = "TotalDelPago"
        Me.colTotalDelPago.Name = "colTotalDelPago"
        Me.colTotalDelPago.OptionsColumn.AllowEdit = False
        Me.colTotalDelPago.Visible = True
        Me.colTotalDelPago.VisibleIndex = 10
        Me.colTotalDelPago.Width = 100
        '
        'colGenerado
        '
        Me.colGenerado.Caption = "Generado"
        Me.colGenerado.FieldName = "Generado"
        Me.colGenerado.Name = "colGenerado"
        Me.colGenerado.OptionsColumn.AllowEdit = False
        Me.colGenerado.Visible = True
        Me.colGenerado.VisibleIndex = 2
        '
        'GeneralImageCollection
        '
        Me.GeneralImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.GeneralImageCollection.ImageStream = CType(resources.GetObject("GeneralImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralImageCollection.Images.SetKeyName(0, "LargeImage0")
        Me.GeneralImageCollection.Images.SetKeyName(1, "LargeImage1")
        Me.GeneralImageCollection.Images.SetKeyName(2, "LargeImage2")
        Me.GeneralImageCollection.InsertImage(Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.LargeImage3, "LargeImage3", GetType(Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources), 3)
        Me.GeneralImageCollection.Images.SetKeyName(3, "LargeImage3")
        Me.GeneralImageCollection.InsertImage(Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.LargeImage4, "LargeImage4", GetType(Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources), 4)
        Me.GeneralImageCollection.Images.SetKeyName(4, "LargeImage4")
        Me.GeneralImageCollection.InsertImage(Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.LargeImage5, "LargeImage5", GetType(Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources), 5)
        Me.GeneralImageCollection.Images.SetKeyName(5, "LargeImage5")
        Me.GeneralImageCollection.InsertImage(Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.LargeImage6, "LargeImage6", GetType(Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources), 6)
        Me.GeneralImageCollection.Images.SetKeyName(6, "LargeImage6")
        Me.GeneralImageCollection.Images.SetKeyName(7, "LargeImage7")
        Me.GeneralImageCollection.Images.SetKeyName(8, "LargeImage8")
        '
        'pgcMain
        '
        Me.pgcMain.Location = New System.Drawing.Point(437, 167)
        Me.pgcMain.MaxValue = 100
        Me.pgcMain.MinValue = 0
        Me.pgcMain.Name = "pgcMain"
        Me.pgcMain.ShowPorcentage = False
        Me.pgcMain.Size = New System.Drawing.Size(150, 150)
        Me.pgcMain.Step = 0
        Me.pgcMain.TabIndex = 5
        Me.pgcMain.Value = 0
        Me.pgcMain.Visible = False
        '
        'xFEC1140010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1025, 484)
        Me.Controls.Add(Me.pgcMain)
        Me.Name = "xFEC1140010"
        Me.Text = "Prepagos por Emitir"
        Me.Controls.SetChildIndex(Me.RibbonControl, 0)
        Me.Controls.SetChildIndex(Me.ClientPanel, 0)
        Me.Controls.SetChildIndex(Me.pgcMain, 0)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grcMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GeneralImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnEditPrepago As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnDeletePOSInvoice As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnGeneratePOSInvoice As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents XRibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents XRibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents grcMain As DevExpress.XtraGrid.GridControl
    Friend WithEvents grvMain As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GeneralImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents colOperationId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colComprobanteSerie As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colComprobanteFolio As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colComprobanteFecha As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colClientName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colRFC As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colComprobanteTipo As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colOperationBookId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colReferencia As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTotalDelPago As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents pgcMain As LORVAVEX.MINETRA.WinForms.XtraProgressControl
    Friend WithEvents btnPrintPOSInvoice As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colGenerado As DevExpress.XtraGrid.Columns.GridColumn

End Class
