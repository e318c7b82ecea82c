Imports System.ComponentModel

Partial Class xFEC610015
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC610015))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem3 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem4 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem5 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem6 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem7 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem8 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem16 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem17 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem9 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem18 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem19 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem10 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem10 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem20 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip11 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem21 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem11 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem11 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem22 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.CollectionImages32 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.RibbonPageGeneral = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.Primario = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.xBarButtonItem20 = New DevExpress.XtraBars.BarButtonItem()
        Me.xBarButtonItem21 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.Regenerar = New DevExpress.XtraBars.BarButtonItem()
        Me.ForzarRegeneracion = New DevExpress.XtraBars.BarButtonItem()
        Me.VerLog = New DevExpress.XtraBars.BarButtonItem()
        Me.Eliminar = New DevExpress.XtraBars.BarButtonItem()
        Me.Cerrar = New DevExpress.XtraBars.BarButtonItem()
        Me.Refrescar = New DevExpress.XtraBars.BarButtonItem()
        Me.DiagramaDeFlujo = New DevExpress.XtraBars.BarButtonItem()
        Me.Adjuntar = New DevExpress.XtraBars.BarButtonItem()
        Me.Timbrar = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.xBarButtonItem22 = New DevExpress.XtraBars.BarButtonItem()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.tipoCFDIExt = New DevExpress.XtraEditors.ButtonEdit()
        Me.necesitaActualizarTextBoxExt1 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.ImportDirectionComboBoxEdit = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SimpleSeparator1 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.XtraImportCFDGrid1 = New XtraImportCFDGrid()
        Me.CachedRpt_Fctrk_CFDsListado1 = New CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado2 = New CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado3 = New CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado4 = New CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado5 = New CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado6 = New CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado7 = New CachedRpt_Fctrk_CFDsListado()
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
        Me.xtraProgressBar = New LORVAVEX.MINETRA.WinForms.XtraProgressControl()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CollectionImages32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.tipoCFDIExt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.necesitaActualizarTextBoxExt1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportDirectionComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.xBarButtonItem20, Me.xBarButtonItem21, Me.Regenerar, Me.ForzarRegeneracion, Me.Eliminar, Me.Refrescar, Me.xBarButtonItem22, Me.DiagramaDeFlujo, Me.Adjuntar, Me.Timbrar, Me.Cerrar, Me.VerLog})
        Me.RibbonControl.LargeImages = Me.CollectionImages32
        Me.RibbonControl.MaxItemId = 19
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPageGeneral})
        Me.RibbonControl.Size = New System.Drawing.Size(845, 131)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.xtraProgressBar)
        Me.ClientPanel.Controls.Add(Me.XtraImportCFDGrid1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 131)
        Me.ClientPanel.Size = New System.Drawing.Size(845, 417)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "imagen_chica_0")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "imagen_chica_1")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "imagen_chica_2")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "imagen_chica_3")
        '
        'CollectionImages32
        '
        Me.CollectionImages32.ImageSize = New System.Drawing.Size(32, 32)
        Me.CollectionImages32.ImageStream = CType(resources.GetObject("CollectionImages32.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.CollectionImages32.Images.SetKeyName(0, "imagen_0")
        Me.CollectionImages32.Images.SetKeyName(1, "imagen_1")
        Me.CollectionImages32.Images.SetKeyName(2, "imagen_2")
        Me.CollectionImages32.Images.SetKeyName(3, "imagen_3")
        Me.CollectionImages32.Images.SetKeyName(4, "imagen_4")
        Me.CollectionImages32.Images.SetKeyName(5, "imagen_5")
        Me.CollectionImages32.Images.SetKeyName(6, "imagen_6")
        Me.CollectionImages32.Images.SetKeyName(7, "imagen_7")
        Me.CollectionImages32.Images.SetKeyName(8, "imagen_8")
        Me.CollectionImages32.Images.SetKeyName(9, "imagen_9")
        Me.CollectionImages32.Images.SetKeyName(10, "imagen_10")
        Me.CollectionImages32.Images.SetKeyName(11, "imagen_11")
        Me.CollectionImages32.Images.SetKeyName(12, "imagen_12")
        Me.CollectionImages32.Images.SetKeyName(13, "imagen_13")
        Me.CollectionImages32.Images.SetKeyName(14, "imagen_14")
        Me.CollectionImages32.Images.SetKeyName(15, "imagen_15")
        Me.CollectionImages32.Images.SetKeyName(16, "imagen_16")
        Me.CollectionImages32.Images.SetKeyName(17, "imagen_17")
        Me.CollectionImages32.Images.SetKeyName(18, "imagen_18")
        Me.CollectionImages32.Images.SetKeyName(19, "imagen_19")
        Me.CollectionImages32.Images.SetKeyName(20, "imagen_20")
        Me.CollectionImages32.Images.SetKeyName(21, "imagen_21")
        Me.CollectionImages32.Images.SetKeyName(22, "imagen_22")
        Me.CollectionImages32.Images.SetKeyName(23, "imagen_23")
        Me.CollectionImages32.Images.SetKeyName(24, "imagen_24")
        Me.CollectionImages32.Images.SetKeyName(25, "imagen_25")
        Me.CollectionImages32.Images.SetKeyName(26, "imagen_26")
        Me.CollectionImages32.Images.SetKeyName(27, "imagen_27")
        '
        'RibbonPageGeneral
        '
        Me.RibbonPageGeneral.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.Primario, Me.RibbonPageGroup2, Me.RibbonPageGroup1})
        Me.RibbonPageGeneral.Name = "RibbonPageGeneral"
        Me.RibbonPageGeneral.Text = "Inicio"
        '
        'Primario
        '
        Me.Primario.ItemLinks.Add(Me.xBarButtonItem20)
        Me.Primario.ItemLinks.Add(Me.xBarButtonItem21)
        Me.Primario.Name = "Primario"
        Me.Primario.Text = "General"
        '
        'xBarButtonItem20
        '
        Me.xBarButtonItem20.Caption = "Importar de Pac"
        Me.xBarButtonItem20.Id = 7
        Me.xBarButtonItem20.LargeImageIndex = 20
        Me.xBarButtonItem20.Name = "xBarButtonItem20"
        ToolTipTitleItem1.Text = "Importar de Pac"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Importa de manera rápida facturas electrónicas de la tabla Temporal de Pac."
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "Presione la tecla F1 para obtener más ayuda."
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.xBarButtonItem20.SuperTip = SuperToolTip1
        '
        'xBarButtonItem21
        '
        Me.xBarButtonItem21.Caption = "Importar de Xml"
        Me.xBarButtonItem21.Id = 8
        Me.xBarButtonItem21.LargeImageIndex = 19
        Me.xBarButtonItem21.Name = "xBarButtonItem21"
        ToolTipTitleItem3.Text = "Importar de Xml"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Podrá ver todas las dudas relacionadas con la importación de facturas electrónica" &
    "s."
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = "Presione la tecla F1 para obtener más ayuda."
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip2.Items.Add(ToolTipTitleItem4)
        Me.xBarButtonItem21.SuperTip = SuperToolTip2
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.Regenerar)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.ForzarRegeneracion)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.VerLog)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.Eliminar)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.Cerrar)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.Refrescar)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.DiagramaDeFlujo)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.Adjuntar)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.Timbrar)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Acciones"
        '
        'Regenerar
        '
        Me.Regenerar.Caption = "Actualizar Datos"
        Me.Regenerar.Id = 9
        Me.Regenerar.LargeImageIndex = 25
        Me.Regenerar.Name = "Regenerar"
        ToolTipTitleItem5.Text = "Actualizar Datos"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Se consulta el registro utilizando en la verificación todos los campos, si se enc" &
    "uentra una coincidencia en la información, se actualizan los datos de los campos" &
    " en el Sistema."
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = "Presione la tecla F1 para obtener más ayuda."
        SuperToolTip3.Items.Add(ToolTipTitleItem5)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem3)
        SuperToolTip3.Items.Add(ToolTipTitleItem6)
        Me.Regenerar.SuperTip = SuperToolTip3
        Me.Regenerar.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'ForzarRegeneracion
        '
        Me.ForzarRegeneracion.Caption = "Ejecutar Proceso de Actualización"
        Me.ForzarRegeneracion.Id = 10
        Me.ForzarRegeneracion.LargeImageIndex = 21
        Me.ForzarRegeneracion.Name = "ForzarRegeneracion"
        ToolTipTitleItem7.Text = "Ejecutar Proceso de Actualización"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Este procedimiento es usado generalmente cuando se implementan Actualizaciones de" &
    " versión."
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "Presione la tecla F1 para obtener más ayuda."
        SuperToolTip4.Items.Add(ToolTipTitleItem7)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.Items.Add(ToolTipSeparatorItem4)
        SuperToolTip4.Items.Add(ToolTipTitleItem8)
        Me.ForzarRegeneracion.SuperTip = SuperToolTip4
        '
        'VerLog
        '
        Me.VerLog.Caption = "Ver Log"
        Me.VerLog.Id = 18
        Me.VerLog.LargeImageIndex = 14
        Me.VerLog.Name = "VerLog"
        Me.VerLog.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'Eliminar
        '
        Me.Eliminar.Caption = "Eliminar Factura"
        Me.Eliminar.Id = 11
        Me.Eliminar.LargeImageIndex = 18
        Me.Eliminar.Name = "Eliminar"
        ToolTipTitleItem9.Text = "Eliminar Factura"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Elimina el actual Registro"
        ToolTipTitleItem10.LeftIndent = 6
        ToolTipTitleItem10.Text = "Presione la tecla F1 para obtener más ayuda."
        SuperToolTip5.Items.Add(ToolTipTitleItem9)
        SuperToolTip5.Items.Add(ToolTipItem5)
        SuperToolTip5.Items.Add(ToolTipSeparatorItem5)
        SuperToolTip5.Items.Add(ToolTipTitleItem10)
        Me.Eliminar.SuperTip = SuperToolTip5
        Me.Eliminar.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'Cerrar
        '
        Me.Cerrar.Caption = "Cerrar"
        Me.Cerrar.Id = 17
        Me.Cerrar.LargeImageIndex = 14
        Me.Cerrar.Name = "Cerrar"
        Me.Cerrar.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'Refrescar
        '
        Me.Refrescar.Caption = "Volver a Cargar Facturas"
        Me.Refrescar.Id = 12
        Me.Refrescar.LargeImageIndex = 24
        Me.Refrescar.Name = "Refrescar"
        ToolTipTitleItem11.Text = "Volver a Cargar Facturas"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Se vuelve a Cargar la lista de Facturas."
        ToolTipTitleItem12.LeftIndent = 6
        ToolTipTitleItem12.Text = "Presione la tecla F1 para obtener más ayuda."
        SuperToolTip6.Items.Add(ToolTipTitleItem11)
        SuperToolTip6.Items.Add(ToolTipItem6)
        SuperToolTip6.Items.Add(ToolTipSeparatorItem6)
        SuperToolTip6.Items.Add(ToolTipTitleItem12)
        Me.Refrescar.SuperTip = SuperToolTip6
        Me.Refrescar.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'DiagramaDeFlujo
        '
        Me.DiagramaDeFlujo.Caption = "Obtener Imagen"
        Me.DiagramaDeFlujo.Enabled = False
        Me.DiagramaDeFlujo.Id = 14
        Me.DiagramaDeFlujo.LargeImageIndex = 26
        Me.DiagramaDeFlujo.Name = "DiagramaDeFlujo"
        ToolTipTitleItem13.Text = "Obtener Imagen"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Se obtiene la Imagen del Catálogo que corresponde al campo activo."
        ToolTipTitleItem14.LeftIndent = 6
        ToolTipTitleItem14.Text = "Presione la tecla F1 para obtener más ayuda."
        SuperToolTip7.Items.Add(ToolTipTitleItem13)
        SuperToolTip7.Items.Add(ToolTipItem7)
        SuperToolTip7.Items.Add(ToolTipSeparatorItem7)
        SuperToolTip7.Items.Add(ToolTipTitleItem14)
        Me.DiagramaDeFlujo.SuperTip = SuperToolTip7
        '
        'Adjuntar
        '
        Me.Adjuntar.Caption = "Visualizar Archivos"
        Me.Adjuntar.Id = 15
        Me.Adjuntar.LargeImageIndex = 23
        Me.Adjuntar.Name = "Adjuntar"
        ToolTipTitleItem15.Text = "Visualizar Archivos"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Permite Visualizar los Archivos de una Factura."
        ToolTipTitleItem16.LeftIndent = 6
        ToolTipTitleItem16.Text = "Presione la tecla F1 para obtener más ayuda."
        SuperToolTip8.Items.Add(ToolTipTitleItem15)
        SuperToolTip8.Items.Add(ToolTipItem8)
        SuperToolTip8.Items.Add(ToolTipSeparatorItem8)
        SuperToolTip8.Items.Add(ToolTipTitleItem16)
        Me.Adjuntar.SuperTip = SuperToolTip8
        '
        'Timbrar
        '
        Me.Timbrar.Caption = "Timbrar"
        Me.Timbrar.Id = 16
        Me.Timbrar.LargeImageIndex = 7
        Me.Timbrar.Name = "Timbrar"
        ToolTipTitleItem17.Text = "Timbrar"
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "Permite Timbrar la Factura en caso de que esta de Error, lo intente de nuev o a T" &
    "imbrar."
        ToolTipTitleItem18.LeftIndent = 6
        ToolTipTitleItem18.Text = "MINETRA Internet"
        SuperToolTip9.Items.Add(ToolTipTitleItem17)
        SuperToolTip9.Items.Add(ToolTipItem9)
        SuperToolTip9.Items.Add(ToolTipSeparatorItem9)
        SuperToolTip9.Items.Add(ToolTipTitleItem18)
        Me.Timbrar.SuperTip = SuperToolTip9
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.xBarButtonItem22)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Grupo de Vistas"
        '
        'xBarButtonItem22
        '
        Me.xBarButtonItem22.Caption = "Grupo de Vistas"
        Me.xBarButtonItem22.Id = 13
        Me.xBarButtonItem22.LargeImageIndex = 27
        Me.xBarButtonItem22.Name = "xBarButtonItem22"
        ToolTipTitleItem19.Text = "Grupo de Vistas"
        ToolTipItem10.LeftIndent = 6
        ToolTipItem10.Text = "Grupo de Botones correspondientes a la Vista."
        ToolTipTitleItem20.LeftIndent = 6
        ToolTipTitleItem20.Text = "Presione la tecla F1 para obtener más ayuda."
        SuperToolTip10.Items.Add(ToolTipTitleItem19)
        SuperToolTip10.Items.Add(ToolTipItem10)
        SuperToolTip10.Items.Add(ToolTipSeparatorItem10)
        SuperToolTip10.Items.Add(ToolTipTitleItem20)
        Me.xBarButtonItem22.SuperTip = SuperToolTip10
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.tipoCFDIExt)
        Me.LayoutControl1.Controls.Add(Me.necesitaActualizarTextBoxExt1)
        Me.LayoutControl1.Controls.Add(Me.ImportDirectionComboBoxEdit)
        Me.LayoutControl1.Controls.Add(Me.SimpleButton1)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(236, 259, 250, 350)
        Me.LayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl1.Root = Me.LayoutControlGroup2
        Me.LayoutControl1.Size = New System.Drawing.Size(845, 77)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'tipoCFDIExt
        '
        Me.tipoCFDIExt.Location = New System.Drawing.Point(140, 38)
        Me.tipoCFDIExt.MenuManager = Me.RibbonControl
        Me.tipoCFDIExt.Name = "tipoCFDIExt"
        Me.tipoCFDIExt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.tipoCFDIExt.Size = New System.Drawing.Size(693, 20)
        Me.tipoCFDIExt.StyleController = Me.LayoutControl1
        ToolTipTitleItem21.Text = "Tipo de CFDI"
        ToolTipItem11.LeftIndent = 6
        ToolTipItem11.Text = "Seleccione el tipo de CFDI que se va a importar."
        ToolTipTitleItem22.LeftIndent = 6
        ToolTipTitleItem22.Text = "Presione la tecla F1 para obtener más ayuda."
        SuperToolTip11.Items.Add(ToolTipTitleItem21)
        SuperToolTip11.Items.Add(ToolTipItem11)
        SuperToolTip11.Items.Add(ToolTipSeparatorItem11)
        SuperToolTip11.Items.Add(ToolTipTitleItem22)
        Me.tipoCFDIExt.SuperTip = SuperToolTip11
        Me.tipoCFDIExt.TabIndex = 7
        '
        'necesitaActualizarTextBoxExt1
        '
        Me.necesitaActualizarTextBoxExt1.Location = New System.Drawing.Point(306, 12)
        Me.necesitaActualizarTextBoxExt1.MenuManager = Me.RibbonControl
        Me.necesitaActualizarTextBoxExt1.Name = "necesitaActualizarTextBoxExt1"
        Me.necesitaActualizarTextBoxExt1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.necesitaActualizarTextBoxExt1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.necesitaActualizarTextBoxExt1.Size = New System.Drawing.Size(94, 20)
        Me.necesitaActualizarTextBoxExt1.StyleController = Me.LayoutControl1
        Me.necesitaActualizarTextBoxExt1.TabIndex = 5
        '
        'ImportDirectionComboBoxEdit
        '
        Me.ImportDirectionComboBoxEdit.Location = New System.Drawing.Point(81, 12)
        Me.ImportDirectionComboBoxEdit.MenuManager = Me.RibbonControl
        Me.ImportDirectionComboBoxEdit.Name = "ImportDirectionComboBoxEdit"
        Me.ImportDirectionComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ImportDirectionComboBoxEdit.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.ImportDirectionComboBoxEdit.Size = New System.Drawing.Size(116, 20)
        Me.ImportDirectionComboBoxEdit.StyleController = Me.LayoutControl1
        Me.ImportDirectionComboBoxEdit.TabIndex = 4
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Location = New System.Drawing.Point(404, 12)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(111, 22)
        Me.SimpleButton1.StyleController = Me.LayoutControl1
        Me.SimpleButton1.TabIndex = 6
        Me.SimpleButton1.Text = "Importar"
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.CustomizationFormText = "LayoutControlGroup2"
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem7, Me.LayoutControlItem8, Me.LayoutControlItem9, Me.LayoutControlItem10, Me.SimpleSeparator1})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.OptionsItemText.TextToControlDistance = 2
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(845, 77)
        Me.LayoutControlGroup2.Text = "LayoutControlGroup2"
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.ImportDirectionComboBoxEdit
        Me.LayoutControlItem7.CustomizationFormText = "Importar De"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem7.Name = "LayoutControlItem3"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(189, 26)
        Me.LayoutControlItem7.Text = "Importar De"
        Me.LayoutControlItem7.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(64, 13)
        Me.LayoutControlItem7.TextToControlDistance = 5
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.necesitaActualizarTextBoxExt1
        Me.LayoutControlItem8.CustomizationFormText = "Por Revisar"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(189, 0)
        Me.LayoutControlItem8.Name = "LayoutControlItem5"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(203, 26)
        Me.LayoutControlItem8.Text = "Por Revisar"
        Me.LayoutControlItem8.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(100, 13)
        Me.LayoutControlItem8.TextToControlDistance = 5
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.SimpleButton1
        Me.LayoutControlItem9.CustomizationFormText = "LayoutControlItem9"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(392, 0)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(115, 26)
        Me.LayoutControlItem9.Text = "LayoutControlItem9"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextToControlDistance = 0
        Me.LayoutControlItem9.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.tipoCFDIExt
        Me.LayoutControlItem10.CustomizationFormText = "LayoutControlItem10"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem10.Name = "LayoutControlItem6"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(825, 31)
        Me.LayoutControlItem10.Text = "Tipo de CFDI a Importar"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(126, 13)
        '
        'SimpleSeparator1
        '
        Me.SimpleSeparator1.AllowHotTrack = False
        Me.SimpleSeparator1.CustomizationFormText = "LayoutControlItem11"
        Me.SimpleSeparator1.Location = New System.Drawing.Point(507, 0)
        Me.SimpleSeparator1.Name = "LayoutControlItem11"
        Me.SimpleSeparator1.Size = New System.Drawing.Size(318, 26)
        Me.SimpleSeparator1.Text = "LayoutControlItem11"
        '
        'XtraImportCFDGrid1
        '
        Me.XtraImportCFDGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraImportCFDGrid1.Location = New System.Drawing.Point(0, 77)
        Me.XtraImportCFDGrid1.Name = "XtraImportCFDGrid1"
        Me.XtraImportCFDGrid1.ShowValidationColums = True
        Me.XtraImportCFDGrid1.Size = New System.Drawing.Size(845, 340)
        Me.XtraImportCFDGrid1.TabIndex = 10
        '
        'xtraProgressBar
        '
        Me.xtraProgressBar.Location = New System.Drawing.Point(359, 229)
        Me.xtraProgressBar.MaxValue = 100
        Me.xtraProgressBar.MinValue = 0
        Me.xtraProgressBar.Name = "xtraProgressBar"
        Me.xtraProgressBar.ShowPorcentage = False
        Me.xtraProgressBar.Size = New System.Drawing.Size(126, 121)
        Me.xtraProgressBar.Step = 0
        Me.xtraProgressBar.TabIndex = 12
        Me.xtraProgressBar.Value = 0
        Me.xtraProgressBar.Visible = False
        '
        'xFEC610015
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(845, 579)
        Me.Controls.Add(Me.LayoutControl1)
        Me.Name = "xFEC610015"
        Me.Text = "Importación Facturas de Pac"
        Me.TransparencyKey = System.Drawing.Color.Red
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Controls.SetChildIndex(Me.RibbonControl, 0)
        Me.Controls.SetChildIndex(Me.ClientPanel, 0)
        Me.Controls.SetChildIndex(Me.LayoutControl1, 0)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CollectionImages32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.tipoCFDIExt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.necesitaActualizarTextBoxExt1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportDirectionComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CollectionImages32 As DevExpress.Utils.ImageCollection
    Friend WithEvents Primario As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents xBarButtonItem20 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents xBarButtonItem21 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Regenerar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ForzarRegeneracion As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents VerLog As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Eliminar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Cerrar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Refrescar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DiagramaDeFlujo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Adjuntar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Timbrar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents xBarButtonItem22 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tipoCFDIExt As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents necesitaActualizarTextBoxExt1 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CachedRpt_Fctrk_CFDsListado1 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado2 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado3 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado4 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado5 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado6 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado7 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents xtraProgressBar As LORVAVEX.MINETRA.WinForms.XtraProgressControl
End Class
