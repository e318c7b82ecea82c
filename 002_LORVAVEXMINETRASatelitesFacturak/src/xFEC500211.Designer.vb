Partial Class xFEC500211
    Inherits LORVAVEX.MINETRA.WinForms.MinetraGeneralXtraForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC500211))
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
        Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.SmallImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.LargeImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.GeneralBarManager = New DevExpress.XtraBars.BarManager(Me.components)
        Me.ToolsBar = New DevExpress.XtraBars.Bar()
        Me.SaveBarLargeButtonItem = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.PreviewBarLargeButtonItem = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarLargeButtonItemRecalcular = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarStaticItemReferencia = New DevExpress.XtraBars.BarStaticItem()
        Me.ExitBarLargeButtonItem = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.TitleBarStaticItem = New DevExpress.XtraBars.BarStaticItem()
        Me.BarLargeButtonItem1 = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.FormTitleBarStaticItem = New DevExpress.XtraBars.BarStaticItem()
        Me.YearBarEditItem = New DevExpress.XtraBars.BarEditItem()
        Me.YearRepositoryItemSpinEdit = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.MonthBarEditItem = New DevExpress.XtraBars.BarEditItem()
        Me.MonthRepositoryItemComboBox = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.SearchBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.BarLargeButtonItem2 = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarLargeButtonItem3 = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarLargeButtonItem4 = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.ReportNameRepositoryItemTextEdit = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.GeneralXtraTabControl = New DevExpress.XtraTab.XtraTabControl()
        Me.GeneralXtraTabPage = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.TextEditCondicionesPago = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.TextEditFormaDePago = New DevExpress.XtraEditors.LookUpEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.TextEditeMail = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.TextEditObservaciones = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.TextEditMetodoDePago = New DevExpress.XtraEditors.LookUpEdit()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.TextEditOtrosCargos = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditGranTotal = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditPropina = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditISH = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditTotal = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditIVA = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditSubTotal = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemIVA = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem23 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem24 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemISH = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SimpleButtonGlobal = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton2 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.GridControlDetalles = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumnId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnSerie = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnClaveProducto = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnFecha = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnCantidad = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnDescripcion = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnClaveUnidad = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnObjetoImpuesto = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnValorUnitario = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnImporte = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnImprimePartidaCombo = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemLookUpEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.GridColumnGeneraISH = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnImprimePartida = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnMedida = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemComboBox1 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemCheckEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.UsoCFDILookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.TextEditPais = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditHabitc = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditMES = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditPeriodicidad = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditNumInterior = New DevExpress.XtraEditors.TextEdit()
        Me.XtraImportCFDGrid1 = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.XtraImportCFDGrid()
        Me.NumCtaPagoTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.DateEditFhaSalida = New DevExpress.XtraEditors.DateEdit()
        Me.DateEditFhaEntrada = New DevExpress.XtraEditors.DateEdit()
        Me.SimpleButtonCatalogoClientes = New DevExpress.XtraEditors.SimpleButton()
        Me.TextEditHuesped = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditCP = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditTelefono = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditEstado = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditMunicipio = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditNumExterior = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditCalle = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditColonia = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditNombreComercial = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditRazonSocial = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditRFC = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditSerie = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditFecha = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditANIO = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditRegimenFiscal = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditExportacion = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemFhaSalida = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.NumCtaPgoLayoutControlItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem25 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SimpleSeparator1 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.SimpleSeparator2 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.SimpleSeparator3 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.LayoutControlItem27 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ANIOLayoutControlItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ExportacionLayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem28 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.RegimenFiscalLayoutControlItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.UsoCFDI = New DevExpress.XtraLayout.LayoutControlItem()
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.CachedRpt_Fctrk_CFDsListado1 = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado2 = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado3 = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado4 = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado5 = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado6 = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_CFDsListado()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CachedRpt_Fctrk_CFDsListado7 = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_Retencion1 = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_Retencion()
        CType(Me.SmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GeneralBarManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.YearRepositoryItemSpinEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MonthRepositoryItemComboBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReportNameRepositoryItemTextEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GeneralXtraTabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GeneralXtraTabControl.SuspendLayout()
        Me.GeneralXtraTabPage.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.TextEditCondicionesPago.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditFormaDePago.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditeMail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditObservaciones.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditMetodoDePago.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.TextEditOtrosCargos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditGranTotal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditPropina.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditISH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditTotal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditIVA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditSubTotal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemIVA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemISH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.GridControlDetalles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.UsoCFDILookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditPais.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditHabitc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditMES.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditPeriodicidad.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditNumInterior.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumCtaPagoTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditFhaSalida.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditFhaSalida.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditFhaEntrada.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditFhaEntrada.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditHuesped.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditCP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditTelefono.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditEstado.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditMunicipio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditNumExterior.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditCalle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditColonia.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditNombreComercial.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditRazonSocial.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditRFC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditSerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditFecha.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditANIO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditRegimenFiscal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditExportacion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemFhaSalida, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumCtaPgoLayoutControlItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANIOLayoutControlItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ExportacionLayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RegimenFiscalLayoutControlItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UsoCFDI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusMinetraXtraStatusBar
        '
        Me.StatusMinetraXtraStatusBar.Location = New System.Drawing.Point(0, 586)
        Me.StatusMinetraXtraStatusBar.Version = "9.0.30729.1"
        '
        'SmallImageCollection
        '
        Me.SmallImageCollection.ImageStream = CType(resources.GetObject("SmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.SmallImageCollection.Images.SetKeyName(0, "Search.png")
        Me.SmallImageCollection.Images.SetKeyName(1, "Save 2.png")
        Me.SmallImageCollection.Images.SetKeyName(2, "Report Search.png")
        Me.SmallImageCollection.Images.SetKeyName(3, "exit_32_hot.png")
        Me.SmallImageCollection.Images.SetKeyName(4, "Save 2 Add.png")
        Me.SmallImageCollection.Images.SetKeyName(5, "Save 2 Check.png")
        Me.SmallImageCollection.Images.SetKeyName(6, "Perspective Save Cancel.png")
        Me.SmallImageCollection.Images.SetKeyName(7, "Rename.png")
        '
        'LargeImageCollection
        '
        Me.LargeImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.LargeImageCollection.ImageStream = CType(resources.GetObject("LargeImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImageCollection.Images.SetKeyName(0, "Report Edit 2.png")
        Me.LargeImageCollection.Images.SetKeyName(1, "Save 2.png")
        Me.LargeImageCollection.Images.SetKeyName(2, "Books 3 Add.png")
        Me.LargeImageCollection.Images.SetKeyName(3, "exit_32_hot.png")
        Me.LargeImageCollection.Images.SetKeyName(4, "Data 0 Sitemap.png")
        Me.LargeImageCollection.Images.SetKeyName(5, "Search-Engines.png")
        Me.LargeImageCollection.Images.SetKeyName(6, "ExcelIcon64.png")
        Me.LargeImageCollection.Images.SetKeyName(7, "Printer.png")
        Me.LargeImageCollection.Images.SetKeyName(8, "Printer Search.png")
        Me.LargeImageCollection.Images.SetKeyName(9, "Document 2 Add.png")
        Me.LargeImageCollection.Images.SetKeyName(10, "Document 2 Edit 2.png")
        Me.LargeImageCollection.Images.SetKeyName(11, "Security Security.png")
        Me.LargeImageCollection.Images.SetKeyName(12, "Security Delete.png")
        Me.LargeImageCollection.Images.SetKeyName(13, "add_24.png")
        Me.LargeImageCollection.Images.SetKeyName(14, "Documents Forward.png")
        Me.LargeImageCollection.Images.SetKeyName(15, "Documents Down.png")
        Me.LargeImageCollection.Images.SetKeyName(16, "Documents Search.png")
        '
        'GeneralBarManager
        '
        Me.GeneralBarManager.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.ToolsBar})
        Me.GeneralBarManager.DockControls.Add(Me.barDockControlTop)
        Me.GeneralBarManager.DockControls.Add(Me.barDockControlBottom)
        Me.GeneralBarManager.DockControls.Add(Me.barDockControlLeft)
        Me.GeneralBarManager.DockControls.Add(Me.barDockControlRight)
        Me.GeneralBarManager.Form = Me
        Me.GeneralBarManager.Images = Me.SmallImageCollection
        Me.GeneralBarManager.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.TitleBarStaticItem, Me.BarLargeButtonItem1, Me.FormTitleBarStaticItem, Me.ExitBarLargeButtonItem, Me.YearBarEditItem, Me.MonthBarEditItem, Me.SearchBarButtonItem, Me.SaveBarLargeButtonItem, Me.BarLargeButtonItem2, Me.BarLargeButtonItem3, Me.PreviewBarLargeButtonItem, Me.BarLargeButtonItemRecalcular, Me.BarLargeButtonItem4, Me.BarStaticItemReferencia})
        Me.GeneralBarManager.LargeImages = Me.LargeImageCollection
        Me.GeneralBarManager.MaxItemId = 34
        Me.GeneralBarManager.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.ReportNameRepositoryItemTextEdit, Me.YearRepositoryItemSpinEdit, Me.MonthRepositoryItemComboBox})
        '
        'ToolsBar
        '
        Me.ToolsBar.BarName = "Tools"
        Me.ToolsBar.DockCol = 0
        Me.ToolsBar.DockRow = 0
        Me.ToolsBar.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.ToolsBar.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.SaveBarLargeButtonItem), New DevExpress.XtraBars.LinkPersistInfo(Me.PreviewBarLargeButtonItem), New DevExpress.XtraBars.LinkPersistInfo(Me.BarLargeButtonItemRecalcular), New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItemReferencia), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.ExitBarLargeButtonItem, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu)})
        Me.ToolsBar.OptionsBar.AllowQuickCustomization = False
        Me.ToolsBar.OptionsBar.DrawDragBorder = False
        Me.ToolsBar.OptionsBar.UseWholeRow = True
        Me.ToolsBar.Text = "Tools"
        '
        'SaveBarLargeButtonItem
        '
        Me.SaveBarLargeButtonItem.Caption = "Guardar"
        Me.SaveBarLargeButtonItem.Id = 26
        Me.SaveBarLargeButtonItem.ImageOptions.DisabledImageIndex = 1
        Me.SaveBarLargeButtonItem.ImageOptions.ImageIndex = 1
        Me.SaveBarLargeButtonItem.Name = "SaveBarLargeButtonItem"
        ToolTipTitleItem1.Text = "Guardar"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Guarda la configuracion actual en la base de datos"
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "Northwind Soft"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.SaveBarLargeButtonItem.SuperTip = SuperToolTip1
        '
        'PreviewBarLargeButtonItem
        '
        Me.PreviewBarLargeButtonItem.Caption = "Vista Previa"
        Me.PreviewBarLargeButtonItem.Id = 29
        Me.PreviewBarLargeButtonItem.ImageOptions.ImageIndex = 2
        Me.PreviewBarLargeButtonItem.Name = "PreviewBarLargeButtonItem"
        ToolTipTitleItem3.Text = "Vista Previa"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Visualize la prefactura, con la información que tiene en pantalla."
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = "Northwind Soft"
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.Items.Add(ToolTipTitleItem4)
        Me.PreviewBarLargeButtonItem.SuperTip = SuperToolTip2
        '
        'BarLargeButtonItemRecalcular
        '
        Me.BarLargeButtonItemRecalcular.Caption = "Recalcular"
        Me.BarLargeButtonItemRecalcular.Id = 31
        Me.BarLargeButtonItemRecalcular.ImageOptions.ImageIndex = 8
        Me.BarLargeButtonItemRecalcular.Name = "BarLargeButtonItemRecalcular"
        Me.BarLargeButtonItemRecalcular.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarStaticItemReferencia
        '
        Me.BarStaticItemReferencia.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarStaticItemReferencia.Caption = "Referencia:99999"
        Me.BarStaticItemReferencia.Id = 33
        Me.BarStaticItemReferencia.Name = "BarStaticItemReferencia"
        '
        'ExitBarLargeButtonItem
        '
        Me.ExitBarLargeButtonItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.ExitBarLargeButtonItem.Caption = "Salir"
        Me.ExitBarLargeButtonItem.Id = 16
        Me.ExitBarLargeButtonItem.ImageOptions.ImageIndex = 3
        Me.ExitBarLargeButtonItem.Name = "ExitBarLargeButtonItem"
        ToolTipTitleItem5.Text = "Salir"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Salir de esta pantalla y regresar a la pantalla anterior."
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = "Northwind Soft"
        SuperToolTip3.Items.Add(ToolTipTitleItem5)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip3.Items.Add(ToolTipTitleItem6)
        Me.ExitBarLargeButtonItem.SuperTip = SuperToolTip3
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.GeneralBarManager
        Me.barDockControlTop.Size = New System.Drawing.Size(774, 31)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 613)
        Me.barDockControlBottom.Manager = Me.GeneralBarManager
        Me.barDockControlBottom.Size = New System.Drawing.Size(774, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 31)
        Me.barDockControlLeft.Manager = Me.GeneralBarManager
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 582)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(774, 31)
        Me.barDockControlRight.Manager = Me.GeneralBarManager
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 582)
        '
        'TitleBarStaticItem
        '
        Me.TitleBarStaticItem.Caption = "CONFIGURACION AVANZADA DE REPORTES"
        Me.TitleBarStaticItem.Id = 0
        Me.TitleBarStaticItem.ImageOptions.LargeImageIndex = 0
        Me.TitleBarStaticItem.ItemAppearance.Normal.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleBarStaticItem.ItemAppearance.Normal.Options.UseFont = True
        Me.TitleBarStaticItem.Name = "TitleBarStaticItem"
        Me.TitleBarStaticItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.TitleBarStaticItem.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'BarLargeButtonItem1
        '
        Me.BarLargeButtonItem1.Caption = "Prueba"
        Me.BarLargeButtonItem1.Id = 1
        Me.BarLargeButtonItem1.ImageOptions.LargeImageIndex = 0
        Me.BarLargeButtonItem1.Name = "BarLargeButtonItem1"
        '
        'FormTitleBarStaticItem
        '
        Me.FormTitleBarStaticItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.FormTitleBarStaticItem.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.FormTitleBarStaticItem.Caption = "Edición De Pre-Facturas"
        Me.FormTitleBarStaticItem.Id = 2
        Me.FormTitleBarStaticItem.ItemAppearance.Normal.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormTitleBarStaticItem.ItemAppearance.Normal.Options.UseFont = True
        Me.FormTitleBarStaticItem.Name = "FormTitleBarStaticItem"
        Me.FormTitleBarStaticItem.Size = New System.Drawing.Size(32, 0)
        Me.FormTitleBarStaticItem.TextAlignment = System.Drawing.StringAlignment.Center
        Me.FormTitleBarStaticItem.Width = 32
        '
        'YearBarEditItem
        '
        Me.YearBarEditItem.Caption = "Año:"
        Me.YearBarEditItem.Edit = Me.YearRepositoryItemSpinEdit
        Me.YearBarEditItem.EditWidth = 75
        Me.YearBarEditItem.Id = 21
        Me.YearBarEditItem.Name = "YearBarEditItem"
        Me.YearBarEditItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'YearRepositoryItemSpinEdit
        '
        Me.YearRepositoryItemSpinEdit.AutoHeight = False
        Me.YearRepositoryItemSpinEdit.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.YearRepositoryItemSpinEdit.Name = "YearRepositoryItemSpinEdit"
        '
        'MonthBarEditItem
        '
        Me.MonthBarEditItem.Caption = "Mes:"
        Me.MonthBarEditItem.Edit = Me.MonthRepositoryItemComboBox
        Me.MonthBarEditItem.EditWidth = 100
        Me.MonthBarEditItem.Id = 22
        Me.MonthBarEditItem.Name = "MonthBarEditItem"
        Me.MonthBarEditItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'MonthRepositoryItemComboBox
        '
        Me.MonthRepositoryItemComboBox.AutoHeight = False
        Me.MonthRepositoryItemComboBox.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.MonthRepositoryItemComboBox.Items.AddRange(New Object() {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"})
        Me.MonthRepositoryItemComboBox.Name = "MonthRepositoryItemComboBox"
        '
        'SearchBarButtonItem
        '
        Me.SearchBarButtonItem.Caption = "Buscar:"
        Me.SearchBarButtonItem.Id = 23
        Me.SearchBarButtonItem.ImageOptions.ImageIndex = 0
        Me.SearchBarButtonItem.Name = "SearchBarButtonItem"
        '
        'BarLargeButtonItem2
        '
        Me.BarLargeButtonItem2.Caption = "BarLargeButtonItem2"
        Me.BarLargeButtonItem2.Id = 27
        Me.BarLargeButtonItem2.Name = "BarLargeButtonItem2"
        '
        'BarLargeButtonItem3
        '
        Me.BarLargeButtonItem3.Caption = "Vista Previa"
        Me.BarLargeButtonItem3.Id = 28
        Me.BarLargeButtonItem3.Name = "BarLargeButtonItem3"
        '
        'BarLargeButtonItem4
        '
        Me.BarLargeButtonItem4.Caption = "BarLargeButtonItem4"
        Me.BarLargeButtonItem4.Id = 32
        Me.BarLargeButtonItem4.Name = "BarLargeButtonItem4"
        '
        'ReportNameRepositoryItemTextEdit
        '
        Me.ReportNameRepositoryItemTextEdit.AutoHeight = False
        Me.ReportNameRepositoryItemTextEdit.MaxLength = 50
        Me.ReportNameRepositoryItemTextEdit.Name = "ReportNameRepositoryItemTextEdit"
        '
        'GeneralXtraTabControl
        '
        Me.GeneralXtraTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GeneralXtraTabControl.Location = New System.Drawing.Point(0, 31)
        Me.GeneralXtraTabControl.Name = "GeneralXtraTabControl"
        Me.GeneralXtraTabControl.SelectedTabPage = Me.GeneralXtraTabPage
        Me.GeneralXtraTabControl.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[False]
        Me.GeneralXtraTabControl.Size = New System.Drawing.Size(774, 582)
        Me.GeneralXtraTabControl.TabIndex = 6
        Me.GeneralXtraTabControl.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.GeneralXtraTabPage})
        '
        'GeneralXtraTabPage
        '
        Me.GeneralXtraTabPage.Controls.Add(Me.Panel4)
        Me.GeneralXtraTabPage.Controls.Add(Me.Panel3)
        Me.GeneralXtraTabPage.Controls.Add(Me.Panel1)
        Me.GeneralXtraTabPage.Controls.Add(Me.Panel2)
        Me.GeneralXtraTabPage.Name = "GeneralXtraTabPage"
        Me.GeneralXtraTabPage.Size = New System.Drawing.Size(768, 576)
        Me.GeneralXtraTabPage.Text = "Datos Generales"
        Me.GeneralXtraTabPage.Tooltip = "Configure los datos generales de la interfaz"
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel4.Controls.Add(Me.LabelControl8)
        Me.Panel4.Controls.Add(Me.TextEditCondicionesPago)
        Me.Panel4.Controls.Add(Me.LabelControl4)
        Me.Panel4.Controls.Add(Me.TextEditFormaDePago)
        Me.Panel4.Controls.Add(Me.LabelControl3)
        Me.Panel4.Controls.Add(Me.TextEditeMail)
        Me.Panel4.Controls.Add(Me.LabelControl2)
        Me.Panel4.Controls.Add(Me.TextEditObservaciones)
        Me.Panel4.Controls.Add(Me.LabelControl1)
        Me.Panel4.Controls.Add(Me.TextEditMetodoDePago)
        Me.Panel4.Location = New System.Drawing.Point(10, 383)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(434, 183)
        Me.Panel4.TabIndex = 6
        '
        'LabelControl8
        '
        Me.LabelControl8.Location = New System.Drawing.Point(3, 121)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(84, 13)
        Me.LabelControl8.TabIndex = 18
        Me.LabelControl8.Text = "Condiciones Pago"
        '
        'TextEditCondicionesPago
        '
        Me.TextEditCondicionesPago.Location = New System.Drawing.Point(97, 118)
        Me.TextEditCondicionesPago.MenuManager = Me.GeneralBarManager
        Me.TextEditCondicionesPago.Name = "TextEditCondicionesPago"
        Me.TextEditCondicionesPago.Size = New System.Drawing.Size(320, 20)
        Me.TextEditCondicionesPago.TabIndex = 17
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline)
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(3, 69)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(72, 13)
        Me.LabelControl4.TabIndex = 9
        Me.LabelControl4.Text = "Forma de Pago"
        '
        'TextEditFormaDePago
        '
        Me.TextEditFormaDePago.Location = New System.Drawing.Point(97, 66)
        Me.TextEditFormaDePago.MenuManager = Me.GeneralBarManager
        Me.TextEditFormaDePago.Name = "TextEditFormaDePago"
        Me.TextEditFormaDePago.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TextEditFormaDePago.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Clave", "Clave", 10, DevExpress.Utils.FormatType.None, "", True, DevExpress.Utils.HorzAlignment.[Default], DevExpress.Data.ColumnSortOrder.None, DevExpress.Utils.DefaultBoolean.[Default]), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Descripcion", "Descripción")})
        Me.TextEditFormaDePago.Properties.DisplayMember = "Clave"
        Me.TextEditFormaDePago.Properties.PopupSizeable = False
        Me.TextEditFormaDePago.Properties.ValueMember = "Descripcion"
        Me.TextEditFormaDePago.Size = New System.Drawing.Size(320, 20)
        Me.TextEditFormaDePago.TabIndex = 8
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline)
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(4, 93)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(78, 13)
        Me.LabelControl3.TabIndex = 4
        Me.LabelControl3.Text = "Método de Pago"
        '
        'TextEditeMail
        '
        Me.TextEditeMail.Location = New System.Drawing.Point(97, 40)
        Me.TextEditeMail.MenuManager = Me.GeneralBarManager
        Me.TextEditeMail.Name = "TextEditeMail"
        Me.TextEditeMail.Size = New System.Drawing.Size(322, 20)
        Me.TextEditeMail.TabIndex = 3
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline)
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(4, 41)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(88, 13)
        Me.LabelControl2.TabIndex = 2
        Me.LabelControl2.Text = "Correo Electrónico"
        '
        'TextEditObservaciones
        '
        Me.TextEditObservaciones.Location = New System.Drawing.Point(97, 14)
        Me.TextEditObservaciones.MenuManager = Me.GeneralBarManager
        Me.TextEditObservaciones.Name = "TextEditObservaciones"
        Me.TextEditObservaciones.Size = New System.Drawing.Size(322, 20)
        Me.TextEditObservaciones.TabIndex = 1
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline)
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(3, 17)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(71, 13)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Observaciones"
        '
        'TextEditMetodoDePago
        '
        Me.TextEditMetodoDePago.Location = New System.Drawing.Point(97, 92)
        Me.TextEditMetodoDePago.MenuManager = Me.GeneralBarManager
        Me.TextEditMetodoDePago.Name = "TextEditMetodoDePago"
        Me.TextEditMetodoDePago.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TextEditMetodoDePago.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Clave", "Clave", 10, DevExpress.Utils.FormatType.None, "", True, DevExpress.Utils.HorzAlignment.[Default], DevExpress.Data.ColumnSortOrder.None, DevExpress.Utils.DefaultBoolean.[Default]), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Descripcion", "Descripción")})
        Me.TextEditMetodoDePago.Properties.DisplayMember = "Clave"
        Me.TextEditMetodoDePago.Properties.PopupSizeable = False
        Me.TextEditMetodoDePago.Properties.ValueMember = "Descripcion"
        Me.TextEditMetodoDePago.Size = New System.Drawing.Size(322, 20)
        Me.TextEditMetodoDePago.TabIndex = 5
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.LayoutControl2)
        Me.Panel3.Location = New System.Drawing.Point(454, 385)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(310, 166)
        Me.Panel3.TabIndex = 5
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.TextEditOtrosCargos)
        Me.LayoutControl2.Controls.Add(Me.TextEditGranTotal)
        Me.LayoutControl2.Controls.Add(Me.TextEditPropina)
        Me.LayoutControl2.Controls.Add(Me.TextEditISH)
        Me.LayoutControl2.Controls.Add(Me.TextEditTotal)
        Me.LayoutControl2.Controls.Add(Me.TextEditIVA)
        Me.LayoutControl2.Controls.Add(Me.TextEditSubTotal)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(813, 173, 250, 350))
        Me.LayoutControl2.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl2.Root = Me.LayoutControlGroup2
        Me.LayoutControl2.Size = New System.Drawing.Size(306, 162)
        Me.LayoutControl2.TabIndex = 0
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'TextEditOtrosCargos
        '
        Me.TextEditOtrosCargos.Location = New System.Drawing.Point(78, 108)
        Me.TextEditOtrosCargos.MenuManager = Me.GeneralBarManager
        Me.TextEditOtrosCargos.Name = "TextEditOtrosCargos"
        Me.TextEditOtrosCargos.Properties.DisplayFormat.FormatString = "c4"
        Me.TextEditOtrosCargos.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TextEditOtrosCargos.Properties.Mask.EditMask = "n4"
        Me.TextEditOtrosCargos.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TextEditOtrosCargos.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TextEditOtrosCargos.Size = New System.Drawing.Size(199, 20)
        Me.TextEditOtrosCargos.StyleController = Me.LayoutControl2
        Me.TextEditOtrosCargos.TabIndex = 10
        '
        'TextEditGranTotal
        '
        Me.TextEditGranTotal.Location = New System.Drawing.Point(78, 132)
        Me.TextEditGranTotal.MenuManager = Me.GeneralBarManager
        Me.TextEditGranTotal.Name = "TextEditGranTotal"
        Me.TextEditGranTotal.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TextEditGranTotal.Properties.Appearance.Options.UseFont = True
        Me.TextEditGranTotal.Properties.DisplayFormat.FormatString = "c4"
        Me.TextEditGranTotal.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TextEditGranTotal.Properties.Mask.EditMask = "n4"
        Me.TextEditGranTotal.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TextEditGranTotal.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TextEditGranTotal.Size = New System.Drawing.Size(199, 20)
        Me.TextEditGranTotal.StyleController = Me.LayoutControl2
        Me.TextEditGranTotal.TabIndex = 9
        '
        'TextEditPropina
        '
        Me.TextEditPropina.Location = New System.Drawing.Point(78, 84)
        Me.TextEditPropina.MenuManager = Me.GeneralBarManager
        Me.TextEditPropina.Name = "TextEditPropina"
        Me.TextEditPropina.Properties.DisplayFormat.FormatString = "c4"
        Me.TextEditPropina.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TextEditPropina.Properties.Mask.EditMask = "n4"
        Me.TextEditPropina.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TextEditPropina.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TextEditPropina.Size = New System.Drawing.Size(199, 20)
        Me.TextEditPropina.StyleController = Me.LayoutControl2
        Me.TextEditPropina.TabIndex = 8
        '
        'TextEditISH
        '
        Me.TextEditISH.Location = New System.Drawing.Point(212, 36)
        Me.TextEditISH.MenuManager = Me.GeneralBarManager
        Me.TextEditISH.Name = "TextEditISH"
        Me.TextEditISH.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TextEditISH.Properties.Appearance.Options.UseFont = True
        Me.TextEditISH.Properties.DisplayFormat.FormatString = "c4"
        Me.TextEditISH.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TextEditISH.Properties.Mask.EditMask = "n4"
        Me.TextEditISH.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TextEditISH.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TextEditISH.Size = New System.Drawing.Size(65, 20)
        Me.TextEditISH.StyleController = Me.LayoutControl2
        Me.TextEditISH.TabIndex = 7
        '
        'TextEditTotal
        '
        Me.TextEditTotal.Location = New System.Drawing.Point(78, 60)
        Me.TextEditTotal.MenuManager = Me.GeneralBarManager
        Me.TextEditTotal.Name = "TextEditTotal"
        Me.TextEditTotal.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TextEditTotal.Properties.Appearance.Options.UseFont = True
        Me.TextEditTotal.Properties.DisplayFormat.FormatString = "c4"
        Me.TextEditTotal.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TextEditTotal.Properties.Mask.EditMask = "n4"
        Me.TextEditTotal.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TextEditTotal.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TextEditTotal.Properties.ReadOnly = True
        Me.TextEditTotal.Size = New System.Drawing.Size(199, 20)
        Me.TextEditTotal.StyleController = Me.LayoutControl2
        Me.TextEditTotal.TabIndex = 6
        '
        'TextEditIVA
        '
        Me.TextEditIVA.Location = New System.Drawing.Point(78, 36)
        Me.TextEditIVA.MenuManager = Me.GeneralBarManager
        Me.TextEditIVA.Name = "TextEditIVA"
        Me.TextEditIVA.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TextEditIVA.Properties.Appearance.Options.UseFont = True
        Me.TextEditIVA.Properties.DisplayFormat.FormatString = "c4"
        Me.TextEditIVA.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TextEditIVA.Properties.Mask.EditMask = "n4"
        Me.TextEditIVA.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TextEditIVA.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TextEditIVA.Properties.ReadOnly = True
        Me.TextEditIVA.Size = New System.Drawing.Size(64, 20)
        Me.TextEditIVA.StyleController = Me.LayoutControl2
        Me.TextEditIVA.TabIndex = 5
        '
        'TextEditSubTotal
        '
        Me.TextEditSubTotal.Location = New System.Drawing.Point(78, 12)
        Me.TextEditSubTotal.MenuManager = Me.GeneralBarManager
        Me.TextEditSubTotal.Name = "TextEditSubTotal"
        Me.TextEditSubTotal.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TextEditSubTotal.Properties.Appearance.Options.UseFont = True
        Me.TextEditSubTotal.Properties.DisplayFormat.FormatString = "c4"
        Me.TextEditSubTotal.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TextEditSubTotal.Properties.Mask.EditMask = "n4"
        Me.TextEditSubTotal.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TextEditSubTotal.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TextEditSubTotal.Properties.ReadOnly = True
        Me.TextEditSubTotal.Size = New System.Drawing.Size(199, 20)
        Me.TextEditSubTotal.StyleController = Me.LayoutControl2
        Me.TextEditSubTotal.TabIndex = 4
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.CustomizationFormText = "LayoutControlGroup2"
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem21, Me.LayoutControlItem7, Me.LayoutControlItemIVA, Me.LayoutControlItem23, Me.LayoutControlItem24, Me.LayoutControlItemISH, Me.LayoutControlItem20})
        Me.LayoutControlGroup2.Name = "Root"
        Me.LayoutControlGroup2.OptionsItemText.TextToControlDistance = 2
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(289, 164)
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LayoutControlItem21
        '
        Me.LayoutControlItem21.Control = Me.TextEditSubTotal
        Me.LayoutControlItem21.CustomizationFormText = "SubTotal"
        Me.LayoutControlItem21.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Size = New System.Drawing.Size(269, 24)
        Me.LayoutControlItem21.Text = "SubTotal"
        Me.LayoutControlItem21.TextSize = New System.Drawing.Size(64, 13)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem7.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem7.Control = Me.TextEditTotal
        Me.LayoutControlItem7.CustomizationFormText = "Total A Facturar"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 48)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(269, 24)
        Me.LayoutControlItem7.Text = "Total"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(64, 13)
        '
        'LayoutControlItemIVA
        '
        Me.LayoutControlItemIVA.Control = Me.TextEditIVA
        Me.LayoutControlItemIVA.CustomizationFormText = "IVA"
        Me.LayoutControlItemIVA.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItemIVA.Name = "LayoutControlItemIVA"
        Me.LayoutControlItemIVA.Size = New System.Drawing.Size(134, 24)
        Me.LayoutControlItemIVA.Text = "IVA"
        Me.LayoutControlItemIVA.TextSize = New System.Drawing.Size(64, 13)
        '
        'LayoutControlItem23
        '
        Me.LayoutControlItem23.Control = Me.TextEditPropina
        Me.LayoutControlItem23.CustomizationFormText = "Propina"
        Me.LayoutControlItem23.Location = New System.Drawing.Point(0, 72)
        Me.LayoutControlItem23.Name = "LayoutControlItem23"
        Me.LayoutControlItem23.Size = New System.Drawing.Size(269, 24)
        Me.LayoutControlItem23.Text = "Propina"
        Me.LayoutControlItem23.TextSize = New System.Drawing.Size(64, 13)
        '
        'LayoutControlItem24
        '
        Me.LayoutControlItem24.Control = Me.TextEditGranTotal
        Me.LayoutControlItem24.CustomizationFormText = "Gran Total"
        Me.LayoutControlItem24.Location = New System.Drawing.Point(0, 120)
        Me.LayoutControlItem24.Name = "LayoutControlItem24"
        Me.LayoutControlItem24.Size = New System.Drawing.Size(269, 24)
        Me.LayoutControlItem24.Text = "Gran Total"
        Me.LayoutControlItem24.TextSize = New System.Drawing.Size(64, 13)
        '
        'LayoutControlItemISH
        '
        Me.LayoutControlItemISH.Control = Me.TextEditISH
        Me.LayoutControlItemISH.CustomizationFormText = "I.S.H."
        Me.LayoutControlItemISH.Location = New System.Drawing.Point(134, 24)
        Me.LayoutControlItemISH.Name = "LayoutControlItemISH"
        Me.LayoutControlItemISH.Size = New System.Drawing.Size(135, 24)
        Me.LayoutControlItemISH.Text = "I.S.H."
        Me.LayoutControlItemISH.TextSize = New System.Drawing.Size(64, 13)
        '
        'LayoutControlItem20
        '
        Me.LayoutControlItem20.Control = Me.TextEditOtrosCargos
        Me.LayoutControlItem20.CustomizationFormText = "Otros Cargos"
        Me.LayoutControlItem20.Location = New System.Drawing.Point(0, 96)
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Size = New System.Drawing.Size(269, 24)
        Me.LayoutControlItem20.Text = "Otros Cargos"
        Me.LayoutControlItem20.TextSize = New System.Drawing.Size(64, 13)
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.SimpleButtonGlobal)
        Me.Panel1.Controls.Add(Me.SimpleButton2)
        Me.Panel1.Controls.Add(Me.SimpleButton1)
        Me.Panel1.Controls.Add(Me.GridControlDetalles)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 194)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(768, 185)
        Me.Panel1.TabIndex = 3
        '
        'SimpleButtonGlobal
        '
        Me.SimpleButtonGlobal.ImageOptions.ImageIndex = 7
        Me.SimpleButtonGlobal.ImageOptions.ImageList = Me.SmallImageCollection
        Me.SimpleButtonGlobal.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.SimpleButtonGlobal.Location = New System.Drawing.Point(720, 100)
        Me.SimpleButtonGlobal.Name = "SimpleButtonGlobal"
        Me.SimpleButtonGlobal.Size = New System.Drawing.Size(42, 42)
        Me.SimpleButtonGlobal.TabIndex = 6
        '
        'SimpleButton2
        '
        Me.SimpleButton2.ImageOptions.ImageIndex = 4
        Me.SimpleButton2.ImageOptions.ImageList = Me.SmallImageCollection
        Me.SimpleButton2.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.SimpleButton2.Location = New System.Drawing.Point(720, 6)
        Me.SimpleButton2.Name = "SimpleButton2"
        Me.SimpleButton2.Size = New System.Drawing.Size(42, 41)
        Me.SimpleButton2.TabIndex = 5
        Me.SimpleButton2.ToolTip = "Botón para agregar nuevo registro."
        Me.SimpleButton2.ToolTipTitle = "Nuevo"
        '
        'SimpleButton1
        '
        Me.SimpleButton1.ImageOptions.ImageIndex = 6
        Me.SimpleButton1.ImageOptions.ImageList = Me.SmallImageCollection
        Me.SimpleButton1.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.SimpleButton1.Location = New System.Drawing.Point(720, 53)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(42, 41)
        Me.SimpleButton1.TabIndex = 4
        Me.SimpleButton1.ToolTip = "Botón para eliminar el registro seleccionado."
        Me.SimpleButton1.ToolTipTitle = "Eliminar"
        '
        'GridControlDetalles
        '
        Me.GridControlDetalles.Dock = System.Windows.Forms.DockStyle.Left
        Me.GridControlDetalles.Location = New System.Drawing.Point(0, 0)
        Me.GridControlDetalles.MainView = Me.GridView1
        Me.GridControlDetalles.Name = "GridControlDetalles"
        Me.GridControlDetalles.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemComboBox1, Me.RepositoryItemCheckEdit1, Me.RepositoryItemLookUpEdit1, Me.RepositoryItemCheckEdit2})
        Me.GridControlDetalles.Size = New System.Drawing.Size(717, 181)
        Me.GridControlDetalles.TabIndex = 2
        Me.GridControlDetalles.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumnId, Me.GridColumnSerie, Me.GridColumnClaveProducto, Me.GridColumnFecha, Me.GridColumnCantidad, Me.GridColumnDescripcion, Me.GridColumnClaveUnidad, Me.GridColumnObjetoImpuesto, Me.GridColumnValorUnitario, Me.GridColumnImporte, Me.GridColumnImprimePartidaCombo, Me.GridColumnGeneraISH, Me.GridColumnImprimePartida, Me.GridColumnMedida})
        Me.GridView1.CustomizationFormBounds = New System.Drawing.Rectangle(424, 261, 216, 178)
        Me.GridView1.GridControl = Me.GridControlDetalles
        Me.GridView1.GroupCount = 1
        Me.GridView1.GroupPanelText = "Coloque la columna que desea agrupar"
        Me.GridView1.GroupRowHeight = 0
        Me.GridView1.GroupSummary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Importe", Me.GridColumnImporte, "{0:c2}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Count, "Cantidad", Me.GridColumnCantidad, ""), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Average, "ValorUnitario", Me.GridColumnValorUnitario, "{0:c2}")})
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleAlways
        Me.GridView1.OptionsView.ShowChildrenInGroupPanel = True
        Me.GridView1.OptionsView.ShowFooter = True
        Me.GridView1.OptionsView.ShowGroupedColumns = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.GridColumnDescripcion, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'GridColumnId
        '
        Me.GridColumnId.Caption = "Id"
        Me.GridColumnId.FieldName = "NUM_DOC"
        Me.GridColumnId.Name = "GridColumnId"
        Me.GridColumnId.OptionsColumn.AllowEdit = False
        Me.GridColumnId.OptionsColumn.ReadOnly = True
        Me.GridColumnId.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum)})
        Me.GridColumnId.Width = 32
        '
        'GridColumnSerie
        '
        Me.GridColumnSerie.Caption = "Serie"
        Me.GridColumnSerie.FieldName = "Serie"
        Me.GridColumnSerie.Name = "GridColumnSerie"
        Me.GridColumnSerie.OptionsColumn.AllowEdit = False
        Me.GridColumnSerie.OptionsColumn.ReadOnly = True
        Me.GridColumnSerie.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "Serie", "{0}")})
        Me.GridColumnSerie.Width = 25
        '
        'GridColumnClaveProducto
        '
        Me.GridColumnClaveProducto.Caption = "Clave Producto"
        Me.GridColumnClaveProducto.FieldName = "ClaveProdServ"
        Me.GridColumnClaveProducto.Name = "GridColumnClaveProducto"
        Me.GridColumnClaveProducto.OptionsColumn.AllowEdit = False
        Me.GridColumnClaveProducto.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count)})
        Me.GridColumnClaveProducto.Visible = True
        Me.GridColumnClaveProducto.VisibleIndex = 7
        Me.GridColumnClaveProducto.Width = 80
        '
        'GridColumnFecha
        '
        Me.GridColumnFecha.Caption = "Fecha"
        Me.GridColumnFecha.FieldName = "ObservacionesDET"
        Me.GridColumnFecha.Name = "GridColumnFecha"
        Me.GridColumnFecha.Visible = True
        Me.GridColumnFecha.VisibleIndex = 0
        Me.GridColumnFecha.Width = 64
        '
        'GridColumnCantidad
        '
        Me.GridColumnCantidad.Caption = "Cantidad"
        Me.GridColumnCantidad.FieldName = "Cantidad"
        Me.GridColumnCantidad.Name = "GridColumnCantidad"
        Me.GridColumnCantidad.OptionsColumn.AllowEdit = False
        Me.GridColumnCantidad.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count)})
        Me.GridColumnCantidad.Visible = True
        Me.GridColumnCantidad.VisibleIndex = 2
        Me.GridColumnCantidad.Width = 64
        '
        'GridColumnDescripcion
        '
        Me.GridColumnDescripcion.Caption = "Descripción"
        Me.GridColumnDescripcion.FieldName = "Descripcion"
        Me.GridColumnDescripcion.Name = "GridColumnDescripcion"
        Me.GridColumnDescripcion.ShowUnboundExpressionMenu = True
        Me.GridColumnDescripcion.Visible = True
        Me.GridColumnDescripcion.VisibleIndex = 1
        Me.GridColumnDescripcion.Width = 200
        '
        'GridColumnClaveUnidad
        '
        Me.GridColumnClaveUnidad.Caption = "Clave Unidad"
        Me.GridColumnClaveUnidad.FieldName = "ClaveUnidad"
        Me.GridColumnClaveUnidad.Name = "GridColumnClaveUnidad"
        Me.GridColumnClaveUnidad.OptionsColumn.AllowEdit = False
        Me.GridColumnClaveUnidad.OptionsEditForm.Visible = DevExpress.Utils.DefaultBoolean.[True]
        Me.GridColumnClaveUnidad.Visible = True
        Me.GridColumnClaveUnidad.VisibleIndex = 8
        Me.GridColumnClaveUnidad.Width = 53
        '
        'GridColumnObjetoImpuesto
        '
        Me.GridColumnObjetoImpuesto.Caption = "ObjetoImpuesto"
        Me.GridColumnObjetoImpuesto.FieldName = "ObjetoImpuesto"
        Me.GridColumnObjetoImpuesto.Name = "GridColumnObjetoImpuesto"
        Me.GridColumnObjetoImpuesto.OptionsColumn.AllowEdit = False
        Me.GridColumnObjetoImpuesto.Visible = True
        Me.GridColumnObjetoImpuesto.VisibleIndex = 9
        Me.GridColumnObjetoImpuesto.Width = 53
        '
        'GridColumnValorUnitario
        '
        Me.GridColumnValorUnitario.Caption = "Precio Unit."
        Me.GridColumnValorUnitario.DisplayFormat.FormatString = "{0:c2}"
        Me.GridColumnValorUnitario.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumnValorUnitario.FieldName = "ValorUnitario"
        Me.GridColumnValorUnitario.Name = "GridColumnValorUnitario"
        Me.GridColumnValorUnitario.OptionsColumn.AllowEdit = False
        Me.GridColumnValorUnitario.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "ValorUnitario", "{0:c2}")})
        Me.GridColumnValorUnitario.Visible = True
        Me.GridColumnValorUnitario.VisibleIndex = 3
        Me.GridColumnValorUnitario.Width = 80
        '
        'GridColumnImporte
        '
        Me.GridColumnImporte.Caption = "Importe"
        Me.GridColumnImporte.DisplayFormat.FormatString = "{0:c2}"
        Me.GridColumnImporte.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumnImporte.FieldName = "Importe"
        Me.GridColumnImporte.GroupFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumnImporte.Name = "GridColumnImporte"
        Me.GridColumnImporte.OptionsColumn.AllowEdit = False
        Me.GridColumnImporte.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Importe", "{0:c2}")})
        Me.GridColumnImporte.Visible = True
        Me.GridColumnImporte.VisibleIndex = 5
        Me.GridColumnImporte.Width = 85
        '
        'GridColumnImprimePartidaCombo
        '
        Me.GridColumnImprimePartidaCombo.Caption = "Imprime Partida COMBO"
        Me.GridColumnImprimePartidaCombo.ColumnEdit = Me.RepositoryItemLookUpEdit1
        Me.GridColumnImprimePartidaCombo.Name = "GridColumnImprimePartidaCombo"
        Me.GridColumnImprimePartidaCombo.OptionsColumn.TabStop = False
        '
        'RepositoryItemLookUpEdit1
        '
        Me.RepositoryItemLookUpEdit1.AutoHeight = False
        Me.RepositoryItemLookUpEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemLookUpEdit1.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Descripcion", "Imprimir")})
        Me.RepositoryItemLookUpEdit1.Name = "RepositoryItemLookUpEdit1"
        Me.RepositoryItemLookUpEdit1.NullText = "[Capture el valor]"
        Me.RepositoryItemLookUpEdit1.ValidateOnEnterKey = True
        '
        'GridColumnGeneraISH
        '
        Me.GridColumnGeneraISH.Caption = "Genera ISH"
        Me.GridColumnGeneraISH.FieldName = "ExtraNumericoDET1"
        Me.GridColumnGeneraISH.Name = "GridColumnGeneraISH"
        Me.GridColumnGeneraISH.Visible = True
        Me.GridColumnGeneraISH.VisibleIndex = 6
        Me.GridColumnGeneraISH.Width = 69
        '
        'GridColumnImprimePartida
        '
        Me.GridColumnImprimePartida.Caption = "Imprime Partida"
        Me.GridColumnImprimePartida.Name = "GridColumnImprimePartida"
        '
        'GridColumnMedida
        '
        Me.GridColumnMedida.Caption = "Medida"
        Me.GridColumnMedida.FieldName = "Medida"
        Me.GridColumnMedida.Name = "GridColumnMedida"
        Me.GridColumnMedida.Visible = True
        Me.GridColumnMedida.VisibleIndex = 4
        Me.GridColumnMedida.Width = 60
        '
        'RepositoryItemComboBox1
        '
        Me.RepositoryItemComboBox1.AutoHeight = False
        Me.RepositoryItemComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemComboBox1.Items.AddRange(New Object() {"SI", "NO"})
        Me.RepositoryItemComboBox1.Name = "RepositoryItemComboBox1"
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'RepositoryItemCheckEdit2
        '
        Me.RepositoryItemCheckEdit2.AutoHeight = False
        Me.RepositoryItemCheckEdit2.Name = "RepositoryItemCheckEdit2"
        Me.RepositoryItemCheckEdit2.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.RepositoryItemCheckEdit2.ValueChecked = New Decimal(New Integer() {10, 0, 0, 65536})
        Me.RepositoryItemCheckEdit2.ValueUnchecked = New Decimal(New Integer() {0, 0, 0, 65536})
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.LayoutControl1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(768, 194)
        Me.Panel2.TabIndex = 4
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.UsoCFDILookUpEdit)
        Me.LayoutControl1.Controls.Add(Me.TextEditPais)
        Me.LayoutControl1.Controls.Add(Me.TextEditHabitc)
        Me.LayoutControl1.Controls.Add(Me.TextEditMES)
        Me.LayoutControl1.Controls.Add(Me.TextEditPeriodicidad)
        Me.LayoutControl1.Controls.Add(Me.TextEditNumInterior)
        Me.LayoutControl1.Controls.Add(Me.XtraImportCFDGrid1)
        Me.LayoutControl1.Controls.Add(Me.NumCtaPagoTextEdit)
        Me.LayoutControl1.Controls.Add(Me.DateEditFhaSalida)
        Me.LayoutControl1.Controls.Add(Me.DateEditFhaEntrada)
        Me.LayoutControl1.Controls.Add(Me.SimpleButtonCatalogoClientes)
        Me.LayoutControl1.Controls.Add(Me.TextEditHuesped)
        Me.LayoutControl1.Controls.Add(Me.TextEditCP)
        Me.LayoutControl1.Controls.Add(Me.TextEditTelefono)
        Me.LayoutControl1.Controls.Add(Me.TextEditEstado)
        Me.LayoutControl1.Controls.Add(Me.TextEditMunicipio)
        Me.LayoutControl1.Controls.Add(Me.TextEditNumExterior)
        Me.LayoutControl1.Controls.Add(Me.TextEditCalle)
        Me.LayoutControl1.Controls.Add(Me.TextEditColonia)
        Me.LayoutControl1.Controls.Add(Me.TextEditNombreComercial)
        Me.LayoutControl1.Controls.Add(Me.TextEditRazonSocial)
        Me.LayoutControl1.Controls.Add(Me.TextEditRFC)
        Me.LayoutControl1.Controls.Add(Me.TextEditSerie)
        Me.LayoutControl1.Controls.Add(Me.TextEditFecha)
        Me.LayoutControl1.Controls.Add(Me.TextEditANIO)
        Me.LayoutControl1.Controls.Add(Me.TextEditRegimenFiscal)
        Me.LayoutControl1.Controls.Add(Me.TextEditExportacion)
        Me.LayoutControl1.Location = New System.Drawing.Point(1, 1)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(748, 193)
        Me.LayoutControl1.TabIndex = 1
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'UsoCFDILookUpEdit
        '
        Me.UsoCFDILookUpEdit.Location = New System.Drawing.Point(441, 62)
        Me.UsoCFDILookUpEdit.MenuManager = Me.GeneralBarManager
        Me.UsoCFDILookUpEdit.Name = "UsoCFDILookUpEdit"
        Me.UsoCFDILookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.UsoCFDILookUpEdit.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Clave", "Clave", 60, DevExpress.Utils.FormatType.None, "", True, DevExpress.Utils.HorzAlignment.[Default], DevExpress.Data.ColumnSortOrder.None, DevExpress.Utils.DefaultBoolean.[Default]), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Descripcion", "Descripcion", 200, DevExpress.Utils.FormatType.None, "", True, DevExpress.Utils.HorzAlignment.[Default], DevExpress.Data.ColumnSortOrder.None, DevExpress.Utils.DefaultBoolean.[Default])})
        Me.UsoCFDILookUpEdit.Properties.DisplayMember = "Clave"
        Me.UsoCFDILookUpEdit.Properties.ValueMember = "Descripcion"
        Me.UsoCFDILookUpEdit.Size = New System.Drawing.Size(97, 20)
        Me.UsoCFDILookUpEdit.StyleController = Me.LayoutControl1
        Me.UsoCFDILookUpEdit.TabIndex = 33
        '
        'TextEditPais
        '
        Me.TextEditPais.Location = New System.Drawing.Point(116, 134)
        Me.TextEditPais.MenuManager = Me.GeneralBarManager
        Me.TextEditPais.Name = "TextEditPais"
        Me.TextEditPais.Size = New System.Drawing.Size(92, 20)
        Me.TextEditPais.StyleController = Me.LayoutControl1
        Me.TextEditPais.TabIndex = 17
        '
        'TextEditHabitc
        '
        Me.TextEditHabitc.Location = New System.Drawing.Point(116, 158)
        Me.TextEditHabitc.MenuManager = Me.GeneralBarManager
        Me.TextEditHabitc.Name = "TextEditHabitc"
        Me.TextEditHabitc.Size = New System.Drawing.Size(54, 20)
        Me.TextEditHabitc.StyleController = Me.LayoutControl1
        Me.TextEditHabitc.TabIndex = 21
        '
        'TextEditMES
        '
        Me.TextEditMES.Location = New System.Drawing.Point(300, 184)
        Me.TextEditMES.MenuManager = Me.GeneralBarManager
        Me.TextEditMES.Name = "TextEditMES"
        Me.TextEditMES.Size = New System.Drawing.Size(67, 20)
        Me.TextEditMES.StyleController = Me.LayoutControl1
        Me.TextEditMES.TabIndex = 32
        '
        'TextEditPeriodicidad
        '
        Me.TextEditPeriodicidad.EditValue = ""
        Me.TextEditPeriodicidad.Location = New System.Drawing.Point(116, 184)
        Me.TextEditPeriodicidad.MenuManager = Me.GeneralBarManager
        Me.TextEditPeriodicidad.Name = "TextEditPeriodicidad"
        Me.TextEditPeriodicidad.Size = New System.Drawing.Size(76, 20)
        Me.TextEditPeriodicidad.StyleController = Me.LayoutControl1
        Me.TextEditPeriodicidad.TabIndex = 31
        '
        'TextEditNumInterior
        '
        Me.TextEditNumInterior.Location = New System.Drawing.Point(639, 86)
        Me.TextEditNumInterior.MenuManager = Me.GeneralBarManager
        Me.TextEditNumInterior.Name = "TextEditNumInterior"
        Me.TextEditNumInterior.Size = New System.Drawing.Size(80, 20)
        Me.TextEditNumInterior.StyleController = Me.LayoutControl1
        Me.TextEditNumInterior.TabIndex = 29
        '
        'XtraImportCFDGrid1
        '
        Me.XtraImportCFDGrid1.Location = New System.Drawing.Point(116, 208)
        Me.XtraImportCFDGrid1.Name = "XtraImportCFDGrid1"
        Me.XtraImportCFDGrid1.ShowValidationColums = True
        Me.XtraImportCFDGrid1.Size = New System.Drawing.Size(603, 13)
        Me.XtraImportCFDGrid1.TabIndex = 28
        Me.XtraImportCFDGrid1.Visible = False
        '
        'NumCtaPagoTextEdit
        '
        Me.NumCtaPagoTextEdit.Location = New System.Drawing.Point(641, 38)
        Me.NumCtaPagoTextEdit.MenuManager = Me.GeneralBarManager
        Me.NumCtaPagoTextEdit.Name = "NumCtaPagoTextEdit"
        Me.NumCtaPagoTextEdit.Size = New System.Drawing.Size(78, 20)
        Me.NumCtaPagoTextEdit.StyleController = Me.LayoutControl1
        Me.NumCtaPagoTextEdit.TabIndex = 27
        '
        'DateEditFhaSalida
        '
        Me.DateEditFhaSalida.EditValue = Nothing
        Me.DateEditFhaSalida.Location = New System.Drawing.Point(636, 158)
        Me.DateEditFhaSalida.MenuManager = Me.GeneralBarManager
        Me.DateEditFhaSalida.Name = "DateEditFhaSalida"
        Me.DateEditFhaSalida.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DateEditFhaSalida.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DateEditFhaSalida.Size = New System.Drawing.Size(83, 20)
        Me.DateEditFhaSalida.StyleController = Me.LayoutControl1
        Me.DateEditFhaSalida.TabIndex = 26
        '
        'DateEditFhaEntrada
        '
        Me.DateEditFhaEntrada.EditValue = Nothing
        Me.DateEditFhaEntrada.Location = New System.Drawing.Point(447, 158)
        Me.DateEditFhaEntrada.MenuManager = Me.GeneralBarManager
        Me.DateEditFhaEntrada.Name = "DateEditFhaEntrada"
        Me.DateEditFhaEntrada.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DateEditFhaEntrada.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DateEditFhaEntrada.Size = New System.Drawing.Size(81, 20)
        Me.DateEditFhaEntrada.StyleController = Me.LayoutControl1
        Me.DateEditFhaEntrada.TabIndex = 25
        '
        'SimpleButtonCatalogoClientes
        '
        Me.SimpleButtonCatalogoClientes.Location = New System.Drawing.Point(297, 12)
        Me.SimpleButtonCatalogoClientes.Name = "SimpleButtonCatalogoClientes"
        Me.SimpleButtonCatalogoClientes.Size = New System.Drawing.Size(51, 22)
        Me.SimpleButtonCatalogoClientes.StyleController = Me.LayoutControl1
        Me.SimpleButtonCatalogoClientes.TabIndex = 24
        Me.SimpleButtonCatalogoClientes.Text = "Alta RFC"
        '
        'TextEditHuesped
        '
        Me.TextEditHuesped.Location = New System.Drawing.Point(278, 158)
        Me.TextEditHuesped.MenuManager = Me.GeneralBarManager
        Me.TextEditHuesped.Name = "TextEditHuesped"
        Me.TextEditHuesped.Size = New System.Drawing.Size(61, 20)
        Me.TextEditHuesped.StyleController = Me.LayoutControl1
        Me.TextEditHuesped.TabIndex = 20
        '
        'TextEditCP
        '
        Me.TextEditCP.Location = New System.Drawing.Point(316, 134)
        Me.TextEditCP.MenuManager = Me.GeneralBarManager
        Me.TextEditCP.Name = "TextEditCP"
        Me.TextEditCP.Size = New System.Drawing.Size(87, 20)
        Me.TextEditCP.StyleController = Me.LayoutControl1
        Me.TextEditCP.TabIndex = 19
        '
        'TextEditTelefono
        '
        Me.TextEditTelefono.Location = New System.Drawing.Point(511, 134)
        Me.TextEditTelefono.MenuManager = Me.GeneralBarManager
        Me.TextEditTelefono.Name = "TextEditTelefono"
        Me.TextEditTelefono.Size = New System.Drawing.Size(208, 20)
        Me.TextEditTelefono.StyleController = Me.LayoutControl1
        Me.TextEditTelefono.TabIndex = 18
        '
        'TextEditEstado
        '
        Me.TextEditEstado.Location = New System.Drawing.Point(441, 110)
        Me.TextEditEstado.MenuManager = Me.GeneralBarManager
        Me.TextEditEstado.Name = "TextEditEstado"
        Me.TextEditEstado.Size = New System.Drawing.Size(278, 20)
        Me.TextEditEstado.StyleController = Me.LayoutControl1
        Me.TextEditEstado.TabIndex = 16
        '
        'TextEditMunicipio
        '
        Me.TextEditMunicipio.Location = New System.Drawing.Point(116, 110)
        Me.TextEditMunicipio.MenuManager = Me.GeneralBarManager
        Me.TextEditMunicipio.Name = "TextEditMunicipio"
        Me.TextEditMunicipio.Size = New System.Drawing.Size(217, 20)
        Me.TextEditMunicipio.StyleController = Me.LayoutControl1
        Me.TextEditMunicipio.TabIndex = 15
        '
        'TextEditNumExterior
        '
        Me.TextEditNumExterior.Location = New System.Drawing.Point(493, 86)
        Me.TextEditNumExterior.MenuManager = Me.GeneralBarManager
        Me.TextEditNumExterior.Name = "TextEditNumExterior"
        Me.TextEditNumExterior.Size = New System.Drawing.Size(81, 20)
        Me.TextEditNumExterior.StyleController = Me.LayoutControl1
        Me.TextEditNumExterior.TabIndex = 14
        '
        'TextEditCalle
        '
        Me.TextEditCalle.Location = New System.Drawing.Point(116, 86)
        Me.TextEditCalle.MenuManager = Me.GeneralBarManager
        Me.TextEditCalle.Name = "TextEditCalle"
        Me.TextEditCalle.Size = New System.Drawing.Size(110, 20)
        Me.TextEditCalle.StyleController = Me.LayoutControl1
        Me.TextEditCalle.TabIndex = 13
        '
        'TextEditColonia
        '
        Me.TextEditColonia.Location = New System.Drawing.Point(270, 86)
        Me.TextEditColonia.MenuManager = Me.GeneralBarManager
        Me.TextEditColonia.Name = "TextEditColonia"
        Me.TextEditColonia.Size = New System.Drawing.Size(156, 20)
        Me.TextEditColonia.StyleController = Me.LayoutControl1
        Me.TextEditColonia.TabIndex = 12
        '
        'TextEditNombreComercial
        '
        Me.TextEditNombreComercial.Location = New System.Drawing.Point(116, 62)
        Me.TextEditNombreComercial.MenuManager = Me.GeneralBarManager
        Me.TextEditNombreComercial.Name = "TextEditNombreComercial"
        Me.TextEditNombreComercial.Size = New System.Drawing.Size(217, 20)
        Me.TextEditNombreComercial.StyleController = Me.LayoutControl1
        Me.TextEditNombreComercial.TabIndex = 8
        '
        'TextEditRazonSocial
        '
        Me.TextEditRazonSocial.Location = New System.Drawing.Point(116, 38)
        Me.TextEditRazonSocial.MenuManager = Me.GeneralBarManager
        Me.TextEditRazonSocial.Name = "TextEditRazonSocial"
        Me.TextEditRazonSocial.Size = New System.Drawing.Size(417, 20)
        Me.TextEditRazonSocial.StyleController = Me.LayoutControl1
        Me.TextEditRazonSocial.TabIndex = 7
        '
        'TextEditRFC
        '
        Me.TextEditRFC.Location = New System.Drawing.Point(116, 12)
        Me.TextEditRFC.MenuManager = Me.GeneralBarManager
        Me.TextEditRFC.Name = "TextEditRFC"
        Me.TextEditRFC.Properties.ReadOnly = True
        Me.TextEditRFC.Size = New System.Drawing.Size(177, 20)
        Me.TextEditRFC.StyleController = Me.LayoutControl1
        Me.TextEditRFC.TabIndex = 6
        '
        'TextEditSerie
        '
        Me.TextEditSerie.Location = New System.Drawing.Point(669, 12)
        Me.TextEditSerie.MenuManager = Me.GeneralBarManager
        Me.TextEditSerie.Name = "TextEditSerie"
        Me.TextEditSerie.Properties.ReadOnly = True
        Me.TextEditSerie.Size = New System.Drawing.Size(50, 20)
        Me.TextEditSerie.StyleController = Me.LayoutControl1
        Me.TextEditSerie.TabIndex = 5
        '
        'TextEditFecha
        '
        Me.TextEditFecha.Location = New System.Drawing.Point(456, 12)
        Me.TextEditFecha.MenuManager = Me.GeneralBarManager
        Me.TextEditFecha.Name = "TextEditFecha"
        Me.TextEditFecha.Properties.ReadOnly = True
        Me.TextEditFecha.Size = New System.Drawing.Size(105, 20)
        Me.TextEditFecha.StyleController = Me.LayoutControl1
        Me.TextEditFecha.TabIndex = 4
        '
        'TextEditANIO
        '
        Me.TextEditANIO.Location = New System.Drawing.Point(475, 184)
        Me.TextEditANIO.Name = "TextEditANIO"
        Me.TextEditANIO.Size = New System.Drawing.Size(63, 20)
        Me.TextEditANIO.StyleController = Me.LayoutControl1
        Me.TextEditANIO.TabIndex = 21
        '
        'TextEditRegimenFiscal
        '
        Me.TextEditRegimenFiscal.Location = New System.Drawing.Point(646, 62)
        Me.TextEditRegimenFiscal.Name = "TextEditRegimenFiscal"
        Me.TextEditRegimenFiscal.Size = New System.Drawing.Size(73, 20)
        Me.TextEditRegimenFiscal.StyleController = Me.LayoutControl1
        Me.TextEditRegimenFiscal.TabIndex = 21
        '
        'TextEditExportacion
        '
        Me.TextEditExportacion.Location = New System.Drawing.Point(646, 184)
        Me.TextEditExportacion.Name = "TextEditExportacion"
        Me.TextEditExportacion.Size = New System.Drawing.Size(73, 20)
        Me.TextEditExportacion.StyleController = Me.LayoutControl1
        Me.TextEditExportacion.TabIndex = 21
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem5, Me.LayoutControlItem1, Me.LayoutControlItem3, Me.LayoutControlItem4, Me.LayoutControlItem9, Me.LayoutControlItem10, Me.LayoutControlItem11, Me.LayoutControlItem12, Me.LayoutControlItem13, Me.LayoutControlItem14, Me.LayoutControlItem15, Me.LayoutControlItem16, Me.LayoutControlItem6, Me.LayoutControlItem8, Me.LayoutControlItemFhaSalida, Me.LayoutControlItem17, Me.LayoutControlItem18, Me.NumCtaPgoLayoutControlItem, Me.LayoutControlItem22, Me.LayoutControlItem25, Me.SimpleSeparator1, Me.SimpleSeparator2, Me.SimpleSeparator3, Me.LayoutControlItem27, Me.ANIOLayoutControlItem, Me.ExportacionLayoutControlItem1, Me.LayoutControlItem28, Me.LayoutControlItem2, Me.RegimenFiscalLayoutControlItem, Me.UsoCFDI})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.OptionsItemText.TextToControlDistance = 2
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(731, 237)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.TextEditNombreComercial
        Me.LayoutControlItem5.CustomizationFormText = "Nombre Comercial"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 50)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(325, 24)
        Me.LayoutControlItem5.Text = "Nombre Comercial"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(102, 13)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.TextEditFecha
        Me.LayoutControlItem1.CustomizationFormText = "Fha. Elaboración"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(340, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(213, 26)
        Me.LayoutControlItem1.Text = "Fha. Elaboración"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(102, 13)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.TextEditRFC
        Me.LayoutControlItem3.CustomizationFormText = "RFC"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(285, 26)
        Me.LayoutControlItem3.Text = "RFC"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(102, 13)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.TextEditRazonSocial
        Me.LayoutControlItem4.CustomizationFormText = "Razón Social"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(525, 24)
        Me.LayoutControlItem4.Text = "Razón Social"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(102, 13)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.TextEditColonia
        Me.LayoutControlItem9.CustomizationFormText = "Colonia"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(218, 74)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(200, 24)
        Me.LayoutControlItem9.Text = "Colonia"
        Me.LayoutControlItem9.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(35, 13)
        Me.LayoutControlItem9.TextToControlDistance = 5
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.TextEditCalle
        Me.LayoutControlItem10.CustomizationFormText = "Calle"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 74)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(218, 24)
        Me.LayoutControlItem10.Text = "Calle"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(102, 13)
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.TextEditNumExterior
        Me.LayoutControlItem11.CustomizationFormText = "No. Exterior"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(418, 74)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(148, 24)
        Me.LayoutControlItem11.Text = "No. Exterior"
        Me.LayoutControlItem11.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(58, 13)
        Me.LayoutControlItem11.TextToControlDistance = 5
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.TextEditMunicipio
        Me.LayoutControlItem12.CustomizationFormText = "LayoutControlItem12"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(0, 98)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(325, 24)
        Me.LayoutControlItem12.Text = "Municipio"
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(102, 13)
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.TextEditEstado
        Me.LayoutControlItem13.CustomizationFormText = "LayoutControlItem13"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(325, 98)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(386, 24)
        Me.LayoutControlItem13.Text = "Estado"
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(102, 13)
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.TextEditPais
        Me.LayoutControlItem14.CustomizationFormText = "LayoutControlItem14"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(0, 122)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(200, 24)
        Me.LayoutControlItem14.Text = "País"
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(102, 13)
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.TextEditTelefono
        Me.LayoutControlItem15.CustomizationFormText = "Teléfono"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(395, 122)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(316, 24)
        Me.LayoutControlItem15.Text = "Teléfono"
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(102, 13)
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.Control = Me.TextEditCP
        Me.LayoutControlItem16.CustomizationFormText = "CP"
        Me.LayoutControlItem16.Location = New System.Drawing.Point(200, 122)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(195, 24)
        Me.LayoutControlItem16.Text = "CP"
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(102, 13)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.SimpleButtonCatalogoClientes
        Me.LayoutControlItem6.CustomizationFormText = "LayoutControlItem6"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(285, 0)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(55, 26)
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.DateEditFhaEntrada
        Me.LayoutControlItem8.CustomizationFormText = "LayoutControlItem8"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(331, 146)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(189, 24)
        Me.LayoutControlItem8.Text = "Fha. Entrada"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(102, 13)
        '
        'LayoutControlItemFhaSalida
        '
        Me.LayoutControlItemFhaSalida.Control = Me.DateEditFhaSalida
        Me.LayoutControlItemFhaSalida.CustomizationFormText = "LayoutControlItem22"
        Me.LayoutControlItemFhaSalida.Location = New System.Drawing.Point(520, 146)
        Me.LayoutControlItemFhaSalida.Name = "LayoutControlItemFhaSalida"
        Me.LayoutControlItemFhaSalida.Size = New System.Drawing.Size(191, 24)
        Me.LayoutControlItemFhaSalida.Text = "Fha. Salida"
        Me.LayoutControlItemFhaSalida.TextSize = New System.Drawing.Size(102, 13)
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.Control = Me.TextEditHuesped
        Me.LayoutControlItem17.CustomizationFormText = "Habitación"
        Me.LayoutControlItem17.Location = New System.Drawing.Point(162, 146)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(169, 24)
        Me.LayoutControlItem17.Text = "Huésped"
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(102, 13)
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.Control = Me.TextEditHabitc
        Me.LayoutControlItem18.CustomizationFormText = "Huésped"
        Me.LayoutControlItem18.Location = New System.Drawing.Point(0, 146)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(162, 24)
        Me.LayoutControlItem18.Text = "Habitación"
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(102, 13)
        '
        'NumCtaPgoLayoutControlItem
        '
        Me.NumCtaPgoLayoutControlItem.Control = Me.NumCtaPagoTextEdit
        Me.NumCtaPgoLayoutControlItem.CustomizationFormText = "Num. Cta. Pago"
        Me.NumCtaPgoLayoutControlItem.Location = New System.Drawing.Point(525, 26)
        Me.NumCtaPgoLayoutControlItem.Name = "NumCtaPgoLayoutControlItem"
        Me.NumCtaPgoLayoutControlItem.Size = New System.Drawing.Size(186, 24)
        Me.NumCtaPgoLayoutControlItem.Text = "Num. Cta. Pago"
        Me.NumCtaPgoLayoutControlItem.TextSize = New System.Drawing.Size(102, 13)
        '
        'LayoutControlItem22
        '
        Me.LayoutControlItem22.Control = Me.XtraImportCFDGrid1
        Me.LayoutControlItem22.CustomizationFormText = "LayoutControlItem22"
        Me.LayoutControlItem22.Location = New System.Drawing.Point(0, 196)
        Me.LayoutControlItem22.Name = "LayoutControlItem22"
        Me.LayoutControlItem22.Size = New System.Drawing.Size(711, 17)
        Me.LayoutControlItem22.TextSize = New System.Drawing.Size(102, 13)
        Me.LayoutControlItem22.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'LayoutControlItem25
        '
        Me.LayoutControlItem25.Control = Me.TextEditNumInterior
        Me.LayoutControlItem25.CustomizationFormText = "No. Interior"
        Me.LayoutControlItem25.Location = New System.Drawing.Point(566, 74)
        Me.LayoutControlItem25.Name = "LayoutControlItem25"
        Me.LayoutControlItem25.Size = New System.Drawing.Size(145, 24)
        Me.LayoutControlItem25.Text = "No. Interior"
        Me.LayoutControlItem25.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem25.TextSize = New System.Drawing.Size(56, 13)
        Me.LayoutControlItem25.TextToControlDistance = 5
        '
        'SimpleSeparator1
        '
        Me.SimpleSeparator1.AllowHotTrack = False
        Me.SimpleSeparator1.Location = New System.Drawing.Point(0, 215)
        Me.SimpleSeparator1.Name = "SimpleSeparator1"
        Me.SimpleSeparator1.Size = New System.Drawing.Size(711, 2)
        '
        'SimpleSeparator2
        '
        Me.SimpleSeparator2.AllowHotTrack = False
        Me.SimpleSeparator2.Location = New System.Drawing.Point(0, 170)
        Me.SimpleSeparator2.Name = "SimpleSeparator2"
        Me.SimpleSeparator2.Size = New System.Drawing.Size(711, 2)
        '
        'SimpleSeparator3
        '
        Me.SimpleSeparator3.AllowHotTrack = False
        Me.SimpleSeparator3.Location = New System.Drawing.Point(0, 213)
        Me.SimpleSeparator3.Name = "SimpleSeparator3"
        Me.SimpleSeparator3.Size = New System.Drawing.Size(711, 2)
        '
        'LayoutControlItem27
        '
        Me.LayoutControlItem27.Control = Me.TextEditPeriodicidad
        Me.LayoutControlItem27.Location = New System.Drawing.Point(0, 172)
        Me.LayoutControlItem27.Name = "LayoutControlItem27"
        Me.LayoutControlItem27.Size = New System.Drawing.Size(184, 24)
        Me.LayoutControlItem27.Text = "Periodicidad"
        Me.LayoutControlItem27.TextSize = New System.Drawing.Size(102, 13)
        '
        'ANIOLayoutControlItem
        '
        Me.ANIOLayoutControlItem.Control = Me.TextEditANIO
        Me.ANIOLayoutControlItem.ControlAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.ANIOLayoutControlItem.CustomizationFormText = "Huésped"
        Me.ANIOLayoutControlItem.Location = New System.Drawing.Point(359, 172)
        Me.ANIOLayoutControlItem.Name = "ANIOLayoutControlItem"
        Me.ANIOLayoutControlItem.Size = New System.Drawing.Size(171, 24)
        Me.ANIOLayoutControlItem.Text = "Año"
        Me.ANIOLayoutControlItem.TextSize = New System.Drawing.Size(102, 13)
        '
        'ExportacionLayoutControlItem1
        '
        Me.ExportacionLayoutControlItem1.Control = Me.TextEditExportacion
        Me.ExportacionLayoutControlItem1.ControlAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.ExportacionLayoutControlItem1.CustomizationFormText = "Huésped"
        Me.ExportacionLayoutControlItem1.Location = New System.Drawing.Point(530, 172)
        Me.ExportacionLayoutControlItem1.Name = "ExportacionLayoutControlItem1"
        Me.ExportacionLayoutControlItem1.Size = New System.Drawing.Size(181, 24)
        Me.ExportacionLayoutControlItem1.Text = "Exportación"
        Me.ExportacionLayoutControlItem1.TextSize = New System.Drawing.Size(102, 13)
        '
        'LayoutControlItem28
        '
        Me.LayoutControlItem28.Control = Me.TextEditMES
        Me.LayoutControlItem28.Location = New System.Drawing.Point(184, 172)
        Me.LayoutControlItem28.Name = "LayoutControlItem28"
        Me.LayoutControlItem28.Size = New System.Drawing.Size(175, 24)
        Me.LayoutControlItem28.Text = "Mes"
        Me.LayoutControlItem28.TextSize = New System.Drawing.Size(102, 13)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.TextEditSerie
        Me.LayoutControlItem2.CustomizationFormText = "Serie"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(553, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(158, 26)
        Me.LayoutControlItem2.Text = "Serie"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(102, 13)
        '
        'RegimenFiscalLayoutControlItem
        '
        Me.RegimenFiscalLayoutControlItem.Control = Me.TextEditRegimenFiscal
        Me.RegimenFiscalLayoutControlItem.ControlAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.RegimenFiscalLayoutControlItem.CustomizationFormText = "Huésped"
        Me.RegimenFiscalLayoutControlItem.Location = New System.Drawing.Point(530, 50)
        Me.RegimenFiscalLayoutControlItem.Name = "RegimenFiscalLayoutControlItem"
        Me.RegimenFiscalLayoutControlItem.Size = New System.Drawing.Size(181, 24)
        Me.RegimenFiscalLayoutControlItem.Text = "Regimen Fiscal"
        Me.RegimenFiscalLayoutControlItem.TextSize = New System.Drawing.Size(102, 13)
        '
        'UsoCFDI
        '
        Me.UsoCFDI.Control = Me.UsoCFDILookUpEdit
        Me.UsoCFDI.Location = New System.Drawing.Point(325, 50)
        Me.UsoCFDI.Name = "UsoCFDI"
        Me.UsoCFDI.Size = New System.Drawing.Size(205, 24)
        Me.UsoCFDI.TextSize = New System.Drawing.Size(102, 13)
        '
        'DefaultLookAndFeel1
        '
        Me.DefaultLookAndFeel1.LookAndFeel.SkinName = "DevExpress Style"
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.Control = Me.TextEditPropina
        Me.LayoutControlItem19.CustomizationFormText = "Propina"
        Me.LayoutControlItem19.Location = New System.Drawing.Point(0, 72)
        Me.LayoutControlItem19.Name = "LayoutControlItem23"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(286, 24)
        Me.LayoutControlItem19.Text = "Propina"
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(50, 13)
        '
        'xFEC500211
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(774, 613)
        Me.Controls.Add(Me.GeneralXtraTabControl)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.IconOptions.Icon = CType(resources.GetObject("xFEC500211.IconOptions.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(798, 700)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(784, 639)
        Me.Name = "xFEC500211"
        Me.Text = "Edición de Prefacturas"
        Me.Controls.SetChildIndex(Me.barDockControlTop, 0)
        Me.Controls.SetChildIndex(Me.barDockControlBottom, 0)
        Me.Controls.SetChildIndex(Me.barDockControlRight, 0)
        Me.Controls.SetChildIndex(Me.barDockControlLeft, 0)
        Me.Controls.SetChildIndex(Me.GeneralXtraTabControl, 0)
        Me.Controls.SetChildIndex(Me.StatusMinetraXtraStatusBar, 0)
        CType(Me.SmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GeneralBarManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.YearRepositoryItemSpinEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MonthRepositoryItemComboBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReportNameRepositoryItemTextEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GeneralXtraTabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GeneralXtraTabControl.ResumeLayout(False)
        Me.GeneralXtraTabPage.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.TextEditCondicionesPago.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditFormaDePago.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditeMail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditObservaciones.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditMetodoDePago.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.TextEditOtrosCargos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditGranTotal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditPropina.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditISH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditTotal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditIVA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditSubTotal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemIVA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemISH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.GridControlDetalles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.UsoCFDILookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditPais.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditHabitc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditMES.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditPeriodicidad.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditNumInterior.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumCtaPagoTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditFhaSalida.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditFhaSalida.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditFhaEntrada.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditFhaEntrada.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditHuesped.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditCP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditTelefono.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditEstado.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditMunicipio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditNumExterior.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditCalle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditColonia.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditNombreComercial.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditRazonSocial.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditRFC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditSerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditFecha.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditANIO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditRegimenFiscal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditExportacion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemFhaSalida, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumCtaPgoLayoutControlItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANIOLayoutControlItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ExportacionLayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RegimenFiscalLayoutControlItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UsoCFDI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
