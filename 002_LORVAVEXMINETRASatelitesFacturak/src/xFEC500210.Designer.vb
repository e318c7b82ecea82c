Partial Class xFEC500210
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Windows Form Designer generated code"

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC500210))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem16 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem17 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem18 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem19 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem10 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip11 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem20 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem11 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem22 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.LargeImage = New DevExpress.Utils.ImageCollection()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumnId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnNoControl = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnReferencia = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnSerie = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnFecha = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnRfc = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnRazon = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnCiudad = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnEstado = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnExpedidoEn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnSubtotal = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnIva = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnTotal = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnUsuario = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnHuesped = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnHabitacion = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnNameFile = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager()
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.bbtnNuevo = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.bbtnEditar = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.PrintPreviewBarLargeButtonItem = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.DeleteBarLargeButtonItem = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.AddendaBarLargeButtonItem = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarLargeButtonItem3 = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.bbtnImportMicrosPOS = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.bbtnImportNavision = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.bbtnPublicoGeneral = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.bbtnConsumos = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.bbtnBoletos = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.bbtnReFacturar = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.DividirBarLargeButtonItem = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.AgruparBarLargeButtonItem = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.bbtnCFD = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarLargeButtonItemPendientes = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarLargeButtonItem2 = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.SalirBarLargeButtonItem = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.Bar3 = New DevExpress.XtraBars.Bar()
        Me.BarStaticItem2 = New DevExpress.XtraBars.BarStaticItem()
        Me.sbpVersion = New DevExpress.XtraBars.BarStaticItem()
        Me.Filtro = New DevExpress.XtraBars.Bar()
        Me.bbtnAutoFilter = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.SmallImage = New DevExpress.Utils.ImageCollection()
        Me.bbtnImportOnQ = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.RepositoryItemProgressBar2 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.NavBarControl1 = New DevExpress.XtraNavBar.NavBarControl()
        Me.NavBarGroup1 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarGroupControlContainer1 = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.btnConsultar = New DevExpress.XtraEditors.SimpleButton()
        Me.chkcmbSerie = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbOperacionType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.NavBarItem1 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarGroupControlContainer2 = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.lblFoliosDisponibles = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.NavBarGroup2 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.XtraProgressControl1 = New LORVAVEX.MINETRA.WinForms.XtraProgressControl()
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel()
        Me.CachedRpt_Fctrk_CFDsListado1 = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado2 = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado3 = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado4 = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado5 = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado6 = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_CFDsListado()
        Dim BarLargeButtonItem1 As DevExpress.XtraBars.BarLargeButtonItem = New DevExpress.XtraBars.BarLargeButtonItem()
        CType(Me.LargeImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SmallImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NavBarControl1.SuspendLayout()
        Me.NavBarGroupControlContainer1.SuspendLayout()
        CType(Me.chkcmbSerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbOperacionType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NavBarGroupControlContainer2.SuspendLayout()
        Me.SuspendLayout()
        'BarLargeButtonItem1
        BarLargeButtonItem1.Id = 26
        BarLargeButtonItem1.Name = "BarLargeButtonItem1"
        'LargeImage
        Me.LargeImage.ImageSize = New System.Drawing.Size(32, 32)
        Me.LargeImage.ImageStream = CType(resources.GetObject("LargeImage.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImage.Images.SetKeyName(0, "DocumentsAdd_32x32.png")
        Me.LargeImage.Images.SetKeyName(1, "Documents Edit 2_32x32.png")
        Me.LargeImage.Images.SetKeyName(2, "Barcode Progress_32x32.png")
        Me.LargeImage.Images.SetKeyName(3, "SpreadSheet Progress_32x32.png")
        Me.LargeImage.Images.SetKeyName(4, "Table Row Add Before.png")
        Me.LargeImage.Images.SetKeyName(5, "Documents Search.png")
        Me.LargeImage.Images.SetKeyName(6, "Documents Delete.png")
        Me.LargeImage.Images.SetKeyName(7, "Send Email.png")
        Me.LargeImage.Images.SetKeyName(8, "XML Data Table 1.png")
        Me.LargeImage.Images.SetKeyName(9, "exit_32_hot.png")
        Me.LargeImage.Images.SetKeyName(10, "Barcode Reader.png")
        Me.LargeImage.Images.SetKeyName(11, "Contact 2 New.png")
        Me.LargeImage.Images.SetKeyName(12, "Loan Car.png")
        'PanelControl1
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(0, 176)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(1101, 33)
        Me.PanelControl1.TabIndex = 0
        Me.PanelControl1.Visible = False
        'PanelControl2
        Me.PanelControl2.Controls.Add(Me.GridControl1)
        Me.PanelControl2.Controls.Add(Me.NavBarControl1)
        Me.PanelControl2.Controls.Add(Me.XtraProgressControl1)
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl2.Location = New System.Drawing.Point(0, 209)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(1101, 232)
        Me.PanelControl2.TabIndex = 1
        'GridControl1
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(205, 2)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.MenuManager = Me.BarManager1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEdit1})
        Me.GridControl1.Size = New System.Drawing.Size(894, 228)
        Me.GridControl1.TabIndex = 1
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        'GridView1
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumnId, Me.GridColumnNoControl, Me.GridColumnReferencia, Me.GridColumnSerie, Me.GridColumnFecha, Me.GridColumnRfc, Me.GridColumnRazon, Me.GridColumnCiudad, Me.GridColumnEstado, Me.GridColumnExpedidoEn, Me.GridColumnSubtotal, Me.GridColumnIva, Me.GridColumnTotal, Me.GridColumnUsuario, Me.GridColumnHuesped, Me.GridColumnHabitacion, Me.GridColumnNameFile})
        Me.GridView1.CustomizationFormBounds = New System.Drawing.Rectangle(424, 261, 216, 178)
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.GroupPanelText = "Coloque la columna que desea agrupar"
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ColumnAutoWidth = False
        Me.GridView1.OptionsView.ShowFooter = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        'GridColumnId
        Me.GridColumnId.Caption = "Id"
        Me.GridColumnId.FieldName = "NUM_DOC"
        Me.GridColumnId.Name = "GridColumnId"
        Me.GridColumnId.OptionsColumn.AllowEdit = False
        Me.GridColumnId.OptionsColumn.AllowFocus = False
        Me.GridColumnId.OptionsColumn.ReadOnly = True
        Me.GridColumnId.Visible = True
        Me.GridColumnId.VisibleIndex = 0
        Me.GridColumnId.Width = 32
        'GridColumnNoControl
        Me.GridColumnNoControl.Caption = "NoControl"
        Me.GridColumnNoControl.FieldName = "NoControl"
        Me.GridColumnNoControl.Name = "GridColumnNoControl"
        Me.GridColumnNoControl.OptionsColumn.AllowEdit = False
        Me.GridColumnNoControl.OptionsColumn.AllowFocus = False
        Me.GridColumnNoControl.OptionsColumn.ReadOnly = True
        Me.GridColumnNoControl.Width = 100
        'GridColumnReferencia
        Me.GridColumnReferencia.Caption = "Referencia"
        Me.GridColumnReferencia.FieldName = "Referencia"
        Me.GridColumnReferencia.Name = "GridColumnReferencia"
        Me.GridColumnReferencia.OptionsColumn.AllowEdit = False
        Me.GridColumnReferencia.OptionsColumn.AllowFocus = False
        Me.GridColumnReferencia.OptionsColumn.ReadOnly = True
        Me.GridColumnReferencia.Visible = True
        Me.GridColumnReferencia.VisibleIndex = 1
        Me.GridColumnReferencia.Width = 150
        'GridColumnSerie
        Me.GridColumnSerie.Caption = "Serie"
        Me.GridColumnSerie.FieldName = "Serie"
        Me.GridColumnSerie.Name = "GridColumnSerie"
        Me.GridColumnSerie.OptionsColumn.AllowEdit = False
        Me.GridColumnSerie.OptionsColumn.AllowFocus = False
        Me.GridColumnSerie.OptionsColumn.ReadOnly = True
        Me.GridColumnSerie.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "Serie", "{0}")})
        Me.GridColumnSerie.Visible = True
        Me.GridColumnSerie.VisibleIndex = 2
        Me.GridColumnSerie.Width = 35
        'GridColumnFecha
        Me.GridColumnFecha.Caption = "F. Elaboracion"
        Me.GridColumnFecha.DisplayFormat.FormatString = "dd/MM/yyyy"
        Me.GridColumnFecha.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.GridColumnFecha.FieldName = "FHA_ALTA"
        Me.GridColumnFecha.Name = "GridColumnFecha"
        Me.GridColumnFecha.OptionsColumn.AllowEdit = False
        Me.GridColumnFecha.OptionsColumn.AllowFocus = False
        Me.GridColumnFecha.OptionsColumn.ReadOnly = True
        Me.GridColumnFecha.Visible = True
        Me.GridColumnFecha.VisibleIndex = 3
        'GridColumnRfc
        Me.GridColumnRfc.Caption = "RFC"
        Me.GridColumnRfc.FieldName = "RFC"
        Me.GridColumnRfc.Name = "GridColumnRfc"
        Me.GridColumnRfc.OptionsColumn.AllowEdit = False
        Me.GridColumnRfc.OptionsColumn.AllowFocus = False
        Me.GridColumnRfc.OptionsColumn.ReadOnly = True
        Me.GridColumnRfc.Visible = True
        Me.GridColumnRfc.VisibleIndex = 4
        Me.GridColumnRfc.Width = 100
        'GridColumnRazon
        Me.GridColumnRazon.Caption = "Razón Social"
        Me.GridColumnRazon.FieldName = "RazonSocial"
        Me.GridColumnRazon.Name = "GridColumnRazon"
        Me.GridColumnRazon.OptionsColumn.AllowEdit = False
        Me.GridColumnRazon.OptionsColumn.AllowFocus = False
        Me.GridColumnRazon.OptionsColumn.ReadOnly = True
        Me.GridColumnRazon.Visible = True
        Me.GridColumnRazon.VisibleIndex = 5
        Me.GridColumnRazon.Width = 200
        'GridColumnCiudad
        Me.GridColumnCiudad.Caption = "Ciudad"
        Me.GridColumnCiudad.FieldName = "Municipio"
        Me.GridColumnCiudad.Name = "GridColumnCiudad"
        Me.GridColumnCiudad.OptionsColumn.AllowEdit = False
        Me.GridColumnCiudad.OptionsColumn.AllowFocus = False
        Me.GridColumnCiudad.OptionsColumn.ReadOnly = True
        Me.GridColumnCiudad.Visible = True
        Me.GridColumnCiudad.VisibleIndex = 6
        Me.GridColumnCiudad.Width = 150
        'GridColumnEstado
        Me.GridColumnEstado.Caption = "Estado"
        Me.GridColumnEstado.FieldName = "Estado"
        Me.GridColumnEstado.Name = "GridColumnEstado"
        Me.GridColumnEstado.OptionsColumn.AllowEdit = False
        Me.GridColumnEstado.OptionsColumn.AllowFocus = False
        Me.GridColumnEstado.OptionsColumn.ReadOnly = True
        Me.GridColumnEstado.Visible = True
        Me.GridColumnEstado.VisibleIndex = 7
        Me.GridColumnEstado.Width = 150
        'GridColumnExpedidoEn
        Me.GridColumnExpedidoEn.Caption = "Lugar Expedicion"
        Me.GridColumnExpedidoEn.FieldName = "ExpedidoEn"
        Me.GridColumnExpedidoEn.Name = "GridColumnExpedidoEn"
        Me.GridColumnExpedidoEn.OptionsColumn.AllowEdit = False
        Me.GridColumnExpedidoEn.OptionsColumn.AllowFocus = False
        Me.GridColumnExpedidoEn.OptionsColumn.ReadOnly = True
        Me.GridColumnExpedidoEn.Visible = True
        Me.GridColumnExpedidoEn.VisibleIndex = 8
        Me.GridColumnExpedidoEn.Width = 150
        'GridColumnSubtotal
        Me.GridColumnSubtotal.Caption = "Subtotal"
        Me.GridColumnSubtotal.DisplayFormat.FormatString = "{0:c2}"
        Me.GridColumnSubtotal.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumnSubtotal.FieldName = "TOT_Importe"
        Me.GridColumnSubtotal.Name = "GridColumnSubtotal"
        Me.GridColumnSubtotal.OptionsColumn.AllowEdit = False
        Me.GridColumnSubtotal.OptionsColumn.AllowFocus = False
        Me.GridColumnSubtotal.OptionsColumn.ReadOnly = True
        Me.GridColumnSubtotal.Visible = True
        Me.GridColumnSubtotal.VisibleIndex = 9
        Me.GridColumnSubtotal.Width = 90
        'GridColumnIva
        Me.GridColumnIva.Caption = "IVA"
        Me.GridColumnIva.DisplayFormat.FormatString = "{0:c2}"
        Me.GridColumnIva.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumnIva.FieldName = "IVACalculado"
        Me.GridColumnIva.Name = "GridColumnIva"
        Me.GridColumnIva.OptionsColumn.AllowEdit = False
        Me.GridColumnIva.OptionsColumn.AllowFocus = False
        Me.GridColumnIva.OptionsColumn.ReadOnly = True
        Me.GridColumnIva.Visible = True
        Me.GridColumnIva.VisibleIndex = 10
        Me.GridColumnIva.Width = 90
        'GridColumnTotal
        Me.GridColumnTotal.Caption = "Total"
        Me.GridColumnTotal.DisplayFormat.FormatString = "{0:c2}"
        Me.GridColumnTotal.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumnTotal.FieldName = "TotalaPagar"
        Me.GridColumnTotal.Name = "GridColumnTotal"
        Me.GridColumnTotal.OptionsColumn.AllowEdit = False
        Me.GridColumnTotal.OptionsColumn.AllowFocus = False
        Me.GridColumnTotal.OptionsColumn.ReadOnly = True
        Me.GridColumnTotal.Visible = True
        Me.GridColumnTotal.VisibleIndex = 11
        Me.GridColumnTotal.Width = 90
        'GridColumnUsuario
        Me.GridColumnUsuario.Caption = "Usuario"
        Me.GridColumnUsuario.FieldName = "USUARIO"
        Me.GridColumnUsuario.Name = "GridColumnUsuario"
        Me.GridColumnUsuario.OptionsColumn.AllowEdit = False
        Me.GridColumnUsuario.OptionsColumn.AllowFocus = False
        Me.GridColumnUsuario.OptionsColumn.ReadOnly = True
        Me.GridColumnUsuario.Visible = True
        Me.GridColumnUsuario.VisibleIndex = 12
        Me.GridColumnUsuario.Width = 100
        'GridColumnHuesped
        Me.GridColumnHuesped.Caption = "Huesped"
        Me.GridColumnHuesped.FieldName = "Huesped"
        Me.GridColumnHuesped.Name = "GridColumnHuesped"
        Me.GridColumnHuesped.OptionsColumn.AllowEdit = False
        Me.GridColumnHuesped.OptionsColumn.AllowFocus = False
        Me.GridColumnHuesped.OptionsColumn.ReadOnly = True
        Me.GridColumnHuesped.Visible = True
        Me.GridColumnHuesped.VisibleIndex = 13
        Me.GridColumnHuesped.Width = 150
        'GridColumnHabitacion
        Me.GridColumnHabitacion.Caption = "Habitacion"
        Me.GridColumnHabitacion.FieldName = "Habitacion"
        Me.GridColumnHabitacion.Name = "GridColumnHabitacion"
        Me.GridColumnHabitacion.OptionsColumn.AllowEdit = False
        Me.GridColumnHabitacion.OptionsColumn.AllowFocus = False
        Me.GridColumnHabitacion.OptionsColumn.ReadOnly = True
        Me.GridColumnHabitacion.Visible = True
        Me.GridColumnHabitacion.VisibleIndex = 14
        Me.GridColumnHabitacion.Width = 90
        'GridColumnNameFile
        Me.GridColumnNameFile.Caption = "Usuario XML"
        Me.GridColumnNameFile.FieldName = "Observaciones9"
        Me.GridColumnNameFile.Name = "GridColumnNameFile"
        Me.GridColumnNameFile.OptionsColumn.AllowEdit = False
        Me.GridColumnNameFile.OptionsColumn.AllowFocus = False
        Me.GridColumnNameFile.OptionsColumn.ReadOnly = True
        Me.GridColumnNameFile.Visible = True
        Me.GridColumnNameFile.VisibleIndex = 15
        Me.GridColumnNameFile.Width = 100
        'BarManager1
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2, Me.Bar3, Me.Filtro})
        Me.BarManager1.Categories.AddRange(New DevExpress.XtraBars.BarManagerCategory() {New DevExpress.XtraBars.BarManagerCategory("Opciones", New System.Guid("c77fa364-63a0-47b2-9e40-637f6e129614"))})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.SmallImage
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbtnNuevo, Me.bbtnEditar, Me.bbtnCFD, Me.bbtnImportOnQ, Me.BarStaticItem1, Me.BarStaticItem2, Me.sbpVersion, Me.AddendaBarLargeButtonItem, Me.PrintPreviewBarLargeButtonItem, Me.bbtnAutoFilter, Me.DeleteBarLargeButtonItem, Me.BarLargeButtonItemPendientes, Me.bbtnImportMicrosPOS, Me.bbtnImportNavision, Me.SalirBarLargeButtonItem, Me.bbtnPublicoGeneral, Me.bbtnBoletos, Me.bbtnConsumos, BarLargeButtonItem1, Me.bbtnReFacturar, Me.BarButtonItem1, Me.BarLargeButtonItem2, Me.DividirBarLargeButtonItem, Me.AgruparBarLargeButtonItem, Me.BarButtonItem2, Me.BarLargeButtonItem3})
        Me.BarManager1.LargeImages = Me.LargeImage
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 34
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemProgressBar1, Me.RepositoryItemProgressBar2})
        Me.BarManager1.StatusBar = Me.Bar3
        'Bar2
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbtnNuevo), New DevExpress.XtraBars.LinkPersistInfo(Me.bbtnEditar), New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarLargeButtonItem), New DevExpress.XtraBars.LinkPersistInfo(Me.DeleteBarLargeButtonItem), New DevExpress.XtraBars.LinkPersistInfo(Me.AddendaBarLargeButtonItem), New DevExpress.XtraBars.LinkPersistInfo(Me.BarLargeButtonItem3), New DevExpress.XtraBars.LinkPersistInfo(Me.bbtnImportMicrosPOS, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbtnImportNavision), New DevExpress.XtraBars.LinkPersistInfo(Me.bbtnPublicoGeneral, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbtnConsumos), New DevExpress.XtraBars.LinkPersistInfo(Me.bbtnBoletos), New DevExpress.XtraBars.LinkPersistInfo(Me.bbtnReFacturar, True), New DevExpress.XtraBars.LinkPersistInfo(Me.DividirBarLargeButtonItem), New DevExpress.XtraBars.LinkPersistInfo(Me.AgruparBarLargeButtonItem), New DevExpress.XtraBars.LinkPersistInfo(Me.bbtnCFD, True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarLargeButtonItemPendientes, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.Standard), New DevExpress.XtraBars.LinkPersistInfo(Me.BarLargeButtonItem2), New DevExpress.XtraBars.LinkPersistInfo(Me.SalirBarLargeButtonItem, True)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Main menu"
        'bbtnNuevo
        Me.bbtnNuevo.Caption = "Nuevo"
        Me.bbtnNuevo.CategoryGuid = New System.Guid("c77fa364-63a0-47b2-9e40-637f6e129614")
        Me.bbtnNuevo.Enabled = False
        Me.bbtnNuevo.Id = 0
        Me.bbtnNuevo.ImageOptions.ImageIndex = 0
        Me.bbtnNuevo.ImageOptions.LargeImageIndex = 0
        Me.bbtnNuevo.Name = "bbtnNuevo"
        ToolTipTitleItem1.Text = "Nuevo"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Mediante esta opcion usted podra capturar una nueva prefactura."
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "ProveedorEjemplo"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.bbtnNuevo.SuperTip = SuperToolTip1
        'bbtnEditar
        Me.bbtnEditar.Caption = "Editar"
        Me.bbtnEditar.CategoryGuid = New System.Guid("c77fa364-63a0-47b2-9e40-637f6e129614")
        Me.bbtnEditar.Id = 3
        Me.bbtnEditar.ImageOptions.LargeImageIndex = 1
        Me.bbtnEditar.Name = "bbtnEditar"
        ToolTipTitleItem3.Text = "Editar Factura"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Permite editar la factura seleccionada."
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = "ProveedorEjemplo"
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.Items.Add(ToolTipTitleItem4)
        Me.bbtnEditar.SuperTip = SuperToolTip2
        'PrintPreviewBarLargeButtonItem
        Me.PrintPreviewBarLargeButtonItem.Caption = "Vista Previa"
        Me.PrintPreviewBarLargeButtonItem.Id = 14
        Me.PrintPreviewBarLargeButtonItem.ImageOptions.LargeImageIndex = 5
        Me.PrintPreviewBarLargeButtonItem.Name = "PrintPreviewBarLargeButtonItem"
        ToolTipTitleItem5.Text = "Vista Previa"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Visualización de la prefactura antes de generar el CFD/CFDi."
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = "ProveedorEjemplo"
        SuperToolTip3.Items.Add(ToolTipTitleItem5)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipTitleItem6)
        Me.PrintPreviewBarLargeButtonItem.SuperTip = SuperToolTip3
        'DeleteBarLargeButtonItem
        Me.DeleteBarLargeButtonItem.Caption = "Eliminar"
        Me.DeleteBarLargeButtonItem.Id = 16
        Me.DeleteBarLargeButtonItem.ImageOptions.LargeImageIndex = 6
        Me.DeleteBarLargeButtonItem.Name = "DeleteBarLargeButtonItem"
        ToolTipTitleItem7.Text = "Eliminar Prefactura"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Opción para eliminar el registro seleccionado del listado."
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "ProveedorEjemplo"
        SuperToolTip4.Items.Add(ToolTipTitleItem7)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.Items.Add(ToolTipTitleItem8)
        Me.DeleteBarLargeButtonItem.SuperTip = SuperToolTip4
        'AddendaBarLargeButtonItem
        Me.AddendaBarLargeButtonItem.Caption = "Addenda"
        Me.AddendaBarLargeButtonItem.Enabled = False
        Me.AddendaBarLargeButtonItem.Id = 13
        Me.AddendaBarLargeButtonItem.ImageOptions.LargeImageIndex = 4
        Me.AddendaBarLargeButtonItem.Name = "AddendaBarLargeButtonItem"
        ToolTipTitleItem9.Text = "Addenda"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Edita los datos extras que se utilizaran para generar la addenda de este comprobante" & _
            "."
        ToolTipTitleItem10.LeftIndent = 6
        ToolTipTitleItem10.Text = "ProveedorEjemplo"
        SuperToolTip5.Items.Add(ToolTipTitleItem9)
        SuperToolTip5.Items.Add(ToolTipItem5)
        SuperToolTip5.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip5.Items.Add(ToolTipTitleItem10)
        Me.AddendaBarLargeButtonItem.SuperTip = SuperToolTip5
        'BarLargeButtonItem3
        Me.BarLargeButtonItem3.Caption = "Relacionar " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Anticipos"
        Me.BarLargeButtonItem3.Id = 33
        Me.BarLargeButtonItem3.ImageOptions.LargeImageIndex = 11
        Me.BarLargeButtonItem3.Name = "BarLargeButtonItem3"
        'bbtnImportMicrosPOS
        Me.bbtnImportMicrosPOS.Caption = "Importar Archivo"
        Me.bbtnImportMicrosPOS.Enabled = False
        Me.bbtnImportMicrosPOS.Id = 19
        Me.bbtnImportMicrosPOS.ImageOptions.LargeImageIndex = 3
        Me.bbtnImportMicrosPOS.Name = "bbtnImportMicrosPOS"
        ToolTipTitleItem11.Text = "Importar Archivos"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Opción para importar los archivos del sistema micros."
        ToolTipTitleItem12.LeftIndent = 6
        ToolTipTitleItem12.Text = "ProveedorEjemplo"
        SuperToolTip6.Items.Add(ToolTipTitleItem11)
        SuperToolTip6.Items.Add(ToolTipItem6)
        SuperToolTip6.Items.Add(ToolTipTitleItem12)
        Me.bbtnImportMicrosPOS.SuperTip = SuperToolTip6
        Me.bbtnImportMicrosPOS.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        'bbtnImportNavision
        Me.bbtnImportNavision.Caption = "Importar XML"
        Me.bbtnImportNavision.Id = 20
        Me.bbtnImportNavision.ImageOptions.LargeImageIndex = 8
        Me.bbtnImportNavision.Name = "bbtnImportNavision"
        ToolTipTitleItem13.Text = "Importar XML"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Opción para importar archivos XML provenientes de Navision."
        ToolTipTitleItem14.LeftIndent = 6
        ToolTipTitleItem14.Text = "ProveedorEjemplo"
        SuperToolTip7.Items.Add(ToolTipTitleItem13)
        SuperToolTip7.Items.Add(ToolTipItem7)
        SuperToolTip7.Items.Add(ToolTipTitleItem14)
        Me.bbtnImportNavision.SuperTip = SuperToolTip7
        Me.bbtnImportNavision.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        'bbtnPublicoGeneral
        Me.bbtnPublicoGeneral.Caption = " Publico " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "General"
        Me.bbtnPublicoGeneral.Id = 22
        Me.bbtnPublicoGeneral.ImageOptions.LargeImageIndex = 11
        Me.bbtnPublicoGeneral.Name = "bbtnPublicoGeneral"
        Me.bbtnPublicoGeneral.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        'bbtnConsumos
        Me.bbtnConsumos.Caption = "Consumos " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  de AYB"
        Me.bbtnConsumos.Id = 24
        Me.bbtnConsumos.ImageOptions.LargeImageIndex = 10
        Me.bbtnConsumos.Name = "bbtnConsumos"
        Me.bbtnConsumos.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        'bbtnBoletos
        Me.bbtnBoletos.Caption = "   Boletos de " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Estacionamiento"
        Me.bbtnBoletos.Id = 23
        Me.bbtnBoletos.ImageOptions.LargeImageIndex = 12
        Me.bbtnBoletos.Name = "bbtnBoletos"
        Me.bbtnBoletos.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        'bbtnReFacturar
        Me.bbtnReFacturar.Caption = "Re Facturar"
        Me.bbtnReFacturar.Id = 27
        Me.bbtnReFacturar.ImageOptions.LargeImageIndex = 1
        Me.bbtnReFacturar.Name = "bbtnReFacturar"
        'DividirBarLargeButtonItem
        Me.DividirBarLargeButtonItem.Caption = "   Dividir " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pre-Factura"
        Me.DividirBarLargeButtonItem.Id = 30
        Me.DividirBarLargeButtonItem.ImageOptions.DisabledLargeImageIndex = 0
        Me.DividirBarLargeButtonItem.ImageOptions.LargeImageIndex = 0
        Me.DividirBarLargeButtonItem.Name = "DividirBarLargeButtonItem"
        'AgruparBarLargeButtonItem
        Me.AgruparBarLargeButtonItem.Caption = "   Agrupar " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pre-Factura"
        Me.AgruparBarLargeButtonItem.Id = 31
        Me.AgruparBarLargeButtonItem.ImageOptions.DisabledLargeImageIndex = 4
        Me.AgruparBarLargeButtonItem.ImageOptions.LargeImageIndex = 4
        Me.AgruparBarLargeButtonItem.Name = "AgruparBarLargeButtonItem"
        'bbtnCFD
        Me.bbtnCFD.Caption = "Generar" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Factura"
        Me.bbtnCFD.Id = 6
        Me.bbtnCFD.ImageOptions.LargeImageIndex = 2
        Me.bbtnCFD.Name = "bbtnCFD"
        ToolTipTitleItem15.Text = "Genera CFD/CFDi"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Proceso para la generación de la factura electrónica o CFD/CFDi. Importante: Tene" & _
            "r todos los datos llenos a la hora de generar la factura."
        ToolTipTitleItem16.LeftIndent = 6
        ToolTipTitleItem16.Text = "ProveedorEjemplo"
        SuperToolTip8.Items.Add(ToolTipTitleItem15)
        SuperToolTip8.Items.Add(ToolTipItem8)
        SuperToolTip8.Items.Add(ToolTipTitleItem16)
        Me.bbtnCFD.SuperTip = SuperToolTip8
        'BarLargeButtonItemPendientes
        Me.BarLargeButtonItemPendientes.Caption = "Pendientes " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  x Enviar"
        Me.BarLargeButtonItemPendientes.Id = 17
        Me.BarLargeButtonItemPendientes.ImageOptions.DisabledLargeImageIndex = 7
        Me.BarLargeButtonItemPendientes.ImageOptions.LargeImageIndex = 7
        Me.BarLargeButtonItemPendientes.Name = "BarLargeButtonItemPendientes"
        ToolTipTitleItem17.Text = "Facturas pendientes por enviar"
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "Módulo de facturas electrónicas que no han sido enviadas al correo electrónico."
        ToolTipTitleItem18.LeftIndent = 6
        ToolTipTitleItem18.Text = "ProveedorEjemplo"
        SuperToolTip9.Items.Add(ToolTipTitleItem17)
        SuperToolTip9.Items.Add(ToolTipItem9)
        SuperToolTip9.Items.Add(ToolTipTitleItem18)
        Me.BarLargeButtonItemPendientes.SuperTip = SuperToolTip9
        'BarLargeButtonItem2
        Me.BarLargeButtonItem2.Caption = "Facturas " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Emitidas"
        Me.BarLargeButtonItem2.Id = 29
        Me.BarLargeButtonItem2.ImageOptions.DisabledLargeImageIndex = 7
        Me.BarLargeButtonItem2.ImageOptions.LargeImageIndex = 7
        Me.BarLargeButtonItem2.Name = "BarLargeButtonItem2"
        'SalirBarLargeButtonItem
        Me.SalirBarLargeButtonItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.SalirBarLargeButtonItem.Caption = "Salir"
        Me.SalirBarLargeButtonItem.Id = 21
        Me.SalirBarLargeButtonItem.ImageOptions.LargeImageIndex = 9
        Me.SalirBarLargeButtonItem.Name = "SalirBarLargeButtonItem"
        'Bar3
        Me.Bar3.BarName = "Status bar"
        Me.Bar3.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem2), New DevExpress.XtraBars.LinkPersistInfo(Me.sbpVersion)})
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.Text = "Status bar"
        'BarStaticItem2
        Me.BarStaticItem2.Caption = "xFEC50__0210"
        Me.BarStaticItem2.Id = 11
        Me.BarStaticItem2.Name = "BarStaticItem2"
        'sbpVersion
        Me.sbpVersion.Caption = "v2.0.0"
        Me.sbpVersion.Id = 12
        Me.sbpVersion.Name = "sbpVersion"
        'Filtro
        Me.Filtro.BarName = "Filtro"
        Me.Filtro.DockCol = 0
        Me.Filtro.DockRow = 1
        Me.Filtro.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Filtro.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbtnAutoFilter)})
        Me.Filtro.OptionsBar.AllowQuickCustomization = False
        Me.Filtro.OptionsBar.UseWholeRow = True
        Me.Filtro.Text = "Filtro"
        'bbtnAutoFilter
        Me.bbtnAutoFilter.Caption = "Filtro"
        Me.bbtnAutoFilter.Id = 15
        Me.bbtnAutoFilter.ImageOptions.ImageIndex = 3
        Me.bbtnAutoFilter.Name = "bbtnAutoFilter"
        ToolTipTitleItem19.Text = "Filtro"
        ToolTipItem10.LeftIndent = 6
        ToolTipItem10.Text = "Activa/Desactiva el auto-filtrado"
        SuperToolTip10.Items.Add(ToolTipTitleItem19)
        SuperToolTip10.Items.Add(ToolTipItem10)
        Me.bbtnAutoFilter.SuperTip = SuperToolTip10
        'barDockControlTop
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(1101, 176)
        'barDockControlBottom
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 441)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1101, 23)
        'barDockControlLeft
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 176)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 265)
        'barDockControlRight
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1101, 176)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 265)
        'SmallImage
        Me.SmallImage.ImageStream = CType(resources.GetObject("SmallImage.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.SmallImage.Images.SetKeyName(0, "DocumentsAdd_16x16.png")
        Me.SmallImage.Images.SetKeyName(1, "Documents Edit 2_16x16.png")
        Me.SmallImage.Images.SetKeyName(2, "Symbol Search_16x16.png")
        Me.SmallImage.Images.SetKeyName(3, "FilterStart_16x16.png")
        'bbtnImportOnQ
        Me.bbtnImportOnQ.Caption = "Importar CSV"
        Me.bbtnImportOnQ.Enabled = False
        Me.bbtnImportOnQ.Id = 7
        Me.bbtnImportOnQ.ImageOptions.LargeImageIndex = 3
        Me.bbtnImportOnQ.Name = "bbtnImportOnQ"
        ToolTipTitleItem20.Text = "Importar CSV"
        ToolTipItem11.LeftIndent = 6
        ToolTipItem11.Text = "Importa archivos excel con extensión csv, para la interfaz de OnQ."
        ToolTipTitleItem22.LeftIndent = 6
        ToolTipTitleItem22.Text = "ProveedorEjemplo"
        SuperToolTip11.Items.Add(ToolTipTitleItem20)
        SuperToolTip11.Items.Add(ToolTipItem11)
        SuperToolTip11.Items.Add(ToolTipTitleItem22)
        Me.bbtnImportOnQ.SuperTip = SuperToolTip11
        Me.bbtnImportOnQ.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        'BarStaticItem1
        Me.BarStaticItem1.Caption = "[1/1]"
        Me.BarStaticItem1.Id = 9
        Me.BarStaticItem1.Name = "BarStaticItem1"
        'BarButtonItem1
        Me.BarButtonItem1.Caption = "BarButtonItem1"
        Me.BarButtonItem1.Id = 28
        Me.BarButtonItem1.Name = "BarButtonItem1"
        'BarButtonItem2
        Me.BarButtonItem2.Caption = "Anticipos"
        Me.BarButtonItem2.Id = 32
        Me.BarButtonItem2.ImageOptions.LargeImageIndex = 11
        Me.BarButtonItem2.Name = "BarButtonItem2"
        'RepositoryItemProgressBar1
        Me.RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
        Me.RepositoryItemProgressBar1.Step = 1
        'RepositoryItemProgressBar2
        Me.RepositoryItemProgressBar2.Name = "RepositoryItemProgressBar2"
        'RepositoryItemCheckEdit1
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        'NavBarControl1
        Me.NavBarControl1.ActiveGroup = Me.NavBarGroup1
        Me.NavBarControl1.ContentButtonHint = Nothing
        Me.NavBarControl1.Controls.Add(Me.NavBarGroupControlContainer1)
        Me.NavBarControl1.Controls.Add(Me.NavBarGroupControlContainer2)
        Me.NavBarControl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.NavBarControl1.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.NavBarGroup1, Me.NavBarGroup2})
        Me.NavBarControl1.Items.AddRange(New DevExpress.XtraNavBar.NavBarItem() {Me.NavBarItem1})
        Me.NavBarControl1.Location = New System.Drawing.Point(2, 2)
        Me.NavBarControl1.Name = "NavBarControl1"
        Me.NavBarControl1.OptionsNavPane.ExpandedWidth = 203
        Me.NavBarControl1.Size = New System.Drawing.Size(203, 228)
        Me.NavBarControl1.TabIndex = 0
        Me.NavBarControl1.Text = "NavBarControl1"
        Me.NavBarControl1.Visible = False
        'NavBarGroup1
        Me.NavBarGroup1.Caption = "Busqueda/Filtro"
        Me.NavBarGroup1.ControlContainer = Me.NavBarGroupControlContainer1
        Me.NavBarGroup1.Expanded = True
        Me.NavBarGroup1.GroupClientHeight = 99
        Me.NavBarGroup1.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.NavBarGroup1.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem1)})
        Me.NavBarGroup1.Name = "NavBarGroup1"
        'NavBarGroupControlContainer1
        Me.NavBarGroupControlContainer1.Controls.Add(Me.btnConsultar)
        Me.NavBarGroupControlContainer1.Controls.Add(Me.chkcmbSerie)
        Me.NavBarGroupControlContainer1.Controls.Add(Me.LabelControl2)
        Me.NavBarGroupControlContainer1.Controls.Add(Me.cmbOperacionType)
        Me.NavBarGroupControlContainer1.Controls.Add(Me.LabelControl1)
        Me.NavBarGroupControlContainer1.Name = "NavBarGroupControlContainer1"
        Me.NavBarGroupControlContainer1.Size = New System.Drawing.Size(195, 95)
        Me.NavBarGroupControlContainer1.TabIndex = 0
        'btnConsultar
        Me.btnConsultar.ImageOptions.ImageIndex = 2
        Me.btnConsultar.ImageOptions.ImageList = Me.SmallImage
        Me.btnConsultar.Location = New System.Drawing.Point(70, 64)
        Me.btnConsultar.Name = "btnConsultar"
        Me.btnConsultar.Size = New System.Drawing.Size(118, 23)
        Me.btnConsultar.TabIndex = 5
        Me.btnConsultar.Text = "Consultar"
        'chkcmbSerie
        Me.chkcmbSerie.EditValue = ""
        Me.chkcmbSerie.Location = New System.Drawing.Point(70, 38)
        Me.chkcmbSerie.MenuManager = Me.BarManager1
        Me.chkcmbSerie.Name = "chkcmbSerie"
        Me.chkcmbSerie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.chkcmbSerie.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "MTYP"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "MTYF"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "MTYS")})
        Me.chkcmbSerie.Size = New System.Drawing.Size(118, 20)
        Me.chkcmbSerie.TabIndex = 4
        'LabelControl2
        Me.LabelControl2.Location = New System.Drawing.Point(8, 41)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(31, 13)
        Me.LabelControl2.TabIndex = 3
        Me.LabelControl2.Text = "Serie :"
        'cmbOperacionType
        Me.cmbOperacionType.Location = New System.Drawing.Point(70, 13)
        Me.cmbOperacionType.MenuManager = Me.BarManager1
        Me.cmbOperacionType.Name = "cmbOperacionType"
        Me.cmbOperacionType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbOperacionType.Size = New System.Drawing.Size(119, 20)
        Me.cmbOperacionType.TabIndex = 2
        'LabelControl1
        Me.LabelControl1.Location = New System.Drawing.Point(8, 16)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(56, 13)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Operacion :"
        'NavBarItem1
        Me.NavBarItem1.Caption = "NavBarItem1"
        Me.NavBarItem1.Name = "NavBarItem1"
        'NavBarGroupControlContainer2
        Me.NavBarGroupControlContainer2.Controls.Add(Me.lblFoliosDisponibles)
        Me.NavBarGroupControlContainer2.Controls.Add(Me.LabelControl3)
        Me.NavBarGroupControlContainer2.Name = "NavBarGroupControlContainer2"
        Me.NavBarGroupControlContainer2.Size = New System.Drawing.Size(195, 44)
        Me.NavBarGroupControlContainer2.TabIndex = 1
        'lblFoliosDisponibles
        Me.lblFoliosDisponibles.Appearance.BackColor = System.Drawing.Color.White
        Me.lblFoliosDisponibles.Appearance.Options.UseBackColor = True
        Me.lblFoliosDisponibles.Appearance.Options.UseTextOptions = True
        Me.lblFoliosDisponibles.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblFoliosDisponibles.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblFoliosDisponibles.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        Me.lblFoliosDisponibles.Location = New System.Drawing.Point(104, 11)
        Me.lblFoliosDisponibles.Name = "lblFoliosDisponibles"
        Me.lblFoliosDisponibles.Size = New System.Drawing.Size(84, 21)
        Me.lblFoliosDisponibles.TabIndex = 1
        Me.lblFoliosDisponibles.ToolTip = "Folios Disponibles en la ultima Serie seleccionada."
        Me.lblFoliosDisponibles.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        'LabelControl3
        Me.LabelControl3.Location = New System.Drawing.Point(8, 15)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(90, 13)
        Me.LabelControl3.TabIndex = 0
        Me.LabelControl3.Text = "Folios Disponibles :"
        'NavBarGroup2
        Me.NavBarGroup2.Caption = "Estatus"
        Me.NavBarGroup2.ControlContainer = Me.NavBarGroupControlContainer2
        Me.NavBarGroup2.Expanded = True
        Me.NavBarGroup2.GroupClientHeight = 48
        Me.NavBarGroup2.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.NavBarGroup2.Name = "NavBarGroup2"
        Me.NavBarGroup2.NavigationPaneVisible = False
        'XtraProgressControl1
        Me.XtraProgressControl1.Location = New System.Drawing.Point(336, 15)
        Me.XtraProgressControl1.MaxValue = 100
        Me.XtraProgressControl1.MinValue = 0
        Me.XtraProgressControl1.Name = "XtraProgressControl1"
        Me.XtraProgressControl1.ShowPorcentage = False
        Me.XtraProgressControl1.Size = New System.Drawing.Size(150, 150)
        Me.XtraProgressControl1.Step = 0
        Me.XtraProgressControl1.TabIndex = 2
        Me.XtraProgressControl1.Value = 0
        Me.XtraProgressControl1.Visible = False
        'DefaultLookAndFeel1
        Me.DefaultLookAndFeel1.LookAndFeel.SkinName = "DevExpress Style"
        'xFEC500210
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1101, 464)
        Me.Controls.Add(Me.PanelControl2)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.IconOptions.LargeImage = CType(resources.GetObject("xFEC500210.IconOptions.LargeImage"), System.Drawing.Image)
        Me.Name = "xFEC500210"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pendientes por Emitir "
        CType(Me.LargeImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SmallImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NavBarControl1.ResumeLayout(False)
        Me.NavBarGroupControlContainer1.ResumeLayout(False)
        Me.NavBarGroupControlContainer1.PerformLayout()
        CType(Me.chkcmbSerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbOperacionType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NavBarGroupControlContainer2.ResumeLayout(False)
        Me.NavBarGroupControlContainer2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
