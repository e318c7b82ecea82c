<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xCUS010010

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xCUS010010))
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
        Me.LargeImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.RibbonPageGeneral = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroupSession = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.m_buttonCloseForm = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroupImport = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.m_buttonImportInputFiles = New DevExpress.XtraBars.BarButtonItem()
        Me.m_buttonOpenFilesDirectory = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroupProcess = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.m_buttonShowValidationResults = New DevExpress.XtraBars.BarButtonItem()
        Me.m_buttonValidateCFDs = New DevExpress.XtraBars.BarButtonItem()
        Me.m_buttonSaveValidationStatus = New DevExpress.XtraBars.BarButtonItem()
        Me.m_buttonSendResults = New DevExpress.XtraBars.BarButtonItem()
        Me.m_buttonDeleteInvalidCFDs = New DevExpress.XtraBars.BarButtonItem()
        Me.m_buttonPrintList = New DevExpress.XtraBars.BarButtonItem()
        Me.m_buttonPrintInputList = New DevExpress.XtraBars.BarButtonItem()
        Me.FilterLayoutControl = New DevExpress.XtraLayout.LayoutControl()
        Me.ImportedDirectoryButtonEdit = New DevExpress.XtraEditors.ButtonEdit()
        Me.ImportStatusComboBoxEdit = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.ImportDirectionComboBoxEdit = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.RefreshSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ImportDirectionLayoutItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ImportStatusLayoutItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.RefreshLayoutItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ImportedDirectoryLayoutItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SimpleSeparator1 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.ImportCFDGrid = New XtraImportCFDGrid()
        Me.CachedRpt_Fctrk_CFDsListado1 = New CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado2 = New CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado3 = New CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado4 = New CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado5 = New CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado6 = New CachedRpt_Fctrk_CFDsListado()
        Me.CachedRpt_Fctrk_CFDsListado7 = New CachedRpt_Fctrk_CFDsListado()
        Me.m_SplashScreenManager = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
        Me.m_ProgressControl = New LORVAVEX.MINETRA.WinForms.XtraProgressControl()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FilterLayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FilterLayoutControl.SuspendLayout()
        CType(Me.ImportedDirectoryButtonEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportStatusComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportDirectionComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportDirectionLayoutItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportStatusLayoutItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RefreshLayoutItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportedDirectoryLayoutItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.m_buttonImportInputFiles, Me.m_buttonOpenFilesDirectory, Me.m_buttonShowValidationResults, Me.m_buttonValidateCFDs, Me.m_buttonSaveValidationStatus, Me.m_buttonSendResults, Me.m_buttonCloseForm, Me.m_buttonDeleteInvalidCFDs, Me.m_buttonPrintList, Me.m_buttonPrintInputList})
        Me.RibbonControl.LargeImages = Me.LargeImageCollection
        Me.RibbonControl.MaxItemId = 17
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPageGeneral})
        Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.RibbonControl.SearchEditItem.EditWidth = 150
        Me.RibbonControl.SearchEditItem.Id = -5000
        Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.RibbonControl.Size = New System.Drawing.Size(845, 141)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.ImportCFDGrid)
        Me.ClientPanel.Controls.Add(Me.FilterLayoutControl)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 141)
        Me.ClientPanel.Size = New System.Drawing.Size(845, 414)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "Image0")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "Image1")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "Image2")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Image3")
        '
        'LargeImageCollection
        '
        Me.LargeImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.LargeImageCollection.ImageStream = CType(resources.GetObject("LargeImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImageCollection.Images.SetKeyName(0, "LargeImage0")
        Me.LargeImageCollection.Images.SetKeyName(1, "LargeImage1")
        Me.LargeImageCollection.Images.SetKeyName(2, "LargeImage2")
        Me.LargeImageCollection.Images.SetKeyName(3, "LargeImage3")
        Me.LargeImageCollection.Images.SetKeyName(4, "LargeImage4")
        Me.LargeImageCollection.Images.SetKeyName(5, "LargeImage5")
        Me.LargeImageCollection.Images.SetKeyName(6, "LargeImage6")
        Me.LargeImageCollection.Images.SetKeyName(7, "LargeImage7")
        Me.LargeImageCollection.Images.SetKeyName(8, "LargeImage8")
        Me.LargeImageCollection.Images.SetKeyName(9, "LargeImage9")
        Me.LargeImageCollection.Images.SetKeyName(10, "LargeImage10")
        Me.LargeImageCollection.Images.SetKeyName(11, "LargeImage11")
        Me.LargeImageCollection.Images.SetKeyName(12, "LargeImage12")
        Me.LargeImageCollection.Images.SetKeyName(13, "LargeImage13")
        Me.LargeImageCollection.Images.SetKeyName(14, "LargeImage14")
        Me.LargeImageCollection.Images.SetKeyName(15, "LargeImage15")
        Me.LargeImageCollection.Images.SetKeyName(16, "LargeImage16")
        Me.LargeImageCollection.Images.SetKeyName(17, "LargeImage17")
        Me.LargeImageCollection.Images.SetKeyName(18, "LargeImage18")
        Me.LargeImageCollection.Images.SetKeyName(19, "LargeImage19")
        Me.LargeImageCollection.Images.SetKeyName(20, "LargeImage20")
        Me.LargeImageCollection.Images.SetKeyName(21, "LargeImage21")
        Me.LargeImageCollection.Images.SetKeyName(22, "LargeImage22")
        Me.LargeImageCollection.Images.SetKeyName(23, "LargeImage23")
        Me.LargeImageCollection.Images.SetKeyName(24, "LargeImage24")
        Me.LargeImageCollection.Images.SetKeyName(25, "LargeImage25")
        Me.LargeImageCollection.Images.SetKeyName(26, "LargeImage26")
        Me.LargeImageCollection.Images.SetKeyName(27, "LargeImage27")
        '
        'RibbonPageGeneral
        '
        Me.RibbonPageGeneral.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroupSession, Me.RibbonPageGroupImport, Me.RibbonPageGroupProcess})
        Me.RibbonPageGeneral.Name = "RibbonPageGeneral"
        Me.RibbonPageGeneral.Text = "General"
        '
        'RibbonPageGroupSession
        '
        Me.RibbonPageGroupSession.ItemLinks.Add(Me.m_buttonCloseForm)
        Me.RibbonPageGroupSession.Name = "RibbonPageGroupSession"
        Me.RibbonPageGroupSession.Text = "Terminar Sesión"
        '
        'm_buttonCloseForm
        '
        Me.m_buttonCloseForm.Caption = "Terminar Sesión"
        Me.m_buttonCloseForm.Id = 13
        Me.m_buttonCloseForm.ImageOptions.LargeImageIndex = 27
        Me.m_buttonCloseForm.Name = "m_buttonCloseForm"
        ToolTipTitleItem1.Text = "Terminar Sesión"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Guarda los cambios y termina la sesión de trabajo."
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "Importación y validación de CFDs"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.m_buttonCloseForm.SuperTip = SuperToolTip1
        '
        'RibbonPageGroupImport
        '
        Me.RibbonPageGroupImport.ItemLinks.Add(Me.m_buttonImportInputFiles)
        Me.RibbonPageGroupImport.ItemLinks.Add(Me.m_buttonOpenFilesDirectory)
        Me.RibbonPageGroupImport.Name = "RibbonPageGroupImport"
        Me.RibbonPageGroupImport.Text = "Archivos"
        '
        'm_buttonImportInputFiles
        '
        Me.m_buttonImportInputFiles.Caption = "Importar Archivos"
        Me.m_buttonImportInputFiles.Id = 7
        Me.m_buttonImportInputFiles.ImageOptions.LargeImageIndex = 20
        Me.m_buttonImportInputFiles.Name = "m_buttonImportInputFiles"
        ToolTipTitleItem3.Text = "Importar Archivos"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Selecciona los archivos XML a importar."
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = "Importación y validación de CFDs"
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip2.Items.Add(ToolTipTitleItem4)
        Me.m_buttonImportInputFiles.SuperTip = SuperToolTip2
        '
        'm_buttonOpenFilesDirectory
        '
        Me.m_buttonOpenFilesDirectory.Caption = "Abrir Carpeta"
        Me.m_buttonOpenFilesDirectory.Id = 8
        Me.m_buttonOpenFilesDirectory.ImageOptions.LargeImageIndex = 19
        Me.m_buttonOpenFilesDirectory.Name = "m_buttonOpenFilesDirectory"
        ToolTipTitleItem5.Text = "Abrir Carpeta"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Carga los archivos XML de una carpeta."
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = "Importación y validación de CFDs"
        SuperToolTip3.Items.Add(ToolTipTitleItem5)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem3)
        SuperToolTip3.Items.Add(ToolTipTitleItem6)
        Me.m_buttonOpenFilesDirectory.SuperTip = SuperToolTip3
        '
        'RibbonPageGroupProcess
        '
        Me.RibbonPageGroupProcess.ItemLinks.Add(Me.m_buttonShowValidationResults)
        Me.RibbonPageGroupProcess.ItemLinks.Add(Me.m_buttonValidateCFDs)
        Me.RibbonPageGroupProcess.ItemLinks.Add(Me.m_buttonSaveValidationStatus)
        Me.RibbonPageGroupProcess.ItemLinks.Add(Me.m_buttonSendResults)
        Me.RibbonPageGroupProcess.ItemLinks.Add(Me.m_buttonDeleteInvalidCFDs)
        Me.RibbonPageGroupProcess.ItemLinks.Add(Me.m_buttonPrintList)
        Me.RibbonPageGroupProcess.ItemLinks.Add(Me.m_buttonPrintInputList)
        Me.RibbonPageGroupProcess.Name = "RibbonPageGroupProcess"
        Me.RibbonPageGroupProcess.Text = "Validación"
        '
        'm_buttonShowValidationResults
        '
        Me.m_buttonShowValidationResults.Caption = "Proceso Automático"
        Me.m_buttonShowValidationResults.Id = 9
        Me.m_buttonShowValidationResults.ImageOptions.LargeImageIndex = 25
        Me.m_buttonShowValidationResults.Name = "m_buttonShowValidationResults"
        ToolTipTitleItem7.Text = "Proceso Automático"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Valida, importa y envía los resultados de la validación."
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "Importación y validación de CFDs"
        SuperToolTip4.Items.Add(ToolTipTitleItem7)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.Items.Add(ToolTipSeparatorItem4)
        SuperToolTip4.Items.Add(ToolTipTitleItem8)
        Me.m_buttonShowValidationResults.SuperTip = SuperToolTip4
        Me.m_buttonShowValidationResults.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'm_buttonValidateCFDs
        '
        Me.m_buttonValidateCFDs.Caption = "Validar"
        Me.m_buttonValidateCFDs.Id = 10
        Me.m_buttonValidateCFDs.ImageOptions.LargeImageIndex = 21
        Me.m_buttonValidateCFDs.Name = "m_buttonValidateCFDs"
        ToolTipTitleItem9.Text = "Validar"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Valida los archivos cargados."
        ToolTipTitleItem10.LeftIndent = 6
        ToolTipTitleItem10.Text = "Importación y validación de CFDs"
        SuperToolTip5.Items.Add(ToolTipTitleItem9)
        SuperToolTip5.Items.Add(ToolTipItem5)
        SuperToolTip5.Items.Add(ToolTipSeparatorItem5)
        SuperToolTip5.Items.Add(ToolTipTitleItem10)
        Me.m_buttonValidateCFDs.SuperTip = SuperToolTip5
        '
        'm_buttonSaveValidationStatus
        '
        Me.m_buttonSaveValidationStatus.Caption = "Guardar Validación"
        Me.m_buttonSaveValidationStatus.Id = 11
        Me.m_buttonSaveValidationStatus.ImageOptions.LargeImageIndex = 18
        Me.m_buttonSaveValidationStatus.Name = "m_buttonSaveValidationStatus"
        ToolTipTitleItem11.Text = "Guardar Validación"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Guarda los resultados de la validación."
        ToolTipTitleItem12.LeftIndent = 6
        ToolTipTitleItem12.Text = "Importación y validación de CFDs"
        SuperToolTip6.Items.Add(ToolTipTitleItem11)
        SuperToolTip6.Items.Add(ToolTipItem6)
        SuperToolTip6.Items.Add(ToolTipSeparatorItem6)
        SuperToolTip6.Items.Add(ToolTipTitleItem12)
        Me.m_buttonSaveValidationStatus.SuperTip = SuperToolTip6
        '
        'm_buttonSendResults
        '
        Me.m_buttonSendResults.Caption = "Enviar Resultados"
        Me.m_buttonSendResults.Id = 12
        Me.m_buttonSendResults.ImageOptions.LargeImageIndex = 24
        Me.m_buttonSendResults.Name = "m_buttonSendResults"
        ToolTipTitleItem13.Text = "Enviar Resultados"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Envía los resultados a proveedores y al administrador."
        ToolTipTitleItem14.LeftIndent = 6
        ToolTipTitleItem14.Text = "Importación y validación de CFDs"
        SuperToolTip7.Items.Add(ToolTipTitleItem13)
        SuperToolTip7.Items.Add(ToolTipItem7)
        SuperToolTip7.Items.Add(ToolTipSeparatorItem7)
        SuperToolTip7.Items.Add(ToolTipTitleItem14)
        Me.m_buttonSendResults.SuperTip = SuperToolTip7
        '
        'm_buttonDeleteInvalidCFDs
        '
        Me.m_buttonDeleteInvalidCFDs.Caption = "Eliminar Inválidos"
        Me.m_buttonDeleteInvalidCFDs.Enabled = False
        Me.m_buttonDeleteInvalidCFDs.Id = 14
        Me.m_buttonDeleteInvalidCFDs.ImageOptions.LargeImageIndex = 26
        Me.m_buttonDeleteInvalidCFDs.Name = "m_buttonDeleteInvalidCFDs"
        ToolTipTitleItem15.Text = "Eliminar Inválidos"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Elimina los archivos inválidos seleccionados."
        ToolTipTitleItem16.LeftIndent = 6
        ToolTipTitleItem16.Text = "Importación y validación de CFDs"
        SuperToolTip8.Items.Add(ToolTipTitleItem15)
        SuperToolTip8.Items.Add(ToolTipItem8)
        SuperToolTip8.Items.Add(ToolTipSeparatorItem8)
        SuperToolTip8.Items.Add(ToolTipTitleItem16)
        Me.m_buttonDeleteInvalidCFDs.SuperTip = SuperToolTip8
        '
        'm_buttonPrintList
        '
        Me.m_buttonPrintList.Caption = "Vista Preliminar"
        Me.m_buttonPrintList.Id = 15
        Me.m_buttonPrintList.ImageOptions.LargeImageIndex = 23
        Me.m_buttonPrintList.Name = "m_buttonPrintList"
        ToolTipTitleItem17.Text = "Vista Preliminar"
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "Muestra la vista preliminar de la lista."
        ToolTipTitleItem18.LeftIndent = 6
        ToolTipTitleItem18.Text = "Importación y validación de CFDs"
        SuperToolTip9.Items.Add(ToolTipTitleItem17)
        SuperToolTip9.Items.Add(ToolTipItem9)
        SuperToolTip9.Items.Add(ToolTipSeparatorItem9)
        SuperToolTip9.Items.Add(ToolTipTitleItem18)
        Me.m_buttonPrintList.SuperTip = SuperToolTip9
        '
        'm_buttonPrintInputList
        '
        Me.m_buttonPrintInputList.Caption = "Imprimir Validación"
        Me.m_buttonPrintInputList.Id = 16
        Me.m_buttonPrintInputList.ImageOptions.LargeImageIndex = 7
        Me.m_buttonPrintInputList.Name = "m_buttonPrintInputList"
        ToolTipTitleItem19.Text = "Imprimir Validación"
        ToolTipItem10.LeftIndent = 6
        ToolTipItem10.Text = "Imprime el resultado de validación de cada registro."
        ToolTipTitleItem20.LeftIndent = 6
        ToolTipTitleItem20.Text = "Impresión por registro"
        SuperToolTip10.Items.Add(ToolTipTitleItem19)
        SuperToolTip10.Items.Add(ToolTipItem10)
        SuperToolTip10.Items.Add(ToolTipSeparatorItem10)
        SuperToolTip10.Items.Add(ToolTipTitleItem20)
        Me.m_buttonPrintInputList.SuperTip = SuperToolTip10
        '
        'FilterLayoutControl
        '
        Me.FilterLayoutControl.Controls.Add(Me.ImportedDirectoryButtonEdit)
        Me.FilterLayoutControl.Controls.Add(Me.ImportStatusComboBoxEdit)
        Me.FilterLayoutControl.Controls.Add(Me.ImportDirectionComboBoxEdit)
        Me.FilterLayoutControl.Controls.Add(Me.RefreshSimpleButton)
        Me.FilterLayoutControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.FilterLayoutControl.Location = New System.Drawing.Point(0, 0)
        Me.FilterLayoutControl.Name = "FilterLayoutControl"
        Me.FilterLayoutControl.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(236, 259, 250, 350)
        Me.FilterLayoutControl.OptionsView.UseDefaultDragAndDropRendering = False
        Me.FilterLayoutControl.Root = Me.LayoutControlGroup1
        Me.FilterLayoutControl.Size = New System.Drawing.Size(845, 77)
        Me.FilterLayoutControl.TabIndex = 0
        Me.FilterLayoutControl.Text = "FilterLayoutControl"
        '
        'ImportedDirectoryButtonEdit
        '
        Me.ImportedDirectoryButtonEdit.Location = New System.Drawing.Point(140, 38)
        Me.ImportedDirectoryButtonEdit.MenuManager = Me.RibbonControl
        Me.ImportedDirectoryButtonEdit.Name = "ImportedDirectoryButtonEdit"
        Me.ImportedDirectoryButtonEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ImportedDirectoryButtonEdit.Size = New System.Drawing.Size(693, 20)
        Me.ImportedDirectoryButtonEdit.StyleController = Me.FilterLayoutControl
        ToolTipTitleItem21.Text = "Carpeta de Importados"
        ToolTipItem11.LeftIndent = 6
        ToolTipItem11.Text = "Selecciona la carpeta donde se guardan los archivos importados."
        ToolTipTitleItem22.LeftIndent = 6
        ToolTipTitleItem22.Text = "Importación y validación de CFDs"
        SuperToolTip11.Items.Add(ToolTipTitleItem21)
        SuperToolTip11.Items.Add(ToolTipItem11)
        SuperToolTip11.Items.Add(ToolTipSeparatorItem11)
        SuperToolTip11.Items.Add(ToolTipTitleItem22)
        Me.ImportedDirectoryButtonEdit.SuperTip = SuperToolTip11
        Me.ImportedDirectoryButtonEdit.TabIndex = 7
        '
        'ImportStatusComboBoxEdit
        '
        Me.ImportStatusComboBoxEdit.Location = New System.Drawing.Point(306, 12)
        Me.ImportStatusComboBoxEdit.MenuManager = Me.RibbonControl
        Me.ImportStatusComboBoxEdit.Name = "ImportStatusComboBoxEdit"
        Me.ImportStatusComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ImportStatusComboBoxEdit.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.ImportStatusComboBoxEdit.Size = New System.Drawing.Size(94, 20)
        Me.ImportStatusComboBoxEdit.StyleController = Me.FilterLayoutControl
        Me.ImportStatusComboBoxEdit.TabIndex = 5
        '
        'ImportDirectionComboBoxEdit
        '
        Me.ImportDirectionComboBoxEdit.Location = New System.Drawing.Point(81, 12)
        Me.ImportDirectionComboBoxEdit.MenuManager = Me.RibbonControl
        Me.ImportDirectionComboBoxEdit.Name = "ImportDirectionComboBoxEdit"
        Me.ImportDirectionComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ImportDirectionComboBoxEdit.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.ImportDirectionComboBoxEdit.Size = New System.Drawing.Size(116, 20)
        Me.ImportDirectionComboBoxEdit.StyleController = Me.FilterLayoutControl
        Me.ImportDirectionComboBoxEdit.TabIndex = 4
        '
        'RefreshSimpleButton
        '
        Me.RefreshSimpleButton.Location = New System.Drawing.Point(404, 12)
        Me.RefreshSimpleButton.Name = "RefreshSimpleButton"
        Me.RefreshSimpleButton.Size = New System.Drawing.Size(111, 22)
        Me.RefreshSimpleButton.StyleController = Me.FilterLayoutControl
        Me.RefreshSimpleButton.TabIndex = 6
        Me.RefreshSimpleButton.Text = "Actualizar"
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "Root"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ImportDirectionLayoutItem, Me.ImportStatusLayoutItem, Me.RefreshLayoutItem, Me.ImportedDirectoryLayoutItem, Me.SimpleSeparator1})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.OptionsItemText.TextToControlDistance = 2
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(845, 77)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'ImportDirectionLayoutItem
        '
        Me.ImportDirectionLayoutItem.Control = Me.ImportDirectionComboBoxEdit
        Me.ImportDirectionLayoutItem.CustomizationFormText = "Dirección:"
        Me.ImportDirectionLayoutItem.Location = New System.Drawing.Point(0, 0)
        Me.ImportDirectionLayoutItem.Name = "ImportDirectionLayoutItem"
        Me.ImportDirectionLayoutItem.Size = New System.Drawing.Size(189, 26)
        Me.ImportDirectionLayoutItem.Text = "Dirección:"
        Me.ImportDirectionLayoutItem.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.ImportDirectionLayoutItem.TextSize = New System.Drawing.Size(64, 13)
        Me.ImportDirectionLayoutItem.TextToControlDistance = 5
        '
        'ImportStatusLayoutItem
        '
        Me.ImportStatusLayoutItem.Control = Me.ImportStatusComboBoxEdit
        Me.ImportStatusLayoutItem.CustomizationFormText = "Estado de Importación:"
        Me.ImportStatusLayoutItem.Location = New System.Drawing.Point(189, 0)
        Me.ImportStatusLayoutItem.Name = "ImportStatusLayoutItem"
        Me.ImportStatusLayoutItem.Size = New System.Drawing.Size(203, 26)
        Me.ImportStatusLayoutItem.Text = "Estado de Importación:"
        Me.ImportStatusLayoutItem.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.ImportStatusLayoutItem.TextSize = New System.Drawing.Size(100, 13)
        Me.ImportStatusLayoutItem.TextToControlDistance = 5
        '
        'RefreshLayoutItem
        '
        Me.RefreshLayoutItem.Control = Me.RefreshSimpleButton
        Me.RefreshLayoutItem.CustomizationFormText = "RefreshLayoutItem"
        Me.RefreshLayoutItem.Location = New System.Drawing.Point(392, 0)
        Me.RefreshLayoutItem.Name = "RefreshLayoutItem"
        Me.RefreshLayoutItem.Size = New System.Drawing.Size(115, 26)
        Me.RefreshLayoutItem.TextSize = New System.Drawing.Size(0, 0)
        Me.RefreshLayoutItem.TextVisible = False
        '
        'ImportedDirectoryLayoutItem
        '
        Me.ImportedDirectoryLayoutItem.Control = Me.ImportedDirectoryButtonEdit
        Me.ImportedDirectoryLayoutItem.CustomizationFormText = "Carpeta de importados"
        Me.ImportedDirectoryLayoutItem.Location = New System.Drawing.Point(0, 26)
        Me.ImportedDirectoryLayoutItem.Name = "ImportedDirectoryLayoutItem"
        Me.ImportedDirectoryLayoutItem.Size = New System.Drawing.Size(825, 31)
        Me.ImportedDirectoryLayoutItem.Text = "Carpeta de Importados:"
        Me.ImportedDirectoryLayoutItem.TextSize = New System.Drawing.Size(126, 13)
        '
        'SimpleSeparator1
        '
        Me.SimpleSeparator1.AllowHotTrack = False
        Me.SimpleSeparator1.CustomizationFormText = "SimpleSeparator1"
        Me.SimpleSeparator1.Location = New System.Drawing.Point(507, 0)
        Me.SimpleSeparator1.Name = "SimpleSeparator1"
        Me.SimpleSeparator1.Size = New System.Drawing.Size(318, 26)
        '
        'ImportCFDGrid
        '
        Me.ImportCFDGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ImportCFDGrid.Location = New System.Drawing.Point(0, 77)
        Me.ImportCFDGrid.Name = "ImportCFDGrid"
        Me.ImportCFDGrid.ShowValidationColums = True
        Me.ImportCFDGrid.Size = New System.Drawing.Size(845, 337)
        Me.ImportCFDGrid.TabIndex = 10
        '
        'm_ProgressControl
        '
        Me.m_ProgressControl.Location = New System.Drawing.Point(359, 229)
        Me.m_ProgressControl.MaxValue = 100
        Me.m_ProgressControl.MinValue = 0
        Me.m_ProgressControl.Name = "m_ProgressControl"
        Me.m_ProgressControl.ShowPorcentage = False
        Me.m_ProgressControl.Size = New System.Drawing.Size(126, 121)
        Me.m_ProgressControl.Step = 0
        Me.m_ProgressControl.TabIndex = 12
        Me.m_ProgressControl.Value = 0
        Me.m_ProgressControl.Visible = False
        '
        'xCUS010010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(845, 579)
        Me.Controls.Add(Me.m_ProgressControl)
        Me.IconOptions.Icon = CType(resources.GetObject("$this.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "xCUS010010"
        Me.Text = "Importación y Validación de CFDs"
        Me.TransparencyKey = System.Drawing.Color.Red
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Controls.SetChildIndex(Me.RibbonControl, 0)
        Me.Controls.SetChildIndex(Me.ClientPanel, 0)
        Me.Controls.SetChildIndex(Me.m_ProgressControl, 0)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FilterLayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FilterLayoutControl.ResumeLayout(False)
        CType(Me.ImportedDirectoryButtonEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportStatusComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportDirectionComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportDirectionLayoutItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportStatusLayoutItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RefreshLayoutItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportedDirectoryLayoutItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents m_buttonImportInputFiles As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents m_buttonOpenFilesDirectory As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents m_buttonShowValidationResults As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents m_buttonValidateCFDs As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents m_buttonSaveValidationStatus As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents m_buttonSendResults As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroupProcess As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents LargeImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents m_buttonCloseForm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents m_buttonDeleteInvalidCFDs As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents m_buttonPrintList As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents FilterLayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ImportCFDGrid As XtraImportCFDGrid
    Friend WithEvents RefreshSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ImportStatusComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents ImportDirectionLayoutItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ImportStatusLayoutItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents RefreshLayoutItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ImportedDirectoryButtonEdit As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents ImportedDirectoryLayoutItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SimpleSeparator1 As DevExpress.XtraLayout.SimpleSeparator
    Public WithEvents ImportDirectionComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
    Public WithEvents RibbonPageGeneral As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroupSession As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroupImport As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents CachedRpt_Fctrk_CFDsListado1 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado2 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado3 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado4 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado5 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado6 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents m_buttonPrintInputList As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CachedRpt_Fctrk_CFDsListado7 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents m_ProgressControl As LORVAVEX.MINETRA.WinForms.XtraProgressControl
    Private WithEvents m_SplashScreenManager As DevExpress.XtraSplashScreen.SplashScreenManager
End Class
