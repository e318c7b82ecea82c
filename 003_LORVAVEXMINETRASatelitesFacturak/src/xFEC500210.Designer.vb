Partial Class xFEC500210
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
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
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem17 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem18 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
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
        Dim SuperToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem19 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem10 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip11 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem20 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem11 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem21 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.imagecollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.Grid = New DevExpress.XtraGrid.GridControl()
        Me.GridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.Mark = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Turno = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Folio = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Serie = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.NumRecibos = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Percontrato = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Transferir = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.IdFacturaTrk = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Usualta = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Fechanf = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Usucancel = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Fechacancel = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Usutransfiere = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.BarEstatus = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarImportar = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarExportar = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarModificar = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarEditar = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarVerPDFs = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarExportarPDFxFCE = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarImportarConsultados = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarcancelaCFDI = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarImprimirCFDI = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarImprimirLista = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarCerrar = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarEliminar = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarDocumentoNuevo = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarCFDI = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarBuscar = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarVerBuscador = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarInternetSAT = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarButton1 = New DevExpress.XtraBars.BarStaticItem()
        Me.Bar3 = New DevExpress.XtraBars.Bar()
        Me.BarMenu = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.BarAyuda = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarValidar = New DevExpress.XtraBars.BarStaticItem()
        Me.BarEducacion = New DevExpress.XtraBars.BarButtonItem()
        Me.BarCFDITimbre = New DevExpress.XtraBars.BarButtonItem()
        Me.RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.RepositoryItemProgressBar2 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.DockLeft = New DevExpress.XtraNavBar.NavBarControl()
        Me.NavBarGroup1 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.DockCenter = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.ALLEmisorOrReceptor = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.ALLEmisor = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.NavBarItem1 = New DevExpress.XtraNavBar.NavBarItem()
        Me.DockRight = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.NavBarGroup2 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.XtraProgressControl1 = New Global.LORVAVEX.MINETRA.WinForms.XtraProgressControl()
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.CachedRpt_Fctrk_CFDsListado1 = New CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado2 = New CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado3 = New CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado4 = New CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado5 = New CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado6 = New CachedRpt_Fctrk_CFDsListado()
        Dim BarLargeButtonItem1 As DevExpress.XtraBars.BarLargeButtonItem = New DevExpress.XtraBars.BarLargeButtonItem()
        CType(Me.imagecollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DockLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockLeft.SuspendLayout()
        Me.DockCenter.SuspendLayout()
        CType(Me.ALLEmisorOrReceptor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ALLEmisor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockRight.SuspendLayout()
        Me.SuspendLayout()
        '
        'BarLargeButtonItem1
        '
        BarLargeButtonItem1.Id = 26
        BarLargeButtonItem1.Name = "BarLargeButtonItem1"
        '
        'Imagecollection
        '
        Me.imagecollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.imagecollection.ImageStream = CType(resources.GetObject("Imagecollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imagecollection.Images.SetKeyName(0, "accept_16x16.gif")
        Me.imagecollection.Images.SetKeyName(1, "2013-02-19_10-34-56_768x768.png")
        Me.imagecollection.Images.SetKeyName(2, "arrow_refresh_32.png")
        Me.imagecollection.Images.SetKeyName(3, "coins_24.png")
        Me.imagecollection.Images.SetKeyName(4, "back-3_32.png")
        Me.imagecollection.Images.SetKeyName(5, "delete-file_32.png")
        Me.imagecollection.Images.SetKeyName(6, "science_32.png")
        Me.imagecollection.Images.SetKeyName(7, "add_nota_credito_32.png")
        Me.imagecollection.Images.SetKeyName(8, "document_add_32.png")
        Me.imagecollection.Images.SetKeyName(9, "edit_32.png")
        Me.imagecollection.Images.SetKeyName(10, "iconos-35.png")
        Me.imagecollection.Images.SetKeyName(11, "iconos-22.png")
        Me.imagecollection.Images.SetKeyName(12, "delete_x_32.png")
        '
        'PanelControl2
        '
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl2.Location = New System.Drawing.Point(0, 184)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(1101, 33)
        Me.PanelControl2.TabIndex = 0
        Me.PanelControl2.Visible = False
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.XtraProgressControl1)
        Me.PanelControl1.Controls.Add(Me.Grid)
        Me.PanelControl1.Controls.Add(Me.DockLeft)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl1.Location = New System.Drawing.Point(0, 217)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(1101, 222)
        Me.PanelControl1.TabIndex = 1
        '
        'Grid
        '
        Me.Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grid.Location = New System.Drawing.Point(205, 2)
        Me.Grid.MainView = Me.GridView
        Me.Grid.MenuManager = Me.BarManager1
        Me.Grid.Name = "Grid"
        Me.Grid.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemProgressBar1})
        Me.Grid.Size = New System.Drawing.Size(894, 218)
        Me.Grid.TabIndex = 1
        Me.Grid.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView})
        '
        'GridView
        '
        Me.GridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.Mark, Me.Turno, Me.Folio, Me.Serie, Me.NumRecibos, Me.Percontrato, Me.Transferir, Me.IdFacturaTrk, Me.Usualta, Me.Fechanf, Me.Usucancel, Me.Fechacancel, Me.Usutransfiere, Me.GridColumn1, Me.GridColumn2, Me.GridColumn3, Me.GridColumn4})
        Me.GridView.CustomizationFormBounds = New System.Drawing.Rectangle(424, 261, 216, 178)
        Me.GridView.GridControl = Me.Grid
        Me.GridView.GroupPanelText = "Arrastre aquí una columna para agrupar la información"
        Me.GridView.Name = "GridView"
        Me.GridView.OptionsView.ColumnAutoWidth = False
        Me.GridView.OptionsView.ShowFooter = True
        Me.GridView.OptionsView.ShowGroupPanel = False
        '
        'Mark
        '
        Me.Mark.Caption = " "
        Me.Mark.FieldName = " "
        Me.Mark.Name = "Mark"
        Me.Mark.OptionsColumn.AllowEdit = False
        Me.Mark.OptionsColumn.AllowFocus = False
        Me.Mark.OptionsColumn.ReadOnly = True
        Me.Mark.Visible = True
        Me.Mark.VisibleIndex = 0
        Me.Mark.Width = 32
        '
        'Turno
        '
        Me.Turno.Caption = "RFCEMISOR"
        Me.Turno.FieldName = "RFCEMISOR"
        Me.Turno.Name = "Turno"
        Me.Turno.OptionsColumn.AllowEdit = False
        Me.Turno.OptionsColumn.AllowFocus = False
        Me.Turno.OptionsColumn.ReadOnly = True
        Me.Turno.Width = 100
        '
        'Folio
        '
        Me.Folio.Caption = "Rfc"
        Me.Folio.FieldName = "Rfc"
        Me.Folio.Name = "Folio"
        Me.Folio.OptionsColumn.AllowEdit = False
        Me.Folio.OptionsColumn.AllowFocus = False
        Me.Folio.OptionsColumn.ReadOnly = True
        Me.Folio.Visible = True
        Me.Folio.VisibleIndex = 1
        Me.Folio.Width = 150
        '
        'Serie
        '
        Me.Serie.Caption = "TURNO"
        Me.Serie.FieldName = "TURNO"
        Me.Serie.Name = "Serie"
        Me.Serie.OptionsColumn.AllowEdit = False
        Me.Serie.OptionsColumn.AllowFocus = False
        Me.Serie.OptionsColumn.ReadOnly = True
        Me.Serie.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "TURNO", "Total={0:0}")})
        Me.Serie.Visible = True
        Me.Serie.VisibleIndex = 2
        Me.Serie.Width = 35
        '
        'NumRecibos
        '
        Me.NumRecibos.Caption = "Folio"
        Me.NumRecibos.DisplayFormat.FormatString = "0.00"
        Me.NumRecibos.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.NumRecibos.FieldName = "Folio"
        Me.NumRecibos.Name = "NumRecibos"
        Me.NumRecibos.OptionsColumn.AllowEdit = False
        Me.NumRecibos.OptionsColumn.AllowFocus = False
        Me.NumRecibos.OptionsColumn.ReadOnly = True
        Me.NumRecibos.Visible = True
        Me.NumRecibos.VisibleIndex = 3
        '
        'Percontrato
        '
        Me.Percontrato.Caption = "Importe"
        Me.Percontrato.FieldName = "Importe"
        Me.Percontrato.Name = "Percontrato"
        Me.Percontrato.OptionsColumn.AllowEdit = False
        Me.Percontrato.OptionsColumn.AllowFocus = False
        Me.Percontrato.OptionsColumn.ReadOnly = True
        Me.Percontrato.Visible = True
        Me.Percontrato.VisibleIndex = 4
        Me.Percontrato.Width = 100
        '
        'Transferir
        '
        Me.Transferir.Caption = "NumOperacion"
        Me.Transferir.FieldName = "NumOperacion"
        Me.Transferir.Name = "Transferir"
        Me.Transferir.OptionsColumn.AllowEdit = False
        Me.Transferir.OptionsColumn.AllowFocus = False
        Me.Transferir.OptionsColumn.ReadOnly = True
        Me.Transferir.Visible = True
        Me.Transferir.VisibleIndex = 5
        Me.Transferir.Width = 200
        '
        'IdFacturaTrk
        '
        Me.IdFacturaTrk.Caption = "Nombre"
        Me.IdFacturaTrk.FieldName = "Nombre"
        Me.IdFacturaTrk.Name = "IdFacturaTrk"
        Me.IdFacturaTrk.OptionsColumn.AllowEdit = False
        Me.IdFacturaTrk.OptionsColumn.AllowFocus = False
        Me.IdFacturaTrk.OptionsColumn.ReadOnly = True
        Me.IdFacturaTrk.Visible = True
        Me.IdFacturaTrk.VisibleIndex = 6
        Me.IdFacturaTrk.Width = 150
        '
        'Usualta
        '
        Me.Usualta.Caption = "Ciudad"
        Me.Usualta.FieldName = "Ciudad"
        Me.Usualta.Name = "Usualta"
        Me.Usualta.OptionsColumn.AllowEdit = False
        Me.Usualta.OptionsColumn.AllowFocus = False
        Me.Usualta.OptionsColumn.ReadOnly = True
        Me.Usualta.Visible = True
        Me.Usualta.VisibleIndex = 7
        Me.Usualta.Width = 150
        '
        'Fechanf
        '
        Me.Fechanf.Caption = "Pais"
        Me.Fechanf.FieldName = "DescPais"
        Me.Fechanf.Name = "Fechanf"
        Me.Fechanf.OptionsColumn.AllowEdit = False
        Me.Fechanf.OptionsColumn.AllowFocus = False
        Me.Fechanf.OptionsColumn.ReadOnly = True
        Me.Fechanf.Visible = True
        Me.Fechanf.VisibleIndex = 8
        Me.Fechanf.Width = 150
        '
        'Usucancel
        '
        Me.Usucancel.Caption = "DescRegimen"
        Me.Usucancel.DisplayFormat.FormatString = "0.00"
        Me.Usucancel.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.Usucancel.FieldName = "DescRegimen"
        Me.Usucancel.Name = "Usucancel"
        Me.Usucancel.OptionsColumn.AllowEdit = False
        Me.Usucancel.OptionsColumn.AllowFocus = False
        Me.Usucancel.OptionsColumn.ReadOnly = True
        Me.Usucancel.Visible = True
        Me.Usucancel.VisibleIndex = 9
        Me.Usucancel.Width = 90
        '
        'Fechacancel
        '
        Me.Fechacancel.Caption = "DescMedio"
        Me.Fechacancel.DisplayFormat.FormatString = "0.00"
        Me.Fechacancel.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.Fechacancel.FieldName = "DescMedio"
        Me.Fechacancel.Name = "Fechacancel"
        Me.Fechacancel.OptionsColumn.AllowEdit = False
        Me.Fechacancel.OptionsColumn.AllowFocus = False
        Me.Fechacancel.OptionsColumn.ReadOnly = True
        Me.Fechacancel.Visible = True
        Me.Fechacancel.VisibleIndex = 10
        Me.Fechacancel.Width = 90
        '
        'Usutransfiere
        '
        Me.Usutransfiere.Caption = "TipoOperacion"
        Me.Usutransfiere.DisplayFormat.FormatString = "0.00"
        Me.Usutransfiere.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.Usutransfiere.FieldName = "TipoOperacion"
        Me.Usutransfiere.Name = "Usutransfiere"
        Me.Usutransfiere.OptionsColumn.AllowEdit = False
        Me.Usutransfiere.OptionsColumn.AllowFocus = False
        Me.Usutransfiere.OptionsColumn.ReadOnly = True
        Me.Usutransfiere.Visible = True
        Me.Usutransfiere.VisibleIndex = 11
        Me.Usutransfiere.Width = 90
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "Columna1"
        Me.GridColumn1.FieldName = "GridColumn1"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.OptionsColumn.AllowEdit = False
        Me.GridColumn1.OptionsColumn.AllowFocus = False
        Me.GridColumn1.OptionsColumn.ReadOnly = True
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 12
        Me.GridColumn1.Width = 100
        '
        'GridColumn2
        '
        Me.GridColumn2.Caption = "GridColumn2"
        Me.GridColumn2.FieldName = "GridColumn2"
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.OptionsColumn.AllowEdit = False
        Me.GridColumn2.OptionsColumn.AllowFocus = False
        Me.GridColumn2.OptionsColumn.ReadOnly = True
        Me.GridColumn2.Visible = True
        Me.GridColumn2.VisibleIndex = 13
        Me.GridColumn2.Width = 150
        '
        'GridColumn3
        '
        Me.GridColumn3.Caption = "GridColumn3"
        Me.GridColumn3.FieldName = "GridColumn3"
        Me.GridColumn3.Name = "GridColumn3"
        Me.GridColumn3.OptionsColumn.AllowEdit = False
        Me.GridColumn3.OptionsColumn.AllowFocus = False
        Me.GridColumn3.OptionsColumn.ReadOnly = True
        Me.GridColumn3.Visible = True
        Me.GridColumn3.VisibleIndex = 14
        Me.GridColumn3.Width = 90
        '
        'GridColumn4
        '
        Me.GridColumn4.Caption = "Columna4"
        Me.GridColumn4.FieldName = "GridColumn4"
        Me.GridColumn4.Name = "GridColumn4"
        Me.GridColumn4.OptionsColumn.AllowEdit = False
        Me.GridColumn4.OptionsColumn.AllowFocus = False
        Me.GridColumn4.OptionsColumn.ReadOnly = True
        Me.GridColumn4.Visible = True
        Me.GridColumn4.VisibleIndex = 15
        Me.GridColumn4.Width = 100
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1, Me.Bar2, Me.Bar3})
        Me.BarManager1.Categories.AddRange(New DevExpress.XtraBars.BarManagerCategory() {New DevExpress.XtraBars.BarManagerCategory("Lorvavex", New System.Guid("cacd1588-9978-411d-9207-f08cbae46359"))})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.BarImageCollection1
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarEstatus, Me.BarImportar, Me.BarCFDI, Me.BarAyuda, Me.BarValidar, Me.BarStaticItem1, Me.BarButton1, Me.BarEditar, Me.BarExportar, Me.BarMenu, Me.BarModificar, Me.BarBuscar, Me.BarExportarPDFxFCE, Me.BarImportarConsultados, Me.BarInternetSAT, Me.BarcancelaCFDI, Me.BarImprimirLista, Me.BarImprimirCFDI, BarLargeButtonItem1, Me.BarCerrar, Me.BarEducacion, Me.BarVerBuscador, Me.BarEliminar, Me.BarDocumentoNuevo, Me.BarCFDITimbre, Me.BarVerPDFs})
        Me.BarManager1.LargeImages = Me.imagecollection
        Me.BarManager1.MainMenu = Me.Bar1
        Me.BarManager1.MaxItemId = 34
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemProgressBar1, Me.RepositoryItemProgressBar2})
        Me.BarManager1.StatusBar = Me.Bar2
        '
        'Bar1
        '
        Me.Bar1.BarName = "Lorvavex"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarEstatus), New DevExpress.XtraBars.LinkPersistInfo(Me.BarImportar), New DevExpress.XtraBars.LinkPersistInfo(Me.BarExportar), New DevExpress.XtraBars.LinkPersistInfo(Me.BarModificar), New DevExpress.XtraBars.LinkPersistInfo(Me.BarEditar), New DevExpress.XtraBars.LinkPersistInfo(Me.BarVerPDFs), New DevExpress.XtraBars.LinkPersistInfo(Me.BarExportarPDFxFCE, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarImportarConsultados), New DevExpress.XtraBars.LinkPersistInfo(Me.BarcancelaCFDI, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarImprimirCFDI), New DevExpress.XtraBars.LinkPersistInfo(Me.BarImprimirLista), New DevExpress.XtraBars.LinkPersistInfo(Me.BarCerrar, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarEliminar), New DevExpress.XtraBars.LinkPersistInfo(Me.BarDocumentoNuevo), New DevExpress.XtraBars.LinkPersistInfo(Me.BarCFDI, True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarBuscar, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.Standard), New DevExpress.XtraBars.LinkPersistInfo(Me.BarVerBuscador), New DevExpress.XtraBars.LinkPersistInfo(Me.BarInternetSAT, True)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.MultiLine = True
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Lorvavex"
        '
        'BarEstatus
        '
        Me.BarEstatus.Caption = "Datos del Filtro"
        Me.BarEstatus.CategoryGuid = New System.Guid("cacd1588-9978-411d-9207-f08cbae46359")
        Me.BarEstatus.Enabled = False
        Me.BarEstatus.Id = 0
        Me.BarEstatus.ImageOptions.ImageIndex = 0
        Me.BarEstatus.ImageOptions.LargeImageIndex = 0
        Me.BarEstatus.Name = "BarEstatus"
        ToolTipTitleItem1.Text = "Datos del Filtro"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Aqui se mostaran los criterios del filtro que se llevo acabo para la consulta de" &
    " facturas, recepciones, recibos de honorarios y cartas de porte."
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "<href=NOAyuda>Ayuda</href>"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.BarEstatus.SuperTip = SuperToolTip1
        '
        'BarImportar
        '
        Me.BarImportar.Caption = "Actualizar"
        Me.BarImportar.CategoryGuid = New System.Guid("cacd1588-9978-411d-9207-f08cbae46359")
        Me.BarImportar.Id = 3
        Me.BarImportar.ImageOptions.LargeImageIndex = 1
        Me.BarImportar.Name = "BarImportar"
        ToolTipTitleItem3.Text = "Actualizar"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Al dar click volvera a ejecutar el proceso de busqueda de facturas."
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = "<href=NOAyuda>Ayuda</href>"
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.Items.Add(ToolTipTitleItem4)
        Me.BarImportar.SuperTip = SuperToolTip2
        '
        'BarExportar
        '
        Me.BarExportar.Caption = "Exportar a Excel"
        Me.BarExportar.Id = 14
        Me.BarExportar.ImageOptions.LargeImageIndex = 5
        Me.BarExportar.Name = "BarExportar"
        ToolTipTitleItem5.Text = "Exportar a Excel"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Al dar click exporta toda la informacion a Excel."
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = "<href=NOAyuda>Ayuda</href>"
        SuperToolTip3.Items.Add(ToolTipTitleItem5)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipTitleItem6)
        Me.BarExportar.SuperTip = SuperToolTip3
        '
        'BarModificar
        '
        Me.BarModificar.Caption = "Mostrar Filtros"
        Me.BarModificar.Id = 16
        Me.BarModificar.ImageOptions.LargeImageIndex = 6
        Me.BarModificar.Name = "BarModificar"
        ToolTipTitleItem17.Text = "Mostrar Filtros"
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "Muestra los criterios para la selección de los datos que despliegan en el catálog" &
    "o de recibos."
        ToolTipTitleItem18.LeftIndent = 6
        ToolTipTitleItem18.Text = "<href=NOAyuda>Ayuda</href>"
        SuperToolTip9.Items.Add(ToolTipTitleItem17)
        SuperToolTip9.Items.Add(ToolTipItem9)
        SuperToolTip9.Items.Add(ToolTipTitleItem18)
        Me.BarModificar.SuperTip = SuperToolTip9
        '
        'BarEditar
        '
        Me.BarEditar.Caption = "Ver Factura"
        Me.BarEditar.Enabled = False
        Me.BarEditar.Id = 13
        Me.BarEditar.ImageOptions.LargeImageIndex = 4
        Me.BarEditar.Name = "BarEditar"
        ToolTipTitleItem7.Text = "Ver Factura"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Permite dar mantenimiento (Modificar) a los datos de una factura siempre y cuando" &
    " esta no este previamente timbrada."
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "<href=NOAyuda>Ayuda</href>"
        SuperToolTip4.Items.Add(ToolTipTitleItem7)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip4.Items.Add(ToolTipTitleItem8)
        Me.BarEditar.SuperTip = SuperToolTip4
        '
        'BarVerPDFs
        '
        Me.BarVerPDFs.Caption = "Ver PDF Generados"
        Me.BarVerPDFs.Id = 33
        Me.BarVerPDFs.ImageOptions.LargeImageIndex = 11
        Me.BarVerPDFs.Name = "BarVerPDFs"
        '
        'BarExportarPDFxFCE
        '
        Me.BarExportarPDFxFCE.Caption = "Descargar Recibos"
        Me.BarExportarPDFxFCE.Enabled = False
        Me.BarExportarPDFxFCE.Id = 19
        Me.BarExportarPDFxFCE.ImageOptions.LargeImageIndex = 3
        Me.BarExportarPDFxFCE.Name = "BarExportarPDFxFCE"
        ToolTipTitleItem9.Text = "Descargar Recibos"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Al dar click descargara todos los Recibos que se encuentren Timbrados."
        ToolTipTitleItem10.LeftIndent = 6
        ToolTipTitleItem10.Text = "<href=NOAyuda>Ayuda</href>"
        SuperToolTip5.Items.Add(ToolTipTitleItem9)
        SuperToolTip5.Items.Add(ToolTipItem5)
        SuperToolTip5.Items.Add(ToolTipTitleItem10)
        Me.BarExportarPDFxFCE.SuperTip = SuperToolTip5
        Me.BarExportarPDFxFCE.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarImportarConsultados
        '
        Me.BarImportarConsultados.Caption = "Bajar Recibos del SAT"
        Me.BarImportarConsultados.Id = 20
        Me.BarImportarConsultados.ImageOptions.LargeImageIndex = 8
        Me.BarImportarConsultados.Name = "BarImportarConsultados"
        ToolTipTitleItem11.Text = "Bajar Recibos del SAT"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Al abrir esta opción  solicitara un periodo de fechas, una vez seleccionado las f" &
    "echas al dar en aceptar bajar los Recibos que esten registradas en el SAT por el" &
    " periodo indicado."
        ToolTipTitleItem12.LeftIndent = 6
        ToolTipTitleItem12.Text = "<href=NOAyuda>Ayuda</href>"
        SuperToolTip6.Items.Add(ToolTipTitleItem11)
        SuperToolTip6.Items.Add(ToolTipItem6)
        SuperToolTip6.Items.Add(ToolTipTitleItem12)
        Me.BarImportarConsultados.SuperTip = SuperToolTip6
        Me.BarImportarConsultados.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarcancelaCFDI
        '
        Me.BarcancelaCFDI.Caption = "Cancelar Recibos"
        Me.BarcancelaCFDI.Id = 22
        Me.BarcancelaCFDI.ImageOptions.LargeImageIndex = 11
        Me.BarcancelaCFDI.Name = "BarcancelaCFDI"
        Me.BarcancelaCFDI.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarImprimirCFDI
        '
        Me.BarImprimirCFDI.Caption = "Imprimir Recibos"
        Me.BarImprimirCFDI.Id = 24
        Me.BarImprimirCFDI.ImageOptions.LargeImageIndex = 10
        Me.BarImprimirCFDI.Name = "BarImprimirCFDI"
        Me.BarImprimirCFDI.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarImprimirLista
        '
        Me.BarImprimirLista.Caption = "Imprimir Listado"
        Me.BarImprimirLista.Id = 23
        Me.BarImprimirLista.ImageOptions.LargeImageIndex = 12
        Me.BarImprimirLista.Name = "BarImprimirLista"
        Me.BarImprimirLista.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarCerrar
        '
        Me.BarCerrar.Caption = "Cerrar"
        Me.BarCerrar.Id = 27
        Me.BarCerrar.ImageOptions.LargeImageIndex = 1
        Me.BarCerrar.Name = "BarCerrar"
        '
        'BarEliminar
        '
        Me.BarEliminar.Caption = "Eliminar"
        Me.BarEliminar.Id = 30
        Me.BarEliminar.ImageOptions.DisabledLargeImageIndex = 0
        Me.BarEliminar.ImageOptions.LargeImageIndex = 0
        Me.BarEliminar.Name = "BarEliminar"
        '
        'BarDocumentoNuevo
        '
        Me.BarDocumentoNuevo.Caption = "Crear una Nueva"
        Me.BarDocumentoNuevo.Id = 31
        Me.BarDocumentoNuevo.ImageOptions.DisabledLargeImageIndex = 4
        Me.BarDocumentoNuevo.ImageOptions.LargeImageIndex = 4
        Me.BarDocumentoNuevo.Name = "BarDocumentoNuevo"
        '
        'BarCFDI
        '
        Me.BarCFDI.Caption = "Nuevo Recibo"
        Me.BarCFDI.Id = 6
        Me.BarCFDI.ImageOptions.LargeImageIndex = 2
        Me.BarCFDI.Name = "BarCFDI"
        ToolTipTitleItem13.Text = "Nuevo Recibo"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Al dar click aparecera una pantalla en la cual se capturara y podra generar las f" &
    "acturas."
        ToolTipTitleItem14.LeftIndent = 6
        ToolTipTitleItem14.Text = "<href=NOAyuda>Ayuda</href>"
        SuperToolTip7.Items.Add(ToolTipTitleItem13)
        SuperToolTip7.Items.Add(ToolTipItem7)
        SuperToolTip7.Items.Add(ToolTipTitleItem14)
        Me.BarCFDI.SuperTip = SuperToolTip7
        '
        'BarBuscar
        '
        Me.BarBuscar.Caption = "Buscar"
        Me.BarBuscar.Id = 17
        Me.BarBuscar.ImageOptions.DisabledLargeImageIndex = 7
        Me.BarBuscar.ImageOptions.LargeImageIndex = 7
        Me.BarBuscar.Name = "BarBuscar"
        ToolTipTitleItem15.Text = "Buscar"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Al dar click aparecerá una pantalla la cual te ayudara a filtrar la información ó" &
    " ver datos de una factura ó grupo de ellas."
        ToolTipTitleItem16.LeftIndent = 6
        ToolTipTitleItem16.Text = "<href=NOAyuda>Ayuda</href>"
        SuperToolTip8.Items.Add(ToolTipTitleItem15)
        SuperToolTip8.Items.Add(ToolTipItem8)
        SuperToolTip8.Items.Add(ToolTipTitleItem16)
        Me.BarBuscar.SuperTip = SuperToolTip8
        '
        'BarVerBuscador
        '
        Me.BarVerBuscador.Caption = "Ocultar Filtros"
        Me.BarVerBuscador.Id = 29
        Me.BarVerBuscador.ImageOptions.DisabledLargeImageIndex = 7
        Me.BarVerBuscador.ImageOptions.LargeImageIndex = 7
        Me.BarVerBuscador.Name = "BarVerBuscador"
        '
        'BarInternetSAT
        '
        Me.BarInternetSAT.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarInternetSAT.Caption = "Internet - SAT"
        Me.BarInternetSAT.Id = 21
        Me.BarInternetSAT.ImageOptions.LargeImageIndex = 9
        Me.BarInternetSAT.Name = "BarInternetSAT"
        '
        'Bar2
        '
        Me.Bar2.BarName = "Status Bar"
        Me.Bar2.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButton1)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Status Bar"
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.Caption = "."
        Me.BarStaticItem1.Id = 11
        Me.BarStaticItem1.Name = "BarStaticItem1"
        '
        'BarButton1
        '
        Me.BarButton1.Caption = "Lorvavex"
        Me.BarButton1.Id = 12
        Me.BarButton1.Name = "BarButton1"
        '
        'Bar3
        '
        Me.Bar3.BarName = "Menu"
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 1
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarMenu)})
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.Text = "Menu"
        '
        'BarMenu
        '
        Me.BarMenu.Caption = "Menu"
        Me.BarMenu.Id = 15
        Me.BarMenu.ImageOptions.ImageIndex = 3
        Me.BarMenu.Name = "BarMenu"
        ToolTipTitleItem19.Text = "Menu"
        ToolTipItem10.LeftIndent = 6
        ToolTipItem10.Text = "Menu de opciones del sistema."
        SuperToolTip10.Items.Add(ToolTipTitleItem19)
        SuperToolTip10.Items.Add(ToolTipItem10)
        Me.BarMenu.SuperTip = SuperToolTip10
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(1101, 184)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 439)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1101, 25)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 184)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 255)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1101, 184)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 255)
        '
        'BarImageCollection1
        '
        Me.BarImageCollection1.ImageStream = CType(resources.GetObject("BarImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.BarImageCollection1.Images.SetKeyName(0, "fatcow-hosting-icons-32x32-arrow_refresh.png")
        Me.BarImageCollection1.Images.SetKeyName(1, "fatcow-hosting-icons-32x32-arrow_merge.png")
        Me.BarImageCollection1.Images.SetKeyName(2, "fatcow-hosting-icons-32x32-arrow_out.png")
        Me.BarImageCollection1.Images.SetKeyName(3, "fatcow-hosting-icons-32x32-arrow_in.png")
        '
        'BarAyuda
        '
        Me.BarAyuda.Caption = "Ver PDFs"
        Me.BarAyuda.Enabled = False
        Me.BarAyuda.Id = 7
        Me.BarAyuda.ImageOptions.LargeImageIndex = 3
        Me.BarAyuda.Name = "BarAyuda"
        ToolTipTitleItem20.Text = "Ver PDFs"
        ToolTipItem11.LeftIndent = 6
        ToolTipItem11.Text = "Esta opcion descargara todos aquellos PDFs que son generados en el instante que l" &
    "a factura fue procesada, ya que algunos PDFs son generados cuando la factura fue" &
    " Recibo."
        ToolTipTitleItem21.LeftIndent = 6
        ToolTipTitleItem21.Text = "<href=NOAyuda>Ayuda</href>"
        SuperToolTip11.Items.Add(ToolTipTitleItem20)
        SuperToolTip11.Items.Add(ToolTipItem11)
        SuperToolTip11.Items.Add(ToolTipTitleItem21)
        Me.BarAyuda.SuperTip = SuperToolTip11
        Me.BarAyuda.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarValidar
        '
        Me.BarValidar.Caption = "Validar"
        Me.BarValidar.Id = 9
        Me.BarValidar.Name = "BarValidar"
        '
        'BarEducacion
        '
        Me.BarEducacion.Caption = "BarEducacion"
        Me.BarEducacion.Id = 28
        Me.BarEducacion.Name = "BarEducacion"
        '
        'BarCFDITimbre
        '
        Me.BarCFDITimbre.Caption = "Timbre CFDI"
        Me.BarCFDITimbre.Id = 32
        Me.BarCFDITimbre.ImageOptions.LargeImageIndex = 11
        Me.BarCFDITimbre.Name = "BarCFDITimbre"
        '
        'RepositoryItemProgressBar1
        '
        Me.RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
        Me.RepositoryItemProgressBar1.Step = 1
        '
        'RepositoryItemProgressBar2
        '
        Me.RepositoryItemProgressBar2.Name = "RepositoryItemProgressBar2"
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'DockLeft
        '
        Me.DockLeft.ActiveGroup = Me.NavBarGroup1
        Me.DockLeft.ContentButtonHint = Nothing
        Me.DockLeft.Controls.Add(Me.DockCenter)
        Me.DockLeft.Controls.Add(Me.DockRight)
        Me.DockLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.DockLeft.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.NavBarGroup1, Me.NavBarGroup2})
        Me.DockLeft.Items.AddRange(New DevExpress.XtraNavBar.NavBarItem() {Me.NavBarItem1})
        Me.DockLeft.Location = New System.Drawing.Point(2, 2)
        Me.DockLeft.Name = "DockLeft"
        Me.DockLeft.OptionsNavPane.ExpandedWidth = 203
        Me.DockLeft.Size = New System.Drawing.Size(203, 218)
        Me.DockLeft.TabIndex = 0
        Me.DockLeft.Text = "DockLeft"
        Me.DockLeft.Visible = False
        '
        'NavBarGroup1
        '
        Me.NavBarGroup1.Caption = "Filtros"
        Me.NavBarGroup1.ControlContainer = Me.DockCenter
        Me.NavBarGroup1.Expanded = True
        Me.NavBarGroup1.GroupClientHeight = 99
        Me.NavBarGroup1.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.NavBarGroup1.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem1)})
        Me.NavBarGroup1.Name = "NavBarGroup1"
        '
        'DockCenter
        '
        Me.DockCenter.Controls.Add(Me.SimpleButton1)
        Me.DockCenter.Controls.Add(Me.ALLEmisorOrReceptor)
        Me.DockCenter.Controls.Add(Me.LabelControl8)
        Me.DockCenter.Controls.Add(Me.ALLEmisor)
        Me.DockCenter.Controls.Add(Me.LabelControl11)
        Me.DockCenter.Name = "DockCenter"
        Me.DockCenter.Size = New System.Drawing.Size(195, 95)
        Me.DockCenter.TabIndex = 0
        '
        'SimpleButton1
        '
        Me.SimpleButton1.ImageOptions.ImageIndex = 2
        Me.SimpleButton1.ImageOptions.ImageList = Me.BarImageCollection1
        Me.SimpleButton1.Location = New System.Drawing.Point(70, 64)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(118, 23)
        Me.SimpleButton1.TabIndex = 5
        Me.SimpleButton1.Text = "Comprobantes"
        '
        'ALLEmisorOrReceptor
        '
        Me.ALLEmisorOrReceptor.EditValue = ""
        Me.ALLEmisorOrReceptor.Location = New System.Drawing.Point(70, 38)
        Me.ALLEmisorOrReceptor.MenuManager = Me.BarManager1
        Me.ALLEmisorOrReceptor.Name = "ALLEmisorOrReceptor"
        Me.ALLEmisorOrReceptor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ALLEmisorOrReceptor.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Emisores"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "SubEmisor"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Receptores")})
        Me.ALLEmisorOrReceptor.Size = New System.Drawing.Size(118, 20)
        Me.ALLEmisorOrReceptor.TabIndex = 4
        '
        'LabelControl8
        '
        Me.LabelControl8.Location = New System.Drawing.Point(8, 41)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(31, 13)
        Me.LabelControl8.TabIndex = 3
        Me.LabelControl8.Text = "Periodo"
        '
        'ALLEmisor
        '
        Me.ALLEmisor.Location = New System.Drawing.Point(70, 13)
        Me.ALLEmisor.MenuManager = Me.BarManager1
        Me.ALLEmisor.Name = "ALLEmisor"
        Me.ALLEmisor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ALLEmisor.Size = New System.Drawing.Size(119, 20)
        Me.ALLEmisor.TabIndex = 2
        '
        'LabelControl11
        '
        Me.LabelControl11.Location = New System.Drawing.Point(8, 16)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(56, 13)
        Me.LabelControl11.TabIndex = 0
        Me.LabelControl11.Text = "Fecha Desde"
        '
        'NavBarItem1
        '
        Me.NavBarItem1.Caption = "NavBarItem1"
        Me.NavBarItem1.Name = "NavBarItem1"
        '
        'DockRight
        '
        Me.DockRight.Controls.Add(Me.LabelControl10)
        Me.DockRight.Controls.Add(Me.LabelControl9)
        Me.DockRight.Name = "DockRight"
        Me.DockRight.Size = New System.Drawing.Size(195, 44)
        Me.DockRight.TabIndex = 1
        '
        'LabelControl10
        '
        Me.LabelControl10.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl10.Appearance.Options.UseBackColor = True
        Me.LabelControl10.Appearance.Options.UseTextOptions = True
        Me.LabelControl10.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LabelControl10.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl10.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        Me.LabelControl10.Location = New System.Drawing.Point(104, 11)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(84, 21)
        Me.LabelControl10.TabIndex = 1
        Me.LabelControl10.ToolTip = "Ver Calendario"
        Me.LabelControl10.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        '
        'LabelControl9
        '
        Me.LabelControl9.Location = New System.Drawing.Point(8, 15)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(90, 13)
        Me.LabelControl9.TabIndex = 0
        Me.LabelControl9.Text = "Fecha de Pago"
        '
        'NavBarGroup2
        '
        Me.NavBarGroup2.Caption = "Fechas"
        Me.NavBarGroup2.ControlContainer = Me.DockRight
        Me.NavBarGroup2.Expanded = True
        Me.NavBarGroup2.GroupClientHeight = 48
        Me.NavBarGroup2.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.NavBarGroup2.Name = "NavBarGroup2"
        Me.NavBarGroup2.NavigationPaneVisible = False
        '
        'XtraProgressControl1
        '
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
        '
        'xFEC500210
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1101, 464)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.PanelControl2)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "xFEC500210"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Recibos"
        CType(Me.imagecollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DockLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DockLeft.ResumeLayout(False)
        Me.DockCenter.ResumeLayout(False)
        Me.DockCenter.PerformLayout()
        CType(Me.ALLEmisorOrReceptor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ALLEmisor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DockRight.ResumeLayout(False)
        Me.DockRight.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
