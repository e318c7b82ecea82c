Partial Class xFEC540110
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC540110))
        Dim superToolTip11 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem161 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem121 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem31 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem162 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip12 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem163 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem122 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem32 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem164 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip13 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem165 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem123 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem33 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem166 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip14 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem167 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem124 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem34 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem168 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip15 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem169 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem125 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem35 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem170 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip16 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem171 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem126 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem36 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem172 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip17 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem173 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem127 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem37 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem174 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip18 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem175 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem128 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem38 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem176 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip19 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem177 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem129 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem39 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem178 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip20 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem179 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem130 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem40 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem180 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip21 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem181 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem131 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem41 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem182 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip22 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem183 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem132 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipTitleItem184 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.CFDs_Rowid = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.CFD_Serie = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.CFD_Folio = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Clientes_RFC = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.CFD_Status = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Clientes_NomComercial = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Clientes_Nombre = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.CFDs_ClaveConcepto = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.CFDs_Recalculo = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.CFD_ImporteSubTotal = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.CFD_Descuento = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit1B = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.CFD_Observaciones = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.CFDs_DesEstatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BardeSinTEspacios1 = New DevExpress.XtraGrid.GridControl()
        Me.Vista1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.Keyrow = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Consecutivo = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Clientes_Clave = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Clientes_Nombre21 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Col_Agrupado = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FDTD_Cantidad = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.CNTP_CSTSAT = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.CUNT_CSTSAT = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FDTD_Concepto = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.CFS_Vtas = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Ivas = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.T2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FDTD_ProdServ = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit2S = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.FDTD_StockCtrl2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit3B = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.FDTD_ObjetoImpuesto = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FDTD_TipoTasa = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Conceptos_Descrip = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FDTD_UnidadMedidaVenta = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FDTD_Concepto2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FDTD_PrecioUnitarioOTH = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FDTD_Descuento2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FDTD_ImporteIva2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FDTD_CalculaIva = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Cve_SAT = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.CheckedAplicaIEPS = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TipoFactor = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TasaCuota_IEPS = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FDTD_StockCtrl = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.FDTD_PorcIva = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.CheckedAplicaIVA = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit2B = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.ImagesProgressCirc = New DevExpress.Utils.ImageCollection(Me.components)
        Me.ProgressControl1 = New LORVAVEX.MINETRA.WinForms.XtraProgressControl()
        Me.PanelControlX1 = New DevExpress.XtraEditors.PanelControl()
        Me.Lista_Meses = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControlMes = New DevExpress.XtraEditors.LabelControl()
        Me.Minetra_SpinEditAnno = New DevExpress.XtraEditors.SpinEdit()
        Me.LabelAno = New DevExpress.XtraEditors.LabelControl()
        Me.Minetra_ButtonConsultar = New DevExpress.XtraEditors.SimpleButton()
        Me.ButtonExportar = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.BarraAcciones = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ButtonVistaPrevia = New DevExpress.XtraBars.BarButtonItem()
        Me.ButtonGridImprimir = New DevExpress.XtraBars.BarButtonItem()
        Me.ButtonEnvio = New DevExpress.XtraBars.BarButtonItem()
        Me.ButtonDetalle = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem()
        Me.ButtonExportarDatosGrid3 = New DevExpress.XtraBars.BarButtonItem()
        Me.ButtonCancelar = New DevExpress.XtraBars.BarButtonItem()
        Me.ButtonEnvioXRed = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem6 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem7 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarraEnvios = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ButtonSunTax = New DevExpress.XtraBars.BarButtonItem()
        Me.ButtonGenerarDatosEnvio = New DevExpress.XtraBars.BarButtonItem()
        Me.ButtonConfig = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ButtonEnvioXImpresion = New DevExpress.XtraBars.BarButtonItem()
        Me.ButtonCFDI = New DevExpress.XtraBars.BarButtonItem()
        Me.ButtonReintegrar = New DevExpress.XtraBars.BarButtonItem()
        Me.ButtonEnvioXemail = New DevExpress.XtraBars.BarButtonItem()
        Me.ButtonEnvioXemail_inTerminos = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem5 = New DevExpress.XtraBars.BarButtonItem()
        Me.SkinHelpControl1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.RPTBD_Fctrk_CFDsListado1 = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_CFDsListado()
        Me.WaitForm1DevEx1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.WaitForm1), True, True)
        Me.CachedRpt_Fctrk_CFDsListado1Resumen1 = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado1VSR1 = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado1Xcliente1 = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado1Xconcepto1 = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_FactCFD1 = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado1PorProd = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_Rentenciones1RetIVA = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_Retencion()
        Me.CachedRpt_Fctrk_Rentenciones1RetISR = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_Retencion()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1B, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BardeSinTEspacios1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Vista1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit2S, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit3B, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FDTD_StockCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit2B, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImagesProgressCirc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControlX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControlX1.SuspendLayout()
        CType(Me.Lista_Meses.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Minetra_SpinEditAnno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.ButtonExportar, Me.ButtonVistaPrevia, Me.ButtonGridImprimir, Me.ButtonEnvio, Me.ButtonDetalle, Me.ButtonGenerarDatosEnvio, Me.ButtonCFDI, Me.ButtonReintegrar, Me.ButtonCancelar, Me.ButtonConfig, Me.ButtonEnvioXemail, Me.ButtonEnvioXemail_inTerminos, Me.ButtonEnvioXImpresion, Me.ButtonEnvioXRed, Me.ButtonSunTax, Me.BarButtonItem1, Me.BarButtonItem2, Me.BarButtonItem3, Me.ButtonExportarDatosGrid3, Me.BarButtonItem4, Me.BarButtonItem5, Me.BarButtonItem6, Me.BarButtonItem7})
        Me.RibbonControl.LargeImages = Me.ImagesProgressCirc
        Me.RibbonControl.MaxItemId = 32
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.Size = New System.Drawing.Size(1360, 131)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.BardeSinTEspacios1)
        Me.ClientPanel.Controls.Add(Me.ProgressControl1)
        Me.ClientPanel.Controls.Add(Me.PanelControlX1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 131)
        Me.ClientPanel.Size = New System.Drawing.Size(1360, 417)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "Report.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "Excel 1.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "Excel 2.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Add.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(4, "Edit1.png")
        '
        'GridView2
        '
        Me.GridView2.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.CFDs_Rowid, Me.CFD_Serie, Me.CFD_Folio, Me.Clientes_RFC, Me.CFD_Status, Me.Clientes_NomComercial, Me.Clientes_Nombre, Me.CFDs_ClaveConcepto, Me.CFDs_Recalculo, Me.CFD_ImporteSubTotal, Me.CFD_Descuento, Me.CFD_Observaciones, Me.CFDs_DesEstatus})
        Me.GridView2.GridControl = Me.BardeSinTEspacios1
        Me.GridView2.Name = "GridView2"
        Me.GridView2.OptionsView.ShowGroupPanel = False
        '
        'CFDs_Rowid
        '
        Me.CFDs_Rowid.Caption = "Rowid"
        Me.CFDs_Rowid.FieldName = "CFDs_Rowid"
        Me.CFDs_Rowid.Name = "CFDs_Rowid"
        Me.CFDs_Rowid.Width = 300
        '
        'CFD_Serie
        '
        Me.CFD_Serie.Caption = "Serie"
        Me.CFD_Serie.FieldName = "CFD_Serie"
        Me.CFD_Serie.Name = "CFD_Serie"
        '
        'CFD_Folio
        '
        Me.CFD_Folio.Caption = "Folio"
        Me.CFD_Folio.FieldName = "CFD_Folio"
        Me.CFD_Folio.Name = "CFD_Folio"
        Me.CFD_Folio.OptionsColumn.AllowEdit = False
        Me.CFD_Folio.OptionsColumn.ReadOnly = True
        Me.CFD_Folio.Visible = True
        Me.CFD_Folio.VisibleIndex = 1
        Me.CFD_Folio.Width = 158
        '
        'Clientes_RFC
        '
        Me.Clientes_RFC.Caption = "RFC"
        Me.Clientes_RFC.DisplayFormat.FormatString = "{0:n2}"
        Me.Clientes_RFC.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.Clientes_RFC.FieldName = "Clientes_RFC"
        Me.Clientes_RFC.Name = "Clientes_RFC"
        Me.Clientes_RFC.OptionsColumn.AllowEdit = False
        Me.Clientes_RFC.OptionsColumn.ReadOnly = True
        Me.Clientes_RFC.Visible = True
        Me.Clientes_RFC.VisibleIndex = 2
        Me.Clientes_RFC.Width = 144
        '
        'CFD_Status
        '
        Me.CFD_Status.Caption = "Estatus"
        Me.CFD_Status.FieldName = "CFD_Status"
        Me.CFD_Status.Name = "CFD_Status"
        Me.CFD_Status.OptionsColumn.AllowEdit = False
        Me.CFD_Status.OptionsColumn.AllowFocus = False
        Me.CFD_Status.OptionsColumn.ReadOnly = True
        Me.CFD_Status.Visible = True
        Me.CFD_Status.VisibleIndex = 3
        Me.CFD_Status.Width = 126
        '
        'Clientes_NomComercial
        '
        Me.Clientes_NomComercial.Caption = "Nombre Comercial"
        Me.Clientes_NomComercial.FieldName = "Clientes_NomComercial"
        Me.Clientes_NomComercial.Name = "Clientes_NomComercial"
        '
        'Clientes_Nombre
        '
        Me.Clientes_Nombre.Caption = "Nombre Cliente"
        Me.Clientes_Nombre.FieldName = "Clientes_Nombre"
        Me.Clientes_Nombre.Name = "Clientes_Nombre"
        Me.Clientes_Nombre.OptionsColumn.AllowEdit = False
        Me.Clientes_Nombre.OptionsColumn.AllowFocus = False
        Me.Clientes_Nombre.OptionsColumn.ReadOnly = True
        Me.Clientes_Nombre.Visible = True
        Me.Clientes_Nombre.VisibleIndex = 4
        Me.Clientes_Nombre.Width = 120
        '
        'CFDs_ClaveConcepto
        '
        Me.CFDs_ClaveConcepto.Caption = "Clave Concepto"
        Me.CFDs_ClaveConcepto.FieldName = "CFDs_ClaveConcepto"
        Me.CFDs_ClaveConcepto.Name = "CFDs_ClaveConcepto"
        Me.CFDs_ClaveConcepto.OptionsColumn.AllowEdit = False
        Me.CFDs_ClaveConcepto.OptionsColumn.ReadOnly = True
        Me.CFDs_ClaveConcepto.Visible = True
        Me.CFDs_ClaveConcepto.VisibleIndex = 0
        Me.CFDs_ClaveConcepto.Width = 336
        '
        'CFDs_Recalculo
        '
        Me.CFDs_Recalculo.Caption = "Recalculo"
        Me.CFDs_Recalculo.FieldName = "CFDs_Recalculo"
        Me.CFDs_Recalculo.Name = "CFDs_Recalculo"
        Me.CFDs_Recalculo.OptionsColumn.AllowEdit = False
        Me.CFDs_Recalculo.Visible = True
        Me.CFDs_Recalculo.VisibleIndex = 5
        Me.CFDs_Recalculo.Width = 133
        '
        'CFD_ImporteSubTotal
        '
        Me.CFD_ImporteSubTotal.Caption = ""
        Me.CFD_ImporteSubTotal.FieldName = "FDTD_TipoTasa"
        Me.CFD_ImporteSubTotal.Name = "CFD_ImporteSubTotal"
        Me.CFD_ImporteSubTotal.OptionsColumn.AllowEdit = False
        Me.CFD_ImporteSubTotal.Visible = True
        Me.CFD_ImporteSubTotal.VisibleIndex = 6
        Me.CFD_ImporteSubTotal.Width = 175
        '
        'CFD_Descuento
        '
        Me.CFD_Descuento.Caption = ""
        Me.CFD_Descuento.ColumnEdit = Me.RepositoryItemCheckEdit1B
        Me.CFD_Descuento.FieldName = ""
        Me.CFD_Descuento.Name = "CFD_Descuento"
        Me.CFD_Descuento.OptionsColumn.AllowEdit = False
        Me.CFD_Descuento.OptionsColumn.ReadOnly = True
        Me.CFD_Descuento.Visible = True
        Me.CFD_Descuento.VisibleIndex = 7
        Me.CFD_Descuento.Width = 150
        '
        'RepositoryItemCheckEdit1B
        '
        Me.RepositoryItemCheckEdit1B.AutoHeight = False
        Me.RepositoryItemCheckEdit1B.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.RepositoryItemCheckEdit1B.Name = "RepositoryItemCheckEdit1B"
        Me.RepositoryItemCheckEdit1B.PictureChecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.Check2_Small
        '
        'CFD_Observaciones
        '
        Me.CFD_Observaciones.Caption = "Observaciones"
        Me.CFD_Observaciones.FieldName = "CFD_Observaciones"
        Me.CFD_Observaciones.Name = "CFD_Observaciones"
        Me.CFD_Observaciones.OptionsColumn.AllowEdit = False
        '
        'CFDs_DesEstatus
        '
        Me.CFDs_DesEstatus.Caption = "Des_Estatus"
        Me.CFDs_DesEstatus.FieldName = "CFDs_DesEstatus"
        Me.CFDs_DesEstatus.Name = "CFDs_DesEstatus"
        Me.CFDs_DesEstatus.OptionsColumn.AllowEdit = False
        '
        'BardeSinTEspacios1
        '
        Me.BardeSinTEspacios1.Dock = System.Windows.Forms.DockStyle.Fill
        GridLevelNode1.LevelTemplate = Me.GridView2
        GridLevelNode1.RelationName = "DetalleGrid"
        Me.BardeSinTEspacios1.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1})
        Me.BardeSinTEspacios1.Location = New System.Drawing.Point(0, 27)
        Me.BardeSinTEspacios1.MainView = Me.Vista1
        Me.BardeSinTEspacios1.Name = "BardeSinTEspacios1"
        Me.BardeSinTEspacios1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEdit2S, Me.RepositoryItemCheckEdit3B, Me.RepositoryItemCheckEdit2B, Me.FDTD_StockCtrl, Me.RepositoryItemCheckEdit1B})
        Me.BardeSinTEspacios1.Size = New System.Drawing.Size(1360, 390)
        Me.BardeSinTEspacios1.TabIndex = 9
        Me.BardeSinTEspacios1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.Vista1, Me.GridView2})
        '
        'Vista1
        '
        Me.Vista1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.Keyrow, Me.Consecutivo, Me.Clientes_Clave, Me.Clientes_Nombre21, Me.Col_Agrupado, Me.FDTD_Cantidad, Me.CNTP_CSTSAT, Me.CUNT_CSTSAT, Me.FDTD_Concepto, Me.CFS_Vtas, Me.Ivas, Me.T2, Me.FDTD_ProdServ, Me.FDTD_StockCtrl2, Me.FDTD_ObjetoImpuesto, Me.FDTD_TipoTasa, Me.Conceptos_Descrip, Me.FDTD_UnidadMedidaVenta, Me.FDTD_Concepto2, Me.FDTD_PrecioUnitarioOTH, Me.FDTD_Descuento2, Me.FDTD_ImporteIva2, Me.FDTD_CalculaIva, Me.Cve_SAT, Me.CheckedAplicaIEPS, Me.TipoFactor, Me.TasaCuota_IEPS, Me.FDTD_PorcIva, Me.CheckedAplicaIVA})
        Me.Vista1.CustomizationFormBounds = New System.Drawing.Rectangle(607, 480, 216, 183)
        Me.Vista1.GridControl = Me.BardeSinTEspacios1
        Me.Vista1.GroupPanelText = "Arrastre aquí si desea detalle"
        Me.Vista1.GroupSummary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "FDTD_Importe", Me.CFS_Vtas, "{0:n2}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Iva", Me.Ivas, "{0:n2}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Total", Me.T2, "{0:n2}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "FDTD_CalculaIva", Me.FDTD_CalculaIva, String.Empty)})
        Me.Vista1.Name = "Vista1"
        Me.Vista1.OptionsView.ColumnAutoWidth = False
        Me.Vista1.OptionsView.ShowFooter = True
        '
        'Keyrow
        '
        Me.Keyrow.Caption = "Keyrow"
        Me.Keyrow.FieldName = "Keyrow"
        Me.Keyrow.Name = "Keyrow"
        Me.Keyrow.OptionsColumn.AllowEdit = False
        '
        'Consecutivo
        '
        Me.Consecutivo.Caption = "Fc_NumFac"
        Me.Consecutivo.FieldName = "Fc_NumFac"
        Me.Consecutivo.Name = "Consecutivo"
        Me.Consecutivo.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "Fc_NumFac", "")})
        Me.Consecutivo.Visible = True
        Me.Consecutivo.VisibleIndex = 0
        '
        'Clientes_Clave
        '
        Me.Clientes_Clave.Caption = "Cliente"
        Me.Clientes_Clave.FieldName = "Clientes_Clave"
        Me.Clientes_Clave.Name = "Clientes_Clave"
        Me.Clientes_Clave.OptionsColumn.AllowEdit = False
        Me.Clientes_Clave.OptionsColumn.ReadOnly = True
        Me.Clientes_Clave.Visible = True
        Me.Clientes_Clave.VisibleIndex = 1
        '
        'Clientes_Nombre21
        '
        Me.Clientes_Nombre21.Caption = "Documento"
        Me.Clientes_Nombre21.FieldName = "Documento"
        Me.Clientes_Nombre21.Name = "Clientes_Nombre21"
        Me.Clientes_Nombre21.OptionsColumn.AllowEdit = False
        Me.Clientes_Nombre21.OptionsColumn.ReadOnly = True
        Me.Clientes_Nombre21.Visible = True
        Me.Clientes_Nombre21.VisibleIndex = 2
        '
        'Col_Agrupado
        '
        Me.Col_Agrupado.Caption = "Fecha Factura"
        Me.Col_Agrupado.FieldName = "RcbD_FechaVto"
        Me.Col_Agrupado.Name = "Col_Agrupado"
        Me.Col_Agrupado.OptionsColumn.AllowEdit = False
        Me.Col_Agrupado.OptionsColumn.AllowFocus = False
        Me.Col_Agrupado.OptionsColumn.ReadOnly = True
        Me.Col_Agrupado.Visible = True
        Me.Col_Agrupado.VisibleIndex = 3
        '
        'FDTD_Cantidad
        '
        Me.FDTD_Cantidad.Caption = "Cantidad"
        Me.FDTD_Cantidad.DisplayFormat.FormatString = ""
        Me.FDTD_Cantidad.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.FDTD_Cantidad.FieldName = "FDTD_Cantidad"
        Me.FDTD_Cantidad.Name = "FDTD_Cantidad"
        Me.FDTD_Cantidad.OptionsColumn.AllowEdit = False
        Me.FDTD_Cantidad.OptionsColumn.ReadOnly = True
        Me.FDTD_Cantidad.Visible = True
        Me.FDTD_Cantidad.VisibleIndex = 4
        '
        'CNTP_CSTSAT
        '
        Me.CNTP_CSTSAT.Caption = "Cve_ProdSAT"
        Me.CNTP_CSTSAT.DisplayFormat.FormatString = ""
        Me.CNTP_CSTSAT.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.CNTP_CSTSAT.FieldName = "CNTP_CSTSAT"
        Me.CNTP_CSTSAT.Name = "CNTP_CSTSAT"
        Me.CNTP_CSTSAT.OptionsColumn.AllowEdit = False
        Me.CNTP_CSTSAT.OptionsColumn.AllowFocus = False
        Me.CNTP_CSTSAT.OptionsColumn.ReadOnly = True
        Me.CNTP_CSTSAT.Visible = True
        Me.CNTP_CSTSAT.VisibleIndex = 5
        '
        'CUNT_CSTSAT
        '
        Me.CUNT_CSTSAT.Caption = "Cve_UnitSAT"
        Me.CUNT_CSTSAT.FieldName = "CUNT_CSTSAT"
        Me.CUNT_CSTSAT.Name = "CUNT_CSTSAT"
        Me.CUNT_CSTSAT.OptionsColumn.AllowEdit = False
        Me.CUNT_CSTSAT.OptionsColumn.ReadOnly = True
        Me.CUNT_CSTSAT.Visible = True
        Me.CUNT_CSTSAT.VisibleIndex = 6
        '
        'FDTD_Concepto
        '
        Me.FDTD_Concepto.Caption = "Detalle"
        Me.FDTD_Concepto.FieldName = "FDTD_Concepto"
        Me.FDTD_Concepto.Name = "FDTD_Concepto"
        Me.FDTD_Concepto.OptionsColumn.AllowEdit = False
        Me.FDTD_Concepto.OptionsColumn.ReadOnly = True
        Me.FDTD_Concepto.Visible = True
        Me.FDTD_Concepto.VisibleIndex = 7
        '
        'CFS_Vtas
        '
        Me.CFS_Vtas.Caption = "Ventas"
        Me.CFS_Vtas.DisplayFormat.FormatString = "{0:n2}"
        Me.CFS_Vtas.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.CFS_Vtas.FieldName = "FDTD_Importe"
        Me.CFS_Vtas.Name = "CFS_Vtas"
        Me.CFS_Vtas.OptionsColumn.AllowEdit = False
        Me.CFS_Vtas.OptionsColumn.ReadOnly = True
        Me.CFS_Vtas.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "FDTD_Importe", "{0:n2}")})
        Me.CFS_Vtas.Visible = True
        Me.CFS_Vtas.VisibleIndex = 8
        '
        'Ivas
        '
        Me.Ivas.Caption = "Iva"
        Me.Ivas.DisplayFormat.FormatString = "{0:n2}"
        Me.Ivas.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.Ivas.FieldName = "Iva"
        Me.Ivas.Name = "Ivas"
        Me.Ivas.OptionsColumn.AllowEdit = False
        Me.Ivas.OptionsColumn.ReadOnly = True
        Me.Ivas.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Iva", "{0:n2}")})
        Me.Ivas.Visible = True
        Me.Ivas.VisibleIndex = 9
        '
        'T2
        '
        Me.T2.Caption = "Total"
        Me.T2.DisplayFormat.FormatString = "{0:n2}"
        Me.T2.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.T2.FieldName = "Total"
        Me.T2.Name = "T2"
        Me.T2.OptionsColumn.AllowEdit = False
        Me.T2.OptionsColumn.ReadOnly = True
        Me.T2.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Total", "{0:n2}")})
        Me.T2.Visible = True
        Me.T2.VisibleIndex = 10
        '
        'FDTD_ProdServ
        '
        Me.FDTD_ProdServ.Caption = "Servicio"
        Me.FDTD_ProdServ.ColumnEdit = Me.RepositoryItemCheckEdit2S
        Me.FDTD_ProdServ.FieldName = "FDTD_ProdServ"
        Me.FDTD_ProdServ.Name = "FDTD_ProdServ"
        Me.FDTD_ProdServ.OptionsColumn.AllowEdit = False
        Me.FDTD_ProdServ.OptionsColumn.ReadOnly = True
        Me.FDTD_ProdServ.Visible = True
        Me.FDTD_ProdServ.VisibleIndex = 11
        '
        'RepositoryItemCheckEdit2S
        '
        Me.RepositoryItemCheckEdit2S.AutoHeight = False
        Me.RepositoryItemCheckEdit2S.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.RepositoryItemCheckEdit2S.Name = "RepositoryItemCheckEdit2S"
        Me.RepositoryItemCheckEdit2S.PictureChecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.Check2_Small
        '
        'FDTD_StockCtrl2
        '
        Me.FDTD_StockCtrl2.Caption = "Inventario"
        Me.FDTD_StockCtrl2.ColumnEdit = Me.RepositoryItemCheckEdit3B
        Me.FDTD_StockCtrl2.FieldName = "FDTD_StockCtrl"
        Me.FDTD_StockCtrl2.Name = "FDTD_StockCtrl2"
        Me.FDTD_StockCtrl2.OptionsColumn.AllowEdit = False
        Me.FDTD_StockCtrl2.OptionsColumn.ReadOnly = True
        Me.FDTD_StockCtrl2.Visible = True
        Me.FDTD_StockCtrl2.VisibleIndex = 12
        '
        'RepositoryItemCheckEdit3B
        '
        Me.RepositoryItemCheckEdit3B.AutoHeight = False
        Me.RepositoryItemCheckEdit3B.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.RepositoryItemCheckEdit3B.Name = "RepositoryItemCheckEdit3B"
        Me.RepositoryItemCheckEdit3B.PictureChecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.Check_Small
        '
        'FDTD_ObjetoImpuesto
        '
        Me.FDTD_ObjetoImpuesto.Caption = "Id_ObjetoImpto"
        Me.FDTD_ObjetoImpuesto.FieldName = "FDTD_ObjetoImpuesto"
        Me.FDTD_ObjetoImpuesto.Name = "FDTD_ObjetoImpuesto"
        Me.FDTD_ObjetoImpuesto.OptionsColumn.AllowEdit = False
        Me.FDTD_ObjetoImpuesto.OptionsColumn.ReadOnly = True
        Me.FDTD_ObjetoImpuesto.Visible = True
        Me.FDTD_ObjetoImpuesto.VisibleIndex = 14
        '
        'FDTD_TipoTasa
        '
        Me.FDTD_TipoTasa.Caption = "TipoTasa"
        Me.FDTD_TipoTasa.FieldName = "FDTD_TipoTasa"
        Me.FDTD_TipoTasa.Name = "FDTD_TipoTasa"
        Me.FDTD_TipoTasa.OptionsColumn.AllowEdit = False
        Me.FDTD_TipoTasa.OptionsColumn.AllowFocus = False
        Me.FDTD_TipoTasa.OptionsColumn.ReadOnly = True
        Me.FDTD_TipoTasa.Visible = True
        Me.FDTD_TipoTasa.VisibleIndex = 15
        '
        'Conceptos_Descrip
        '
        Me.Conceptos_Descrip.Caption = "Detalle"
        Me.Conceptos_Descrip.FieldName = "Conceptos_Descrip"
        Me.Conceptos_Descrip.Name = "Conceptos_Descrip"
        Me.Conceptos_Descrip.OptionsColumn.AllowEdit = False
        Me.Conceptos_Descrip.OptionsColumn.ReadOnly = True
        '
        'FDTD_UnidadMedidaVenta
        '
        Me.FDTD_UnidadMedidaVenta.Caption = "UnidadMedidaVenta"
        Me.FDTD_UnidadMedidaVenta.FieldName = "FDTD_UnidadMedidaVenta"
        Me.FDTD_UnidadMedidaVenta.Name = "FDTD_UnidadMedidaVenta"
        Me.FDTD_UnidadMedidaVenta.OptionsColumn.AllowEdit = False
        Me.FDTD_UnidadMedidaVenta.OptionsColumn.ReadOnly = True
        '
        'FDTD_Concepto2
        '
        Me.FDTD_Concepto2.Caption = "Concepto"
        Me.FDTD_Concepto2.FieldName = "FDTD_Concepto"
        Me.FDTD_Concepto2.Name = "FDTD_Concepto2"
        Me.FDTD_Concepto2.OptionsColumn.AllowEdit = False
        Me.FDTD_Concepto2.OptionsColumn.ReadOnly = True
        '
        'FDTD_PrecioUnitarioOTH
        '
        Me.FDTD_PrecioUnitarioOTH.Caption = "Precio Unitario"
        Me.FDTD_PrecioUnitarioOTH.FieldName = "FDTD_PrecioUnitarioOTH"
        Me.FDTD_PrecioUnitarioOTH.Name = "FDTD_PrecioUnitarioOTH"
        Me.FDTD_PrecioUnitarioOTH.OptionsColumn.AllowEdit = False
        Me.FDTD_PrecioUnitarioOTH.OptionsColumn.ReadOnly = True
        '
        'FDTD_Descuento2
        '
        Me.FDTD_Descuento2.Caption = "Descuento"
        Me.FDTD_Descuento2.FieldName = "FDTD_Descuento"
        Me.FDTD_Descuento2.Name = "FDTD_Descuento2"
        Me.FDTD_Descuento2.OptionsColumn.AllowEdit = False
        Me.FDTD_Descuento2.OptionsColumn.ReadOnly = True
        '
        'FDTD_ImporteIva2
        '
        Me.FDTD_ImporteIva2.Caption = "Iva"
        Me.FDTD_ImporteIva2.DisplayFormat.FormatString = "{0:n2}"
        Me.FDTD_ImporteIva2.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.FDTD_ImporteIva2.FieldName = "FDTD_ImporteIva"
        Me.FDTD_ImporteIva2.Name = "FDTD_ImporteIva2"
        Me.FDTD_ImporteIva2.OptionsColumn.AllowEdit = False
        Me.FDTD_ImporteIva2.OptionsColumn.ReadOnly = True
        '
        'FDTD_CalculaIva
        '
        Me.FDTD_CalculaIva.Caption = ""
        Me.FDTD_CalculaIva.ColumnEdit = Me.RepositoryItemCheckEdit3B
        Me.FDTD_CalculaIva.FieldName = "FDTD_CalculaIva"
        Me.FDTD_CalculaIva.Name = "FDTD_CalculaIva"
        Me.FDTD_CalculaIva.OptionsColumn.AllowEdit = False
        Me.FDTD_CalculaIva.OptionsColumn.ReadOnly = True
        Me.FDTD_CalculaIva.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "FDTD_CalculaIva", "{0:n2}")})
        Me.FDTD_CalculaIva.Visible = True
        Me.FDTD_CalculaIva.VisibleIndex = 13
        '
        'Cve_SAT
        '
        Me.Cve_SAT.Caption = "Cve_SAT"
        Me.Cve_SAT.FieldName = "Cve_SAT"
        Me.Cve_SAT.Name = "Cve_SAT"
        '
        'CheckedAplicaIEPS
        '
        Me.CheckedAplicaIEPS.Caption = "AplicaIEPS"
        Me.CheckedAplicaIEPS.ColumnEdit = Me.RepositoryItemCheckEdit3B
        Me.CheckedAplicaIEPS.FieldName = "CheckedAplicaIEPS"
        Me.CheckedAplicaIEPS.Name = "CheckedAplicaIEPS"
        Me.CheckedAplicaIEPS.OptionsColumn.AllowEdit = False
        Me.CheckedAplicaIEPS.OptionsColumn.ReadOnly = True
        Me.CheckedAplicaIEPS.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "CheckedAplicaIEPS", "{0:n2}")})
        Me.CheckedAplicaIEPS.Visible = True
        Me.CheckedAplicaIEPS.VisibleIndex = 16
        '
        'TipoFactor
        '
        Me.TipoFactor.Caption = "TipoFactor"
        Me.TipoFactor.DisplayFormat.FormatString = "{0:n2}"
        Me.TipoFactor.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TipoFactor.FieldName = "TipoFactor"
        Me.TipoFactor.Name = "TipoFactor"
        Me.TipoFactor.OptionsColumn.AllowEdit = False
        Me.TipoFactor.OptionsColumn.ReadOnly = True
        Me.TipoFactor.Visible = True
        Me.TipoFactor.VisibleIndex = 17
        '
        'TasaCuota_IEPS
        '
        Me.TasaCuota_IEPS.Caption = "TasaCuota_IEPS"
        Me.TasaCuota_IEPS.ColumnEdit = Me.FDTD_StockCtrl
        Me.TasaCuota_IEPS.FieldName = "TasaCuota_IEPS"
        Me.TasaCuota_IEPS.Name = "TasaCuota_IEPS"
        Me.TasaCuota_IEPS.OptionsColumn.AllowEdit = False
        Me.TasaCuota_IEPS.OptionsColumn.ReadOnly = True
        Me.TasaCuota_IEPS.Visible = True
        Me.TasaCuota_IEPS.VisibleIndex = 18
        '
        'FDTD_StockCtrl
        '
        Me.FDTD_StockCtrl.AutoHeight = False
        Me.FDTD_StockCtrl.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.FDTD_StockCtrl.Name = "FDTD_StockCtrl"
        Me.FDTD_StockCtrl.PictureChecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.Check_Small
        Me.FDTD_StockCtrl.PictureGrayed = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.Grayed_Small
        Me.FDTD_StockCtrl.PictureUnchecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.Unchecked_Small
        '
        'FDTD_PorcIva
        '
        Me.FDTD_PorcIva.Caption = "%Iva"
        Me.FDTD_PorcIva.FieldName = "FDTD_PorcIva"
        Me.FDTD_PorcIva.Name = "FDTD_PorcIva"
        '
        'CheckedAplicaIVA
        '
        Me.CheckedAplicaIVA.Caption = "AplicaIVA"
        Me.CheckedAplicaIVA.FieldName = "CheckedAplicaIVA"
        Me.CheckedAplicaIVA.Name = "CheckedAplicaIVA"
        '
        'RepositoryItemCheckEdit2B
        '
        Me.RepositoryItemCheckEdit2B.AutoHeight = False
        Me.RepositoryItemCheckEdit2B.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.RepositoryItemCheckEdit2B.DisplayValueChecked = ""
        Me.RepositoryItemCheckEdit2B.DisplayValueGrayed = ""
        Me.RepositoryItemCheckEdit2B.Name = "RepositoryItemCheckEdit2B"
        '
        'ImagesProgressCirc
        '
        Me.ImagesProgressCirc.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImagesProgressCirc.ImageStream = CType(resources.GetObject("ImagesProgressCirc.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImagesProgressCirc.Images.SetKeyName(0, "")
        Me.ImagesProgressCirc.Images.SetKeyName(1, "")
        Me.ImagesProgressCirc.Images.SetKeyName(2, "")
        Me.ImagesProgressCirc.Images.SetKeyName(3, "")
        Me.ImagesProgressCirc.Images.SetKeyName(4, "Excel 2.png")
        Me.ImagesProgressCirc.Images.SetKeyName(5, "")
        Me.ImagesProgressCirc.Images.SetKeyName(6, "Test.png")
        Me.ImagesProgressCirc.Images.SetKeyName(7, "")
        Me.ImagesProgressCirc.Images.SetKeyName(8, "Proveedor_16x16.png")
        Me.ImagesProgressCirc.Images.SetKeyName(9, "PrintAddress.png")
        Me.ImagesProgressCirc.Images.SetKeyName(10, "Pdf.png")
        Me.ImagesProgressCirc.Images.SetKeyName(11, "Export.png")
        Me.ImagesProgressCirc.Images.SetKeyName(12, "New_CFDI_40.png")
        Me.ImagesProgressCirc.Images.SetKeyName(13, "")
        Me.ImagesProgressCirc.Images.SetKeyName(14, "")
        Me.ImagesProgressCirc.Images.SetKeyName(15, "")
        Me.ImagesProgressCirc.Images.SetKeyName(16, "")
        Me.ImagesProgressCirc.Images.SetKeyName(17, "Class Properties.png")
        Me.ImagesProgressCirc.Images.SetKeyName(18, "Class Signature.png")
        Me.ImagesProgressCirc.Images.SetKeyName(19, "")
        Me.ImagesProgressCirc.Images.SetKeyName(20, "generic.png")
        Me.ImagesProgressCirc.Images.SetKeyName(21, "generic.png")
        Me.ImagesProgressCirc.Images.SetKeyName(22, "generic.png")
        Me.ImagesProgressCirc.Images.SetKeyName(23, "generic.png")
        Me.ImagesProgressCirc.Images.SetKeyName(24, "generic.png")
        Me.ImagesProgressCirc.Images.SetKeyName(25, "new-document-11.png")
        Me.ImagesProgressCirc.Images.SetKeyName(26, "new-document-11.png")
        Me.ImagesProgressCirc.Images.SetKeyName(27, "new-document-11.png")
        '
        'ProgressControl1
        '
        Me.ProgressControl1.Location = New System.Drawing.Point(351, 101)
        Me.ProgressControl1.MaxValue = 100
        Me.ProgressControl1.MinValue = 0
        Me.ProgressControl1.Name = "ProgressControl1"
        Me.ProgressControl1.ShowPorcentage = False
        Me.ProgressControl1.Size = New System.Drawing.Size(126, 121)
        Me.ProgressControl1.Step = 0
        Me.ProgressControl1.TabIndex = 11
        Me.ProgressControl1.Value = 0
        Me.ProgressControl1.Visible = False
        '
        'PanelControlX1
        '
        Me.PanelControlX1.Controls.Add(Me.Lista_Meses)
        Me.PanelControlX1.Controls.Add(Me.LabelControlMes)
        Me.PanelControlX1.Controls.Add(Me.Minetra_SpinEditAnno)
        Me.PanelControlX1.Controls.Add(Me.LabelAno)
        Me.PanelControlX1.Controls.Add(Me.Minetra_ButtonConsultar)
        Me.PanelControlX1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControlX1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControlX1.Name = "PanelControlX1"
        Me.PanelControlX1.Size = New System.Drawing.Size(1360, 27)
        Me.PanelControlX1.TabIndex = 10
        '
        'Lista_Meses
        '
        Me.Lista_Meses.Location = New System.Drawing.Point(150, 2)
        Me.Lista_Meses.MenuManager = Me.RibbonControl
        Me.Lista_Meses.Name = "Lista_Meses"
        Me.Lista_Meses.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.Lista_Meses.Properties.Items.AddRange(New Object() {"1 ENERO", "2 FEBRERO", "3 MARZO", "4 ABRIL", "5 MAYO", "6 JUNIO", "7 JULIO", "8 AGOSTO", "9 SEPTIEMBRE", "10 OCTUBRE", "11 NOVIEMBRE", "12 DICIEMBRE"})
        Me.Lista_Meses.Size = New System.Drawing.Size(100, 20)
        Me.Lista_Meses.TabIndex = 6
        '
        'LabelControlMes
        '
        Me.LabelControlMes.Location = New System.Drawing.Point(123, 6)
        Me.LabelControlMes.Name = "LabelControlMes"
        Me.LabelControlMes.Size = New System.Drawing.Size(23, 13)
        Me.LabelControlMes.TabIndex = 5
        Me.LabelControlMes.Text = "Mes:"
        '
        'Minetra_SpinEditAnno
        '
        Me.Minetra_SpinEditAnno.EditValue = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.Minetra_SpinEditAnno.Location = New System.Drawing.Point(41, 2)
        Me.Minetra_SpinEditAnno.MenuManager = Me.RibbonControl
        Me.Minetra_SpinEditAnno.Name = "Minetra_SpinEditAnno"
        Me.Minetra_SpinEditAnno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.Minetra_SpinEditAnno.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.Minetra_SpinEditAnno.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.Minetra_SpinEditAnno.Properties.IsFloatValue = False
        Me.Minetra_SpinEditAnno.Properties.Mask.EditMask = "n0"
        Me.Minetra_SpinEditAnno.Properties.MaxLength = 4
        Me.Minetra_SpinEditAnno.Properties.MaxValue = New Decimal(New Integer() {2100, 0, 0, 0})
        Me.Minetra_SpinEditAnno.Properties.MinValue = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.Minetra_SpinEditAnno.Size = New System.Drawing.Size(61, 20)
        Me.Minetra_SpinEditAnno.TabIndex = 4
        '
        'LabelAno
        '
        Me.LabelAno.Location = New System.Drawing.Point(12, 6)
        Me.LabelAno.Name = "LabelAno"
        Me.LabelAno.Size = New System.Drawing.Size(23, 13)
        Me.LabelAno.TabIndex = 3
        Me.LabelAno.Text = "Año:"
        '
        'Minetra_ButtonConsultar
        '
        Me.Minetra_ButtonConsultar.Location = New System.Drawing.Point(268, 1)
        Me.Minetra_ButtonConsultar.Name = "Minetra_ButtonConsultar"
        Me.Minetra_ButtonConsultar.Size = New System.Drawing.Size(75, 23)
        Me.Minetra_ButtonConsultar.TabIndex = 2
        Me.Minetra_ButtonConsultar.Text = "Consultar"
        '
        'ButtonExportar
        '
        Me.ButtonExportar.Caption = "Exportar Gral"
        Me.ButtonExportar.Description = "Genera una hoja de Excel con la lista de Facturas, colocando en una sola hoja l" & _
            "a informacion del listado seleccionado."
        Me.ButtonExportar.Id = 7
        Me.ButtonExportar.LargeImageIndex = 0
        Me.ButtonExportar.Name = "ButtonExportar"
        toolTipTitleItem161.Text = "Exportar Gral"
        toolTipItem121.LeftIndent = 6
        toolTipItem121.Text = "Genera una hoja de Excel con la lista de Facturas, colocando en una sola hoja l" & _
            "a informacion del listado seleccionado."
        toolTipTitleItem162.LeftIndent = 6
        toolTipTitleItem162.Text = "<b>F1</b> para mas ayuda"
        superToolTip11.Items.Add(toolTipTitleItem161)
        superToolTip11.Items.Add(toolTipItem121)
        superToolTip11.Items.Add(toolTipSeparatorItem31)
        superToolTip11.Items.Add(toolTipTitleItem162)
        Me.ButtonExportar.SuperTip = superToolTip11
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.BarraAcciones, Me.BarraEnvios, Me.RibbonPageGroup2, Me.RibbonPageGroup1, Me.RibbonPageGroup3})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Envio de Facturas"
        '
        'BarraAcciones
        '
        Me.BarraAcciones.ItemLinks.Add(Me.ButtonExportar)
        Me.BarraAcciones.ItemLinks.Add(Me.ButtonVistaPrevia)
        Me.BarraAcciones.ItemLinks.Add(Me.ButtonGridImprimir)
        Me.BarraAcciones.ItemLinks.Add(Me.ButtonEnvio)
        Me.BarraAcciones.ItemLinks.Add(Me.ButtonDetalle)
        Me.BarraAcciones.ItemLinks.Add(Me.BarButtonItem3)
        Me.BarraAcciones.ItemLinks.Add(Me.BarButtonItem4)
        Me.BarraAcciones.ItemLinks.Add(Me.ButtonExportarDatosGrid3)
        Me.BarraAcciones.ItemLinks.Add(Me.ButtonCancelar)
        Me.BarraAcciones.ItemLinks.Add(Me.ButtonEnvioXRed)
        Me.BarraAcciones.ItemLinks.Add(Me.BarButtonItem2)
        Me.BarraAcciones.ItemLinks.Add(Me.BarButtonItem6)
        Me.BarraAcciones.ItemLinks.Add(Me.BarButtonItem7)
        Me.BarraAcciones.Name = "BarraAcciones"
        Me.BarraAcciones.Text = "Envio de Facturas"
        '
        'ButtonVistaPrevia
        '
        Me.ButtonVistaPrevia.Caption = "Vista Previa Gral"
        Me.ButtonVistaPrevia.Description = "Muestra la informacion que se enviara con formato al momento de imprimirse"
        Me.ButtonVistaPrevia.Id = 8
        Me.ButtonVistaPrevia.LargeImageIndex = 2
        Me.ButtonVistaPrevia.Name = "ButtonVistaPrevia"
        toolTipTitleItem163.Text = "Vista Previa Gral"
        toolTipItem122.LeftIndent = 6
        toolTipItem122.Text = "Muestra la informacion que se enviara con formato al momento de imprimirse"
        toolTipTitleItem164.LeftIndent = 6
        toolTipTitleItem164.Text = "<b>F1</b> para mas ayuda"
        superToolTip12.Items.Add(toolTipTitleItem163)
        superToolTip12.Items.Add(toolTipItem122)
        superToolTip12.Items.Add(toolTipSeparatorItem32)
        superToolTip12.Items.Add(toolTipTitleItem164)
        Me.ButtonVistaPrevia.SuperTip = superToolTip12
        '
        'ButtonGridImprimir
        '
        Me.ButtonGridImprimir.Caption = "Visor de Reportes Gral"
        Me.ButtonGridImprimir.Description = "Muestra el listado, tal cual aparece en la rejilla"
        Me.ButtonGridImprimir.Id = 9
        Me.ButtonGridImprimir.LargeImageIndex = 7
        Me.ButtonGridImprimir.Name = "ButtonGridImprimir"
        toolTipTitleItem165.Text = "Visor de Reportes Gral"
        toolTipItem123.LeftIndent = 6
        toolTipItem123.Text = "Muestra el listado, tal cual aparece en la rejilla"
        toolTipTitleItem166.LeftIndent = 6
        toolTipTitleItem166.Text = "<b>F1</b> para mas ayuda"
        superToolTip13.Items.Add(toolTipTitleItem165)
        superToolTip13.Items.Add(toolTipItem123)
        superToolTip13.Items.Add(toolTipSeparatorItem33)
        superToolTip13.Items.Add(toolTipTitleItem166)
        Me.ButtonGridImprimir.SuperTip = superToolTip13
        '
        'ButtonEnvio
        '
        Me.ButtonEnvio.Caption = "ButtonEnvio"
        Me.ButtonEnvio.Description = "Permite enviar por Email la informacion de las facturas seleccionadas"
        Me.ButtonEnvio.Id = 10
        Me.ButtonEnvio.LargeImageIndex = 1
        Me.ButtonEnvio.Name = "ButtonEnvio"
        toolTipTitleItem167.Text = "Correo Gral"
        toolTipItem124.LeftIndent = 6
        toolTipItem124.Text = "Permite enviar por Email la informacion de las facturas seleccionadas"
        toolTipTitleItem168.LeftIndent = 6
        toolTipTitleItem168.Text = "<b>F1</b> para mas ayuda"
        superToolTip14.Items.Add(toolTipTitleItem167)
        superToolTip14.Items.Add(toolTipItem124)
        superToolTip14.Items.Add(toolTipSeparatorItem34)
        superToolTip14.Items.Add(toolTipTitleItem168)
        Me.ButtonEnvio.SuperTip = superToolTip14
        '
        'ButtonDetalle
        '
        Me.ButtonDetalle.Caption = "Ver Detalle de CFDI"
        Me.ButtonDetalle.Description = "Accede a la representación impresa en PDF"
        Me.ButtonDetalle.Id = 11
        Me.ButtonDetalle.LargeImageIndex = 6
        Me.ButtonDetalle.Name = "ButtonDetalle"
        toolTipTitleItem169.Text = "Ver Detalle de CFDI"
        toolTipItem125.LeftIndent = 6
        toolTipItem125.Text = "Accede a la representación impresa en PDF"
        toolTipTitleItem170.LeftIndent = 6
        toolTipTitleItem170.Text = "<b>F1</b> para mas ayuda"
        superToolTip15.Items.Add(toolTipTitleItem169)
        superToolTip15.Items.Add(toolTipItem125)
        superToolTip15.Items.Add(toolTipSeparatorItem35)
        superToolTip15.Items.Add(toolTipTitleItem170)
        Me.ButtonDetalle.SuperTip = superToolTip15
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Caption = ""
        Me.BarButtonItem3.Description = ""
        Me.BarButtonItem3.Id = 24
        Me.BarButtonItem3.LargeImageIndex = 22
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'BarButtonItem4
        '
        Me.BarButtonItem4.Caption = ""
        Me.BarButtonItem4.Id = 27
        Me.BarButtonItem4.LargeImageIndex = 26
        Me.BarButtonItem4.Name = "BarButtonItem4"
        '
        'ButtonExportarDatosGrid3
        '
        Me.ButtonExportarDatosGrid3.Caption = "Retenciones IVA - PM"
        Me.ButtonExportarDatosGrid3.Id = 25
        Me.ButtonExportarDatosGrid3.Name = "ButtonExportarDatosGrid3"
        Me.ButtonExportarDatosGrid3.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'ButtonCancelar
        '
        Me.ButtonCancelar.Caption = "Cancelar CFDI"
        Me.ButtonCancelar.Description = "Genera datos de envio de cancelacion"
        Me.ButtonCancelar.Id = 15
        Me.ButtonCancelar.LargeImageIndex = 8
        Me.ButtonCancelar.Name = "ButtonCancelar"
        toolTipTitleItem171.Text = "Cancelar CFDI"
        toolTipItem126.LeftIndent = 6
        toolTipItem126.Text = "Genera datos de envio de cancelacion"
        toolTipTitleItem172.LeftIndent = 6
        toolTipTitleItem172.Text = "<b>F1</b> para mas ayuda"
        superToolTip16.Items.Add(toolTipTitleItem171)
        superToolTip16.Items.Add(toolTipItem126)
        superToolTip16.Items.Add(toolTipSeparatorItem36)
        superToolTip16.Items.Add(toolTipTitleItem172)
        Me.ButtonCancelar.SuperTip = superToolTip16
        '
        'ButtonEnvioXRed
        '
        Me.ButtonEnvioXRed.Caption = "Envio por Internet"
        Me.ButtonEnvioXRed.Id = 20
        Me.ButtonEnvioXRed.LargeImageIndex = 16
        Me.ButtonEnvioXRed.Name = "ButtonEnvioXRed"
        toolTipTitleItem173.Text = "Envio por Internet (InTerminos)"
        toolTipItem127.LeftIndent = 6
        toolTipItem127.Text = "Permite enviar por red (internet) la informacion de las facturas seleccionadas, p" & _
            "ara ser enviada como CFD basada en la plataforma inTerminos"
        toolTipTitleItem174.LeftIndent = 6
        toolTipTitleItem174.Text = "<b>F1</b> para mas ayuda"
        superToolTip17.Items.Add(toolTipTitleItem173)
        superToolTip17.Items.Add(toolTipItem127)
        superToolTip17.Items.Add(toolTipSeparatorItem37)
        superToolTip17.Items.Add(toolTipTitleItem174)
        Me.ButtonEnvioXRed.SuperTip = superToolTip17
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = ""
        Me.BarButtonItem2.Id = 23
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'BarButtonItem6
        '
        Me.BarButtonItem6.Caption = ""
        Me.BarButtonItem6.Id = 29
        Me.BarButtonItem6.LargeImageIndex = 24
        Me.BarButtonItem6.Name = "BarButtonItem6"
        '
        'BarButtonItem7
        '
        Me.BarButtonItem7.Caption = ""
        Me.BarButtonItem7.Id = 30
        Me.BarButtonItem7.LargeImageIndex = 27
        Me.BarButtonItem7.Name = "BarButtonItem7"
        '
        'BarraEnvios
        '
        Me.BarraEnvios.ItemLinks.Add(Me.BarButtonItem2)
        Me.BarraEnvios.Name = "BarraEnvios"
        Me.BarraEnvios.Text = "RibbonPageGroup2"
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.BarButtonItem1)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Envio de Facturas"
        Me.RibbonPageGroup2.Visible = False
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = ""
        Me.BarButtonItem1.Id = 22
        Me.BarButtonItem1.LargeImageIndex = 23
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.ButtonSunTax)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.ButtonGenerarDatosEnvio)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.ButtonConfig)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Tipos de Envio"
        '
        'ButtonSunTax
        '
        Me.ButtonSunTax.Caption = "Timbrar CFDI"
        Me.ButtonSunTax.Id = 21
        Me.ButtonSunTax.LargeImageIndex = 18
        Me.ButtonSunTax.Name = "ButtonSunTax"
        '
        'ButtonGenerarDatosEnvio
        '
        Me.ButtonGenerarDatosEnvio.Caption = "Generar Datos de Envio"
        Me.ButtonGenerarDatosEnvio.Description = "Permite enviar por red (internet) la informacion a las ctas de buzon asociadas a " & _
            "los clientes"
        Me.ButtonGenerarDatosEnvio.Id = 12
        Me.ButtonGenerarDatosEnvio.LargeImageIndex = 17
        Me.ButtonGenerarDatosEnvio.Name = "ButtonGenerarDatosEnvio"
        toolTipTitleItem175.Text = "Generar Datos de Envio"
        toolTipItem128.LeftIndent = 6
        toolTipItem128.Text = "Permite enviar por red (internet) la informacion a las ctas de buzon asociadas a " & _
            "los clientes"
        toolTipTitleItem176.LeftIndent = 6
        toolTipTitleItem176.Text = "<b>F1</b> para mas ayuda"
        superToolTip18.Items.Add(toolTipTitleItem175)
        superToolTip18.Items.Add(toolTipItem128)
        superToolTip18.Items.Add(toolTipSeparatorItem38)
        superToolTip18.Items.Add(toolTipTitleItem176)
        Me.ButtonGenerarDatosEnvio.SuperTip = superToolTip18
        '
        'ButtonConfig
        '
        Me.ButtonConfig.Caption = "Configuraciones de Envio"
        Me.ButtonConfig.Description = "Permite enviar por red (internet) la informacion a las ctas de buzon asociadas a " & _
            "los clientes"
        Me.ButtonConfig.Id = 16
        Me.ButtonConfig.LargeImageIndex = 19
        Me.ButtonConfig.Name = "ButtonConfig"
        toolTipTitleItem177.Text = "Generar Datos de Envio"
        toolTipItem129.LeftIndent = 6
        toolTipItem129.Text = "Permite enviar por red (internet) la informacion a las ctas de buzon asociadas a " & _
            "los clientes"
        toolTipTitleItem178.LeftIndent = 6
        toolTipTitleItem178.Text = "<b>F1</b> para mas ayuda"
        superToolTip19.Items.Add(toolTipTitleItem177)
        superToolTip19.Items.Add(toolTipItem129)
        superToolTip19.Items.Add(toolTipSeparatorItem39)
        superToolTip19.Items.Add(toolTipTitleItem178)
        Me.ButtonConfig.SuperTip = superToolTip19
        '
        'RibbonPageGroup3
        '
        Me.RibbonPageGroup3.ItemLinks.Add(Me.ButtonEnvioXImpresion)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.ButtonCFDI)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.ButtonReintegrar)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.ButtonEnvioXemail)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.ButtonEnvioXemail_inTerminos)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.ButtonExportarDatosGrid3)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.BarButtonItem5)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.Text = "Listados Adicionales de CFDs"
        '
        'ButtonEnvioXImpresion
        '
        Me.ButtonEnvioXImpresion.Caption = "Envio por Impresion"
        Me.ButtonEnvioXImpresion.Id = 19
        Me.ButtonEnvioXImpresion.LargeImageIndex = 20
        Me.ButtonEnvioXImpresion.Name = "ButtonEnvioXImpresion"
        '
        'ButtonCFDI
        '
        Me.ButtonCFDI.Caption = "Imprimir CFDI"
        Me.ButtonCFDI.Description = "Accede a la representación impresa en PDF"
        Me.ButtonCFDI.Id = 13
        Me.ButtonCFDI.LargeImageIndex = 21
        Me.ButtonCFDI.Name = "ButtonCFDI"
        toolTipTitleItem179.Text = "Imprimir CFDI"
        toolTipItem130.LeftIndent = 6
        toolTipItem130.Text = "Accede a la representación impresa en PDF"
        toolTipTitleItem180.LeftIndent = 6
        toolTipTitleItem180.Text = "<b>F1</b> para mas ayuda"
        superToolTip20.Items.Add(toolTipTitleItem179)
        superToolTip20.Items.Add(toolTipItem130)
        superToolTip20.Items.Add(toolTipSeparatorItem40)
        superToolTip20.Items.Add(toolTipTitleItem180)
        Me.ButtonCFDI.SuperTip = superToolTip20
        '
        'ButtonReintegrar
        '
        Me.ButtonReintegrar.Caption = "Reintegrar CFD"
        Me.ButtonReintegrar.Description = "Quitar y/o corregir los datos de envio de cancelacion, para poder editar nuevame" & _
            "nte la factura y sus productos"
        Me.ButtonReintegrar.Id = 14
        Me.ButtonReintegrar.LargeImageIndex = 22
        Me.ButtonReintegrar.Name = "ButtonReintegrar"
        toolTipTitleItem181.Text = "Reintegrar CFD"
        toolTipItem131.LeftIndent = 6
        toolTipItem131.Text = "Quitar y/o corregir los datos de envio de cancelacion, para poder editar nuevame" & _
            "nte la factura y sus productos"
        toolTipTitleItem182.LeftIndent = 6
        toolTipTitleItem182.Text = "<b>F1</b> para mas ayuda"
        superToolTip21.Items.Add(toolTipTitleItem181)
        superToolTip21.Items.Add(toolTipItem131)
        superToolTip21.Items.Add(toolTipSeparatorItem41)
        superToolTip21.Items.Add(toolTipTitleItem182)
        Me.ButtonReintegrar.SuperTip = superToolTip21
        '
        'ButtonEnvioXemail
        '
        Me.ButtonEnvioXemail.Caption = "Envio por Email"
        Me.ButtonEnvioXemail.Id = 17
        Me.ButtonEnvioXemail.LargeImageIndex = 14
        Me.ButtonEnvioXemail.Name = "ButtonEnvioXemail"
        toolTipTitleItem183.Text = "Correo Gral"
        toolTipItem132.LeftIndent = 6
        toolTipItem132.Text = "Permite enviar por Email la informacion de las facturas seleccionadas"
        toolTipTitleItem184.LeftIndent = 6
        toolTipTitleItem184.Text = "<b>F1</b> para mas ayuda"
        superToolTip22.Items.Add(toolTipTitleItem183)
        superToolTip22.Items.Add(toolTipItem132)
        superToolTip22.Items.Add(toolTipTitleItem184)
        Me.ButtonEnvioXemail.SuperTip = superToolTip22
        '
        'ButtonEnvioXemail_inTerminos
        '
        Me.ButtonEnvioXemail_inTerminos.Caption = "Envio por Email inTerminos"
        Me.ButtonEnvioXemail_inTerminos.Id = 18
        Me.ButtonEnvioXemail_inTerminos.LargeImageIndex = 5
        Me.ButtonEnvioXemail_inTerminos.Name = "ButtonEnvioXemail_inTerminos"
        Me.ButtonEnvioXemail_inTerminos.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarButtonItem5
        '
        Me.BarButtonItem5.Caption = ""
        Me.BarButtonItem5.Id = 28
        Me.BarButtonItem5.LargeImageIndex = 26
        Me.BarButtonItem5.Name = "BarButtonItem5"
        '
        'xFEC540110
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1360, 579)
        Me.Name = "xFEC540110"
        Me.Text = "Reportes CFDs"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1B, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BardeSinTEspacios1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Vista1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit2S, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit3B, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FDTD_StockCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit2B, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImagesProgressCirc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControlX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControlX1.ResumeLayout(False)
        Me.PanelControlX1.PerformLayout()
        CType(Me.Lista_Meses.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Minetra_SpinEditAnno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents CFDs_Rowid As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CFD_Serie As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CFD_Folio As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Clientes_RFC As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CFD_Status As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Clientes_NomComercial As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Clientes_Nombre As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CFDs_ClaveConcepto As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CFDs_Recalculo As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CFD_ImporteSubTotal As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CFD_Descuento As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit1B As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents CFD_Observaciones As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CFDs_DesEstatus As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BardeSinTEspacios1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents Vista1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents Keyrow As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Consecutivo As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Clientes_Clave As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Clientes_Nombre21 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Col_Agrupado As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FDTD_Cantidad As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CNTP_CSTSAT As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CUNT_CSTSAT As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FDTD_Concepto As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CFS_Vtas As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Ivas As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents T2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FDTD_ProdServ As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit2S As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents FDTD_StockCtrl2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit3B As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents FDTD_ObjetoImpuesto As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FDTD_TipoTasa As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Conceptos_Descrip As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FDTD_UnidadMedidaVenta As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FDTD_Concepto2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FDTD_PrecioUnitarioOTH As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FDTD_Descuento2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FDTD_ImporteIva2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FDTD_CalculaIva As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Cve_SAT As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CheckedAplicaIEPS As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TipoFactor As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TasaCuota_IEPS As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FDTD_StockCtrl As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents FDTD_PorcIva As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CheckedAplicaIVA As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit2B As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents ImagesProgressCirc As DevExpress.Utils.ImageCollection
    Friend WithEvents PanelControlX1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents Lista_Meses As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControlMes As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Minetra_SpinEditAnno As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents LabelAno As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Minetra_ButtonConsultar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ButtonExportar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarraAcciones As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ButtonVistaPrevia As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ButtonGridImprimir As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ButtonEnvio As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ButtonDetalle As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ButtonExportarDatosGrid3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ButtonCancelar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ButtonEnvioXRed As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarraEnvios As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ButtonSunTax As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ButtonGenerarDatosEnvio As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ButtonConfig As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup3 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ButtonEnvioXImpresion As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ButtonCFDI As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ButtonReintegrar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ButtonEnvioXemail As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ButtonEnvioXemail_inTerminos As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SkinHelpControl1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents RPTBD_Fctrk_CFDsListado1 As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_CFDsListado
    Friend WithEvents WaitForm1DevEx1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents CachedRpt_Fctrk_CFDsListado1Resumen1 As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado1VSR1 As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado1Xcliente1 As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado1Xconcepto1 As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_FactCFD1 As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado1PorProd As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_Rentenciones1RetIVA As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_Retencion
    Friend WithEvents CachedRpt_Fctrk_Rentenciones1RetISR As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_Retencion
End Class
