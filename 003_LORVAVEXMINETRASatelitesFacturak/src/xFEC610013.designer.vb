<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC610013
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
        Me.components = New System.ComponentModel.Container
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem4 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem5 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem6 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem7 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem8 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem9 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem10 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem16 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem17 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem11 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem18 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip11 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem19 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem10 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem12 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem20 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip12 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem21 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem11 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem13 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem22 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip14 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem25 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem13 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem15 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem26 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC610013))
        Me.RibbonImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.RibbonPageGeneral = New DevExpress.XtraBars.Ribbon.RibbonPage
        Me.RibbonPageGroupFile = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.BarButtonItemClose = New DevExpress.XtraBars.BarButtonItem
        Me.RibbonPageGroupMain = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.BarButtonItemLoad = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItemLoadFile = New DevExpress.XtraBars.BarButtonItem
        Me.RibbonPageGroupDirectory = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.BarButtonItemValidate = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItemImport = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItemAcuse = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItemAcknowledgment = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItemSendAll = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItemAcknowledgmentTimbre = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItemSent = New DevExpress.XtraBars.BarButtonItem
        Me.LayoutControlTop = New DevExpress.XtraLayout.LayoutControl
        Me.TextEditDirectory = New DevExpress.XtraEditors.ButtonEdit
        Me.ComboBoxStatus = New DevExpress.XtraEditors.ComboBoxEdit
        Me.ImportDirectionComboBoxEdit = New DevExpress.XtraEditors.ComboBoxEdit
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton
        Me.LayoutControlGroupTop = New DevExpress.XtraLayout.LayoutControlGroup
        Me.LayoutControlItemResultCount = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItemImportDirection = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItemStatusCFD = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItemDirectory = New DevExpress.XtraLayout.LayoutControlItem
        Me.SimpleSeparatorControls = New DevExpress.XtraLayout.SimpleSeparator
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
        Me.ProcessProgressControl = New LORVAVEX.MINETRA.WinForms.XtraProgressControl
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlTop.SuspendLayout()
        CType(Me.TextEditDirectory.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComboBoxStatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportDirectionComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroupTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemResultCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemImportDirection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemStatusCFD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemDirectory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparatorControls, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItemLoad, Me.BarButtonItemLoadFile, Me.BarButtonItemValidate, Me.BarButtonItemImport, Me.BarButtonItemAcuse, Me.BarButtonItemAcknowledgment, Me.BarButtonItemClose, Me.BarButtonItemSendAll, Me.BarButtonItemAcknowledgmentTimbre, Me.BarButtonItemSent})
        Me.RibbonControl.LargeImages = Me.RibbonImageCollection
        Me.RibbonControl.MaxItemId = 17
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPageGeneral})
        Me.RibbonControl.Size = New System.Drawing.Size(845, 131)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Location = New System.Drawing.Point(0, 131)
        Me.ClientPanel.Size = New System.Drawing.Size(845, 417)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "New_32x32.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "OK_32x32.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "Cancel_32x32.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "close_32x32.png")
        '
        'RibbonImageCollection
        '
        Me.RibbonImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.RibbonImageCollection.ImageStream = CType(resources.GetObject("RibbonImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.RibbonImageCollection.Images.SetKeyName(0, "Application_32x32.png")
        Me.RibbonImageCollection.Images.SetKeyName(1, "Reports_32x32.png")
        Me.RibbonImageCollection.Images.SetKeyName(2, "Zoom_32x32.png")
        Me.RibbonImageCollection.Images.SetKeyName(3, "document_plain_32x32.png")
        Me.RibbonImageCollection.Images.SetKeyName(4, "Apply_16x16.png")
        Me.RibbonImageCollection.Images.SetKeyName(5, "Export_16x16.png")
        Me.RibbonImageCollection.Images.SetKeyName(6, "ExportToXls_32x32.png")
        Me.RibbonImageCollection.Images.SetKeyName(7, "ExportToPdf_32x32.png")
        Me.RibbonImageCollection.Images.SetKeyName(8, "Lookup_16x16.png")
        Me.RibbonImageCollection.Images.SetKeyName(9, "Security_16x16.png")
        Me.RibbonImageCollection.Images.SetKeyName(10, "security_admin.png")
        Me.RibbonImageCollection.Images.SetKeyName(11, "security_lock.png")
        Me.RibbonImageCollection.Images.SetKeyName(12, "cancel_cancel_16x16.png")
        Me.RibbonImageCollection.Images.SetKeyName(13, "bullet_cross_16x16.png")
        Me.RibbonImageCollection.Images.SetKeyName(14, "Import_16x16.png")
        Me.RibbonImageCollection.Images.SetKeyName(15, "export_16x16.png")
        Me.RibbonImageCollection.Images.SetKeyName(16, "print_16x16.gif")
        Me.RibbonImageCollection.Images.SetKeyName(17, "printactualrecord_16x16.gif")
        Me.RibbonImageCollection.Images.SetKeyName(18, "bullet_blue_16x16.png")
        Me.RibbonImageCollection.Images.SetKeyName(19, "redo_16x16.png")
        Me.RibbonImageCollection.Images.SetKeyName(20, "Load_16x16.png")
        Me.RibbonImageCollection.Images.SetKeyName(21, "InsertAuto_16x16.png")
        Me.RibbonImageCollection.Images.SetKeyName(22, "Delete_16x16.png")
        Me.RibbonImageCollection.Images.SetKeyName(23, "exportall_16x16.gif")
        Me.RibbonImageCollection.Images.SetKeyName(24, "Customer1_16x16.png")
        Me.RibbonImageCollection.Images.SetKeyName(25, "bullet_set_query_16x16.png")
        Me.RibbonImageCollection.Images.SetKeyName(26, "bullet_set_query_custom.png")
        Me.RibbonImageCollection.Images.SetKeyName(27, "close_32x32.png")
        '
        'RibbonPageGeneral
        '
        Me.RibbonPageGeneral.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroupFile, Me.RibbonPageGroupMain, Me.RibbonPageGroupDirectory})
        Me.RibbonPageGeneral.Name = "RibbonPageGeneral"
        Me.RibbonPageGeneral.Text = "General"
        '
        'RibbonPageGroupFile
        '
        Me.RibbonPageGroupFile.ItemLinks.Add(Me.BarButtonItemClose)
        Me.RibbonPageGroupFile.Name = "RibbonPageGroupFile"
        Me.RibbonPageGroupFile.Text = "Salir"
        '
        'BarButtonItemClose
        '
        Me.BarButtonItemClose.Caption = "Salir"
        Me.BarButtonItemClose.Id = 13
        Me.BarButtonItemClose.LargeImageIndex = 27
        Me.BarButtonItemClose.Name = "BarButtonItemClose"
        ToolTipTitleItem3.Text = "Salir"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Cerrar la pantalla actual."
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = "<b>Presione F1 para obtener ayuda</b>"
        SuperToolTip3.Items.Add(ToolTipTitleItem3)
        SuperToolTip3.Items.Add(ToolTipItem2)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem4)
        SuperToolTip3.Items.Add(ToolTipTitleItem4)
        Me.BarButtonItemClose.SuperTip = SuperToolTip3
        '
        'RibbonPageGroupMain
        '
        Me.RibbonPageGroupMain.ItemLinks.Add(Me.BarButtonItemLoad)
        Me.RibbonPageGroupMain.ItemLinks.Add(Me.BarButtonItemLoadFile)
        Me.RibbonPageGroupMain.Name = "RibbonPageGroupMain"
        Me.RibbonPageGroupMain.Text = "Principal"
        '
        'BarButtonItemLoad
        '
        Me.BarButtonItemLoad.Caption = "Cargar"
        Me.BarButtonItemLoad.Id = 7
        Me.BarButtonItemLoad.LargeImageIndex = 20
        Me.BarButtonItemLoad.Name = "BarButtonItemLoad"
        ToolTipTitleItem5.Text = "Cargar"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Vuelve a cargar los archivos a importar."
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = "<b>Presione F1 para obtener ayuda</b>"
        SuperToolTip4.Items.Add(ToolTipTitleItem5)
        SuperToolTip4.Items.Add(ToolTipItem3)
        SuperToolTip4.Items.Add(ToolTipSeparatorItem5)
        SuperToolTip4.Items.Add(ToolTipTitleItem6)
        Me.BarButtonItemLoad.SuperTip = SuperToolTip4
        '
        'BarButtonItemLoadFile
        '
        Me.BarButtonItemLoadFile.Caption = "Cargar Archivos"
        Me.BarButtonItemLoadFile.Id = 8
        Me.BarButtonItemLoadFile.LargeImageIndex = 19
        Me.BarButtonItemLoadFile.Name = "BarButtonItemLoadFile"
        ToolTipTitleItem7.Text = "Cargar Archivos"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Cargar archivos xml a importar."
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "<b>Presione F1 para obtener ayuda</b>"
        SuperToolTip5.Items.Add(ToolTipTitleItem7)
        SuperToolTip5.Items.Add(ToolTipItem4)
        SuperToolTip5.Items.Add(ToolTipSeparatorItem6)
        SuperToolTip5.Items.Add(ToolTipTitleItem8)
        Me.BarButtonItemLoadFile.SuperTip = SuperToolTip5
        '
        'RibbonPageGroupDirectory
        '
        Me.RibbonPageGroupDirectory.ItemLinks.Add(Me.BarButtonItemValidate)
        Me.RibbonPageGroupDirectory.ItemLinks.Add(Me.BarButtonItemImport)
        Me.RibbonPageGroupDirectory.ItemLinks.Add(Me.BarButtonItemAcuse)
        Me.RibbonPageGroupDirectory.ItemLinks.Add(Me.BarButtonItemAcknowledgment)
        Me.RibbonPageGroupDirectory.ItemLinks.Add(Me.BarButtonItemSendAll)
        Me.RibbonPageGroupDirectory.ItemLinks.Add(Me.BarButtonItemAcknowledgmentTimbre)
        Me.RibbonPageGroupDirectory.ItemLinks.Add(Me.BarButtonItemSent)
        Me.RibbonPageGroupDirectory.Name = "RibbonPageGroupDirectory"
        Me.RibbonPageGroupDirectory.Text = "Información"
        '
        'BarButtonItemValidate
        '
        Me.BarButtonItemValidate.Caption = "Validar"
        Me.BarButtonItemValidate.Id = 9
        Me.BarButtonItemValidate.LargeImageIndex = 25
        Me.BarButtonItemValidate.Name = "BarButtonItemValidate"
        ToolTipTitleItem9.Text = "Validar"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Validar los xml a importar."
        ToolTipTitleItem10.LeftIndent = 6
        ToolTipTitleItem10.Text = "<b>Presione F1 para obtener ayuda</b>"
        SuperToolTip6.Items.Add(ToolTipTitleItem9)
        SuperToolTip6.Items.Add(ToolTipItem5)
        SuperToolTip6.Items.Add(ToolTipSeparatorItem7)
        SuperToolTip6.Items.Add(ToolTipTitleItem10)
        Me.BarButtonItemValidate.SuperTip = SuperToolTip6
        Me.BarButtonItemValidate.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarButtonItemImport
        '
        Me.BarButtonItemImport.Caption = "Guardar"
        Me.BarButtonItemImport.Id = 10
        Me.BarButtonItemImport.LargeImageIndex = 21
        Me.BarButtonItemImport.Name = "BarButtonItemImport"
        ToolTipTitleItem11.Text = "Guardar"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Guarda los xml ya validados, éstos se importarán al realizar la carga a Facturak"
        ToolTipTitleItem12.LeftIndent = 6
        ToolTipTitleItem12.Text = "<b>Presione F1 para obtener ayuda</b>"
        SuperToolTip7.Items.Add(ToolTipTitleItem11)
        SuperToolTip7.Items.Add(ToolTipItem6)
        SuperToolTip7.Items.Add(ToolTipSeparatorItem8)
        SuperToolTip7.Items.Add(ToolTipTitleItem12)
        Me.BarButtonItemImport.SuperTip = SuperToolTip7
        '
        'BarButtonItemAcuse
        '
        Me.BarButtonItemAcuse.Caption = "Acuse Factura"
        Me.BarButtonItemAcuse.Id = 11
        Me.BarButtonItemAcuse.LargeImageIndex = 18
        Me.BarButtonItemAcuse.Name = "BarButtonItemAcuse"
        ToolTipTitleItem13.Text = "Acuse Factura"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Envía el ACUSE de la factura a proveedores"
        ToolTipTitleItem14.LeftIndent = 6
        ToolTipTitleItem14.Text = "<b>Presione F1 para obtener ayuda</b>"
        SuperToolTip8.Items.Add(ToolTipTitleItem13)
        SuperToolTip8.Items.Add(ToolTipItem7)
        SuperToolTip8.Items.Add(ToolTipSeparatorItem9)
        SuperToolTip8.Items.Add(ToolTipTitleItem14)
        Me.BarButtonItemAcuse.SuperTip = SuperToolTip8
        '
        'BarButtonItemAcknowledgment
        '
        Me.BarButtonItemAcknowledgment.Caption = "Acuse Recepción"
        Me.BarButtonItemAcknowledgment.Id = 12
        Me.BarButtonItemAcknowledgment.LargeImageIndex = 24
        Me.BarButtonItemAcknowledgment.Name = "BarButtonItemAcknowledgment"
        ToolTipTitleItem15.Text = "Acuse Recepción"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Envía el ACUSE de la Recepción de la mercancia. <br>(Facturas no pagadas en para" & _
            "fiscales) <br>Estas facturas no se genera comprobante contable (ultima fase de pr" & _
            "oveedor) en el Sistema Contable."
        ToolTipTitleItem16.LeftIndent = 6
        ToolTipTitleItem16.Text = "<b>Presione F1 para obtener ayuda</b>"
        SuperToolTip9.Items.Add(ToolTipTitleItem15)
        SuperToolTip9.Items.Add(ToolTipItem8)
        SuperToolTip9.Items.Add(ToolTipSeparatorItem10)
        SuperToolTip9.Items.Add(ToolTipTitleItem16)
        Me.BarButtonItemAcknowledgment.SuperTip = SuperToolTip9
        '
        'BarButtonItemAcknowledgmentTimbre
        '
        Me.BarButtonItemAcknowledgmentTimbre.Caption = "Acuse Timbre pagado"
        Me.BarButtonItemAcknowledgmentTimbre.Id = 15
        Me.BarButtonItemAcknowledgmentTimbre.LargeImageIndex = 23
        Me.BarButtonItemAcknowledgmentTimbre.Name = "BarButtonItemAcknowledgmentTimbre"
        ToolTipTitleItem17.Text = "Acuse Timbre pagado"
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "Envía el ACUSE como Timbre pagado. <br>(Facturas a clientes no pagadas en tiempo)"
        ToolTipTitleItem18.LeftIndent = 6
        ToolTipTitleItem18.Text = "<b>Presione F1 para obtener ayuda</b>"
        SuperToolTip10.Items.Add(ToolTipTitleItem17)
        SuperToolTip10.Items.Add(ToolTipItem9)
        SuperToolTip10.Items.Add(ToolTipSeparatorItem11)
        SuperToolTip10.Items.Add(ToolTipTitleItem18)
        Me.BarButtonItemAcknowledgmentTimbre.SuperTip = SuperToolTip10
        '
        'BarButtonItemSendAll
        '
        Me.BarButtonItemSendAll.Caption = "Importar Facturak"
        Me.BarButtonItemSendAll.Enabled = False
        Me.BarButtonItemSendAll.Id = 14
        Me.BarButtonItemSendAll.LargeImageIndex = 26
        Me.BarButtonItemSendAll.Name = "BarButtonItemSendAll"
        ToolTipTitleItem19.Text = "Importar Facturak"
        ToolTipItem10.LeftIndent = 6
        ToolTipItem10.Text = "Envía todos los archivos validados y los informa a Facturak"
        ToolTipTitleItem20.LeftIndent = 6
        ToolTipTitleItem20.Text = "<b>Presione F1 para obtener ayuda</b>"
        SuperToolTip11.Items.Add(ToolTipTitleItem19)
        SuperToolTip11.Items.Add(ToolTipItem10)
        SuperToolTip11.Items.Add(ToolTipSeparatorItem12)
        SuperToolTip11.Items.Add(ToolTipTitleItem20)
        Me.BarButtonItemSendAll.SuperTip = SuperToolTip11
        '
        'BarButtonItemSent
        '
        Me.BarButtonItemSent.Caption = "Archivos no importados"
        Me.BarButtonItemSent.Id = 16
        Me.BarButtonItemSent.LargeImageIndex = 7
        Me.BarButtonItemSent.Name = "BarButtonItemSent"
        ToolTipTitleItem21.Text = "Archivos no importados"
        ToolTipItem11.LeftIndent = 6
        ToolTipItem11.Text = "Imprime el resultado del proceso de importación"
        ToolTipTitleItem22.LeftIndent = 6
        ToolTipTitleItem22.Text = "<b>Presione F1 para obtener ayuda</b>"
        SuperToolTip12.Items.Add(ToolTipTitleItem21)
        SuperToolTip12.Items.Add(ToolTipItem11)
        SuperToolTip12.Items.Add(ToolTipSeparatorItem13)
        SuperToolTip12.Items.Add(ToolTipTitleItem22)
        Me.BarButtonItemSent.SuperTip = SuperToolTip12
        '
        'LayoutControlTop
        '
        Me.LayoutControlTop.Controls.Add(Me.TextEditDirectory)
        Me.LayoutControlTop.Controls.Add(Me.ComboBoxStatus)
        Me.LayoutControlTop.Controls.Add(Me.ImportDirectionComboBoxEdit)
        Me.LayoutControlTop.Controls.Add(Me.SimpleButton1)
        Me.LayoutControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.LayoutControlTop.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlTop.Name = "LayoutControlTop"
        Me.LayoutControlTop.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(236, 259, 250, 350)
        Me.LayoutControlTop.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControlTop.Root = Me.LayoutControlGroupTop
        Me.LayoutControlTop.Size = New System.Drawing.Size(845, 77)
        Me.LayoutControlTop.TabIndex = 0
        Me.LayoutControlTop.Text = "LayoutControlTop"
        '
        'TextEditDirectory
        '
        Me.TextEditDirectory.Location = New System.Drawing.Point(140, 38)
        Me.TextEditDirectory.MenuManager = Me.RibbonControl
        Me.TextEditDirectory.Name = "TextEditDirectory"
        Me.TextEditDirectory.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.TextEditDirectory.Size = New System.Drawing.Size(693, 20)
        Me.TextEditDirectory.StyleController = Me.LayoutControlTop
        ToolTipTitleItem25.Text = "Directorio origen (Original)"
        ToolTipItem13.LeftIndent = 6
        ToolTipItem13.Text = "Debe seleccionarse el directorio donde se trabajará con los CFD." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Desde este directorio s" & _
            "e importaran los archivos."
        ToolTipTitleItem26.LeftIndent = 6
        ToolTipTitleItem26.Text = "<b>Presione F1 para obtener ayuda</b>"
        SuperToolTip14.Items.Add(ToolTipTitleItem25)
        SuperToolTip14.Items.Add(ToolTipItem13)
        SuperToolTip14.Items.Add(ToolTipSeparatorItem15)
        SuperToolTip14.Items.Add(ToolTipTitleItem26)
        Me.TextEditDirectory.SuperTip = SuperToolTip14
        Me.TextEditDirectory.TabIndex = 7
        '
        'ComboBoxStatus
        '
        Me.ComboBoxStatus.Location = New System.Drawing.Point(306, 12)
        Me.ComboBoxStatus.MenuManager = Me.RibbonControl
        Me.ComboBoxStatus.Name = "ComboBoxStatus"
        Me.ComboBoxStatus.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ComboBoxStatus.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.ComboBoxStatus.Size = New System.Drawing.Size(94, 20)
        Me.ComboBoxStatus.StyleController = Me.LayoutControlTop
        Me.ComboBoxStatus.TabIndex = 5
        '
        'ImportDirectionComboBoxEdit
        '
        Me.ImportDirectionComboBoxEdit.Location = New System.Drawing.Point(81, 12)
        Me.ImportDirectionComboBoxEdit.MenuManager = Me.RibbonControl
        Me.ImportDirectionComboBoxEdit.Name = "ImportDirectionComboBoxEdit"
        Me.ImportDirectionComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ImportDirectionComboBoxEdit.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.ImportDirectionComboBoxEdit.Size = New System.Drawing.Size(116, 20)
        Me.ImportDirectionComboBoxEdit.StyleController = Me.LayoutControlTop
        Me.ImportDirectionComboBoxEdit.TabIndex = 4
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Location = New System.Drawing.Point(404, 12)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(111, 22)
        Me.SimpleButton1.StyleController = Me.LayoutControlTop
        Me.SimpleButton1.TabIndex = 6
        Me.SimpleButton1.Text = "Recargar cambios"
        '
        'LayoutControlGroupTop
        '
        Me.LayoutControlGroupTop.CustomizationFormText = "LayoutControlGroupOrigen"
        Me.LayoutControlGroupTop.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroupTop.GroupBordersVisible = False
        Me.LayoutControlGroupTop.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemResultCount, Me.LayoutControlItemImportDirection, Me.LayoutControlItemStatusCFD, Me.LayoutControlItemDirectory, Me.SimpleSeparatorControls})
        Me.LayoutControlGroupTop.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroupTop.Name = "LayoutControlGroupOrigen"
        Me.LayoutControlGroupTop.OptionsItemText.TextToControlDistance = 2
        Me.LayoutControlGroupTop.Size = New System.Drawing.Size(845, 77)
        Me.LayoutControlGroupTop.Text = "LayoutControlGroupOrigen"
        Me.LayoutControlGroupTop.TextVisible = False
        '
        'LayoutControlItemResultCount
        '
        Me.LayoutControlItemResultCount.Control = Me.ImportDirectionComboBoxEdit
        Me.LayoutControlItemResultCount.CustomizationFormText = "Tipo de importación"
        Me.LayoutControlItemResultCount.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItemResultCount.Name = "LayoutControlItemResultCount"
        Me.LayoutControlItemResultCount.Size = New System.Drawing.Size(189, 26)
        Me.LayoutControlItemResultCount.Text = "Tipo de importación"
        Me.LayoutControlItemResultCount.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItemResultCount.TextSize = New System.Drawing.Size(64, 13)
        Me.LayoutControlItemResultCount.TextToControlDistance = 5
        '
        'LayoutControlItemImportDirection
        '
        Me.LayoutControlItemImportDirection.Control = Me.ComboBoxStatus
        Me.LayoutControlItemImportDirection.CustomizationFormText = "Status actual CFD"
        Me.LayoutControlItemImportDirection.Location = New System.Drawing.Point(189, 0)
        Me.LayoutControlItemImportDirection.Name = "LayoutControlItemImportDirection"
        Me.LayoutControlItemImportDirection.Size = New System.Drawing.Size(203, 26)
        Me.LayoutControlItemImportDirection.Text = "Status actual CFD"
        Me.LayoutControlItemImportDirection.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItemImportDirection.TextSize = New System.Drawing.Size(100, 13)
        Me.LayoutControlItemImportDirection.TextToControlDistance = 5
        '
        'LayoutControlItemStatusCFD
        '
        Me.LayoutControlItemStatusCFD.Control = Me.SimpleButton1
        Me.LayoutControlItemStatusCFD.CustomizationFormText = "LayoutControlItemStatusCFD"
        Me.LayoutControlItemStatusCFD.Location = New System.Drawing.Point(392, 0)
        Me.LayoutControlItemStatusCFD.Name = "LayoutControlItemStatusCFD"
        Me.LayoutControlItemStatusCFD.Size = New System.Drawing.Size(115, 26)
        Me.LayoutControlItemStatusCFD.Text = "LayoutControlItemStatusCFD"
        Me.LayoutControlItemStatusCFD.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemStatusCFD.TextToControlDistance = 0
        Me.LayoutControlItemStatusCFD.TextVisible = False
        '
        'LayoutControlItemDirectory
        '
        Me.LayoutControlItemDirectory.Control = Me.TextEditDirectory
        Me.LayoutControlItemDirectory.CustomizationFormText = "Directorio origen"
        Me.LayoutControlItemDirectory.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItemDirectory.Name = "LayoutControlItemDirectory"
        Me.LayoutControlItemDirectory.Size = New System.Drawing.Size(825, 31)
        Me.LayoutControlItemDirectory.Text = "Directorio origen (Original)"
        Me.LayoutControlItemDirectory.TextSize = New System.Drawing.Size(126, 13)
        '
        'SimpleSeparatorControls
        '
        Me.SimpleSeparatorControls.AllowHotTrack = False
        Me.SimpleSeparatorControls.CustomizationFormText = "SimpleSeparatorControls"
        Me.SimpleSeparatorControls.Location = New System.Drawing.Point(507, 0)
        Me.SimpleSeparatorControls.Name = "SimpleSeparatorControls"
        Me.SimpleSeparatorControls.Size = New System.Drawing.Size(318, 26)
        Me.SimpleSeparatorControls.Text = "SimpleSeparatorControls"
        '
        'ProcessProgressControl
        '
        Me.ProcessProgressControl.Location = New System.Drawing.Point(359, 229)
        Me.ProcessProgressControl.MaxValue = 100
        Me.ProcessProgressControl.MinValue = 0
        Me.ProcessProgressControl.Name = "ProcessProgressControl"
        Me.ProcessProgressControl.ShowPorcentage = False
        Me.ProcessProgressControl.Size = New System.Drawing.Size(126, 121)
        Me.ProcessProgressControl.Step = 0
        Me.ProcessProgressControl.TabIndex = 12
        Me.ProcessProgressControl.Value = 0
        Me.ProcessProgressControl.Visible = False
        '
        'xFEC610013
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(845, 579)
        Me.Controls.Add(Me.ProcessProgressControl)
        Me.Name = "xFEC610013"
        Me.Text = "Importar Archivos a facturak"
        Me.TransparencyKey = System.Drawing.Color.Red
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Controls.SetChildIndex(Me.RibbonControl, 0)
        Me.Controls.SetChildIndex(Me.ClientPanel, 0)
        Me.Controls.SetChildIndex(Me.ProcessProgressControl, 0)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlTop.ResumeLayout(False)
        CType(Me.TextEditDirectory.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComboBoxStatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportDirectionComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroupTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemResultCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemImportDirection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemStatusCFD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemDirectory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparatorControls, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BarButtonItemLoad As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemLoadFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemValidate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemImport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemAcuse As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemAcknowledgment As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroupDirectory As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents BarButtonItemClose As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemSendAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemAcknowledgmentTimbre As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents LayoutControlTop As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroupTop As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents XtraGridImportCFD As XtraImportCFDGrid
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ComboBoxStatus As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItemResultCount As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemImportDirection As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemStatusCFD As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TextEditDirectory As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents LayoutControlItemDirectory As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SimpleSeparatorControls As DevExpress.XtraLayout.SimpleSeparator
    Public WithEvents ImportDirectionComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
    Public WithEvents RibbonPageGeneral As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroupFile As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroupMain As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents GridCFDGeneralCachedReportListValidated As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents GridCFDGeneralCachedReportListReceivedOK As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents GridCFDGeneralCachedReportListNotReceived As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents GridCFDGeneralCachedReportListReceivedProblems As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents GridCFDGeneralCachedReportListSent As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents GridCFDGeneralCachedReportListNotSent As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents BarButtonItemSent As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GridCFDGeneralCachedReportListImported As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents ProcessProgressControl As LORVAVEX.MINETRA.WinForms.XtraProgressControl
    Private WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Private CheckMarksSelectionGrid As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection
End Class
