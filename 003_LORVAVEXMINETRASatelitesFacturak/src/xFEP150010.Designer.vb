<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEP150010
    Inherits DevExpress.XtraEditors.XtraForm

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEP150010))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.BarManager = New DevExpress.XtraBars.BarManager(Me.components)
        Me.TopToolBar = New DevExpress.XtraBars.Bar()
        Me.BarLargeButtonImportFiles = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarLargeButtonShowIconConfig = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarLargeButtonExit = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.StatusToolBar = New DevExpress.XtraBars.Bar()
        Me.BarStaticItemUserSesion = New DevExpress.XtraBars.BarStaticItem()
        Me.BarStaticItemScanStatus = New DevExpress.XtraBars.BarStaticItem()
        Me.BarStaticItemConnectionStatus = New DevExpress.XtraBars.BarStaticItem()
        Me.BarStaticItemSystemName = New DevExpress.XtraBars.BarStaticItem()
        Me.BarStaticItemSystemClock = New DevExpress.XtraBars.BarStaticItem()
        Me.TopBarDockControl = New DevExpress.XtraBars.BarDockControl()
        Me.LeftBarDockControl = New DevExpress.XtraBars.BarDockControl()
        Me.RightBarDockControl = New DevExpress.XtraBars.BarDockControl()
        Me.BottomtBarDockControl = New DevExpress.XtraBars.BarDockControl()
        Me.MainImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.MainNotifyIconController = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.TimerControl = New System.Windows.Forms.Timer(Me.components)
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.jTextEditProcessedPath = New DevExpress.XtraEditors.TextEdit()
        Me.jTextEditImportPath = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.RepositoryItemHyperLinkEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit()
        Me.RepositoryItemCheckEditCanceladasSAT = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemCheckEditVigentesSAT = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemCheckEditExistentesSAT = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemCheckEdit24hrs = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemCheckEditCancelado = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemCheckEditEmail = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemCheckEditApellidosReceptor = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemCheckEditCFInactivo = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemMemoEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ShowConfigurationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HideConfigurationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.XtraImportCFDGrid = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.XtraImportCFDGrid()
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        CType(Me.BarManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.jTextEditProcessedPath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.jTextEditImportPath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemHyperLinkEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditCanceladasSAT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditVigentesSAT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditExistentesSAT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit24hrs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditCancelado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditApellidosReceptor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditCFInactivo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMemoEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BarManager
        '
        Me.BarManager.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.TopToolBar, Me.StatusToolBar})
        Me.BarManager.DockControls.Add(Me.TopBarDockControl)
        Me.BarManager.DockControls.Add(Me.LeftBarDockControl)
        Me.BarManager.DockControls.Add(Me.RightBarDockControl)
        Me.BarManager.DockControls.Add(Me.BottomtBarDockControl)
        Me.BarManager.Form = Me
        Me.BarManager.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarLargeButtonImportFiles, Me.BarLargeButtonShowIconConfig, Me.BarLargeButtonExit, Me.BarStaticItemScanStatus, Me.BarStaticItemUserSesion, Me.BarStaticItemSystemName, Me.BarStaticItemSystemClock, Me.BarStaticItemConnectionStatus})
        Me.BarManager.LargeImages = Me.MainImageCollection
        Me.BarManager.MaxItemId = 9
        Me.BarManager.StatusBar = Me.StatusToolBar
        '
        'TopToolBar
        '
        Me.TopToolBar.BarName = resources.GetString("TopToolBar.BarName")
        Me.TopToolBar.DockCol = 0
        Me.TopToolBar.DockRow = 0
        Me.TopToolBar.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.TopToolBar.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarLargeButtonImportFiles), New DevExpress.XtraBars.LinkPersistInfo(Me.BarLargeButtonShowIconConfig), New DevExpress.XtraBars.LinkPersistInfo(Me.BarLargeButtonExit)})
        Me.TopToolBar.OptionsBar.AllowQuickCustomization = False
        Me.TopToolBar.OptionsBar.UseWholeRow = True
        Me.TopToolBar.Text = resources.GetString("TopToolBar.Text")
        '
        'BarLargeButtonImportFiles
        '
        Me.BarLargeButtonImportFiles.Caption = resources.GetString("BarLargeButtonImportFiles.Caption")
        Me.BarLargeButtonImportFiles.Id = 0
        Me.BarLargeButtonImportFiles.LargeImageIndex = 0
        Me.BarLargeButtonImportFiles.Name = resources.GetString("BarLargeButtonImportFiles.Name")
        '
        'BarLargeButtonShowIconConfig
        '
        Me.BarLargeButtonShowIconConfig.Caption = resources.GetString("BarLargeButtonShowIconConfig.Caption")
        Me.BarLargeButtonShowIconConfig.Id = 1
        Me.BarLargeButtonShowIconConfig.LargeImageIndex = 1
        Me.BarLargeButtonShowIconConfig.Name = resources.GetString("BarLargeButtonShowIconConfig.Name")
        '
        'BarLargeButtonExit
        '
        Me.BarLargeButtonExit.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarLargeButtonExit.Caption = resources.GetString("BarLargeButtonExit.Caption")
        Me.BarLargeButtonExit.Id = 2
        Me.BarLargeButtonExit.LargeImageIndex = 2
        Me.BarLargeButtonExit.Name = resources.GetString("BarLargeButtonExit.Name")
        '
        'StatusToolBar
        '
        Me.StatusToolBar.BarName = resources.GetString("StatusToolBar.BarName")
        Me.StatusToolBar.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.StatusToolBar.DockCol = 0
        Me.StatusToolBar.DockRow = 0
        Me.StatusToolBar.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.StatusToolBar.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItemUserSesion), New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItemScanStatus), New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItemConnectionStatus), New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItemSystemName), New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItemSystemClock)})
        Me.StatusToolBar.OptionsBar.AllowQuickCustomization = False
        Me.StatusToolBar.OptionsBar.DrawDragBorder = False
        Me.StatusToolBar.OptionsBar.UseWholeRow = True
        Me.StatusToolBar.Text = resources.GetString("StatusToolBar.Text")
        '
        'BarStaticItemUserSesion
        '
        Me.BarStaticItemUserSesion.Caption = resources.GetString("BarStaticItemUserSesion.Caption")
        Me.BarStaticItemUserSesion.Id = 4
        Me.BarStaticItemUserSesion.Name = resources.GetString("BarStaticItemUserSesion.Name")
        Me.BarStaticItemUserSesion.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarStaticItemScanStatus
        '
        Me.BarStaticItemScanStatus.Caption = resources.GetString("BarStaticItemScanStatus.Caption")
        Me.BarStaticItemScanStatus.Id = 3
        Me.BarStaticItemScanStatus.Name = resources.GetString("BarStaticItemScanStatus.Name")
        Me.BarStaticItemScanStatus.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarStaticItemConnectionStatus
        '
        Me.BarStaticItemConnectionStatus.Caption = resources.GetString("BarStaticItemConnectionStatus.Caption")
        Me.BarStaticItemConnectionStatus.Id = 8
        Me.BarStaticItemConnectionStatus.Name = resources.GetString("BarStaticItemConnectionStatus.Name")
        Me.BarStaticItemConnectionStatus.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarStaticItemSystemName
        '
        Me.BarStaticItemSystemName.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarStaticItemSystemName.Caption = resources.GetString("BarStaticItemSystemName.Caption")
        Me.BarStaticItemSystemName.Id = 6
        Me.BarStaticItemSystemName.Name = resources.GetString("BarStaticItemSystemName.Name")
        Me.BarStaticItemSystemName.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarStaticItemSystemClock
        '
        Me.BarStaticItemSystemClock.Caption = resources.GetString("BarStaticItemSystemClock.Caption")
        Me.BarStaticItemSystemClock.Id = 7
        Me.BarStaticItemSystemClock.Name = resources.GetString("BarStaticItemSystemClock.Name")
        Me.BarStaticItemSystemClock.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'TopBarDockControl
        '
        Me.TopBarDockControl.CausesValidation = False
        Me.TopBarDockControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopBarDockControl.Location = New System.Drawing.Point(0, 0)
        Me.TopBarDockControl.Size = New System.Drawing.Size(774, 63)
        '
        'LeftBarDockControl
        '
        Me.LeftBarDockControl.CausesValidation = False
        Me.LeftBarDockControl.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LeftBarDockControl.Location = New System.Drawing.Point(0, 513)
        Me.LeftBarDockControl.Size = New System.Drawing.Size(774, 29)
        '
        'RightBarDockControl
        '
        Me.RightBarDockControl.CausesValidation = False
        Me.RightBarDockControl.Dock = System.Windows.Forms.DockStyle.Left
        Me.RightBarDockControl.Location = New System.Drawing.Point(0, 63)
        Me.RightBarDockControl.Size = New System.Drawing.Size(0, 450)
        '
        'BottomtBarDockControl
        '
        Me.BottomtBarDockControl.CausesValidation = False
        Me.BottomtBarDockControl.Dock = System.Windows.Forms.DockStyle.Right
        Me.BottomtBarDockControl.Location = New System.Drawing.Point(774, 63)
        Me.BottomtBarDockControl.Size = New System.Drawing.Size(0, 450)
        '
        'MainImageCollection
        '
        Me.MainImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.MainImageCollection.ImageStream = CType(resources.GetObject("MainImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.MainImageCollection.Images.SetKeyName(0, "refresh.png")
        Me.MainImageCollection.Images.SetKeyName(1, "add.png")
        Me.MainImageCollection.Images.SetKeyName(2, "Iniciar-Actualizacion.ico")
        '
        'MainNotifyIconController
        '
        Me.MainNotifyIconController.BalloonTipText = "eFacturas is running"
        Me.MainNotifyIconController.BalloonTipTitle = "Minetra&trade;"
        Me.MainNotifyIconController.Icon = CType(resources.GetObject("MainNotifyIconController.Icon"), System.Drawing.Icon)
        Me.MainNotifyIconController.Text = "eFacturas"
        Me.MainNotifyIconController.Visible = True
        '
        'TimerControl
        '
        Me.TimerControl.Interval = 1000
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.LayoutControl1)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(0, 63)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(774, 74)
        Me.PanelControl1.TabIndex = 4
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.jTextEditProcessedPath)
        Me.LayoutControl1.Controls.Add(Me.jTextEditImportPath)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(2, 2)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(770, 70)
        Me.LayoutControl1.TabIndex = 9
        Me.LayoutControl1.Text = resources.GetString("LayoutControl1.Text")
        '
        'jTextEditProcessedPath
        '
        Me.jTextEditProcessedPath.Location = New System.Drawing.Point(120, 36)
        Me.jTextEditProcessedPath.MenuManager = Me.BarManager
        Me.jTextEditProcessedPath.Name = "jTextEditProcessedPath"
        Me.jTextEditProcessedPath.Properties.ReadOnly = True
        Me.jTextEditProcessedPath.Size = New System.Drawing.Size(638, 20)
        Me.jTextEditProcessedPath.StyleController = Me.LayoutControl1
        ToolTipTitleItem2.Text = resources.GetString("ToolTipTitleItem2.Text")
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = resources.GetString("ToolTipItem2.Text")
        ToolTipTitleItem1.LeftIndent = 6
        ToolTipTitleItem1.Text = resources.GetString("ToolTipTitleItem1.Text")
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        SuperToolTip1.Items.Add(ToolTipItem2)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        Me.jTextEditProcessedPath.SuperTip = SuperToolTip1
        Me.jTextEditProcessedPath.TabIndex = 5
        '
        'jTextEditImportPath
        '
        Me.jTextEditImportPath.Location = New System.Drawing.Point(120, 12)
        Me.jTextEditImportPath.MenuManager = Me.BarManager
        Me.jTextEditImportPath.Name = "jTextEditImportPath"
        Me.jTextEditImportPath.Properties.ReadOnly = True
        Me.jTextEditImportPath.Size = New System.Drawing.Size(638, 20)
        Me.jTextEditImportPath.StyleController = Me.LayoutControl1
        ToolTipTitleItem4.Text = resources.GetString("ToolTipTitleItem4.Text")
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = resources.GetString("ToolTipItem1.Text")
        ToolTipTitleItem3.LeftIndent = 6
        ToolTipTitleItem3.Text = resources.GetString("ToolTipTitleItem1.Text")
        SuperToolTip2.Items.Add(ToolTipTitleItem4)
        SuperToolTip2.Items.Add(ToolTipItem1)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        Me.jTextEditImportPath.SuperTip = SuperToolTip2
        Me.jTextEditImportPath.TabIndex = 4
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem2})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.OptionsItemText.TextToControlDistance = 2
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(770, 70)
        Me.LayoutControlGroup1.Text = "LayoutControlGroup1"
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.jTextEditImportPath
        Me.LayoutControlItem1.CustomizationFormText = resources.GetString("LayoutControlItem1.Text")
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(750, 24)
        Me.LayoutControlItem1.Text = resources.GetString("LayoutControlItem1.Text")
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(106, 13)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.jTextEditProcessedPath
        Me.LayoutControlItem2.CustomizationFormText = resources.GetString("LayoutControlItem2.Text")
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(750, 26)
        Me.LayoutControlItem2.Text = resources.GetString("LayoutControlItem2.Text")
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(106, 13)
        '
        'RepositoryItemHyperLinkEdit1
        '
        Me.RepositoryItemHyperLinkEdit1.AutoHeight = False
        Me.RepositoryItemHyperLinkEdit1.Name = "RepositoryItemHyperLinkEdit1"
        Me.RepositoryItemHyperLinkEdit1.SingleClick = True
        '
        'RepositoryItemCheckEditCanceladasSAT
        '
        Me.RepositoryItemCheckEditCanceladasSAT.AutoHeight = False
        Me.RepositoryItemCheckEditCanceladasSAT.CheckStyle = CType(16, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.RepositoryItemCheckEditCanceladasSAT.Name = "RepositoryItemCheckEditCanceladasSAT"
        '
        'RepositoryItemCheckEditVigentesSAT
        '
        Me.RepositoryItemCheckEditVigentesSAT.AutoHeight = False
        Me.RepositoryItemCheckEditVigentesSAT.CheckStyle = CType(16, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.RepositoryItemCheckEditVigentesSAT.Name = "RepositoryItemCheckEditVigentesSAT"
        '
        'RepositoryItemCheckEditExistentesSAT
        '
        Me.RepositoryItemCheckEditExistentesSAT.AutoHeight = False
        Me.RepositoryItemCheckEditExistentesSAT.CheckStyle = CType(16, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.RepositoryItemCheckEditExistentesSAT.Name = "RepositoryItemCheckEditExistentesSAT"
        '
        'RepositoryItemCheckEdit24hrs
        '
        Me.RepositoryItemCheckEdit24hrs.AutoHeight = False
        Me.RepositoryItemCheckEdit24hrs.CheckStyle = CType(16, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.RepositoryItemCheckEdit24hrs.Name = "RepositoryItemCheckEdit24hrs"
        '
        'RepositoryItemCheckEditCancelado
        '
        Me.RepositoryItemCheckEditCancelado.AutoHeight = False
        Me.RepositoryItemCheckEditCancelado.CheckStyle = CType(16, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.RepositoryItemCheckEditCancelado.Name = "RepositoryItemCheckEditCancelado"
        '
        'RepositoryItemCheckEditEmail
        '
        Me.RepositoryItemCheckEditEmail.AutoHeight = False
        Me.RepositoryItemCheckEditEmail.CheckStyle = CType(16, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.RepositoryItemCheckEditEmail.Name = "RepositoryItemCheckEditEmail"
        '
        'RepositoryItemCheckEditApellidosReceptor
        '
        Me.RepositoryItemCheckEditApellidosReceptor.AutoHeight = False
        Me.RepositoryItemCheckEditApellidosReceptor.CheckStyle = CType(16, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.RepositoryItemCheckEditApellidosReceptor.Name = "RepositoryItemCheckEditApellidosReceptor"
        '
        'RepositoryItemCheckEditCFInactivo
        '
        Me.RepositoryItemCheckEditCFInactivo.AutoHeight = False
        Me.RepositoryItemCheckEditCFInactivo.CheckStyle = CType(16, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.RepositoryItemCheckEditCFInactivo.Name = "RepositoryItemCheckEditCFInactivo"
        '
        'RepositoryItemMemoEdit1
        '
        Me.RepositoryItemMemoEdit1.Name = "RepositoryItemMemoEdit1"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowConfigurationToolStripMenuItem, Me.HideConfigurationToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(214, 48)
        '
        'ShowConfigurationToolStripMenuItem
        '
        Me.ShowConfigurationToolStripMenuItem.Name = "ShowConfigurationToolStripMenuItem"
        Me.ShowConfigurationToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.ShowConfigurationToolStripMenuItem.Text = "Mostrar pantalla principal"
        '
        'HideConfigurationToolStripMenuItem
        '
        Me.HideConfigurationToolStripMenuItem.Name = "HideConfigurationToolStripMenuItem"
        Me.HideConfigurationToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.HideConfigurationToolStripMenuItem.Text = "Ocultar pantalla principal"
        '
        'XtraImportCFDGrid
        '
        Me.XtraImportCFDGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraImportCFDGrid.Location = New System.Drawing.Point(0, 137)
        Me.XtraImportCFDGrid.Name = "XtraImportCFDGrid"
        Me.XtraImportCFDGrid.ShowValidationColums = True
        Me.XtraImportCFDGrid.Size = New System.Drawing.Size(774, 376)
        Me.XtraImportCFDGrid.TabIndex = 5
        '
        'DefaultLookAndFeel1
        '
        Me.DefaultLookAndFeel1.LookAndFeel.SkinName = "DevExpress Dark Style"
        '
        'xFEP150010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(774, 542)
        Me.Controls.Add(Me.XtraImportCFDGrid)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.RightBarDockControl)
        Me.Controls.Add(Me.BottomtBarDockControl)
        Me.Controls.Add(Me.LeftBarDockControl)
        Me.Controls.Add(Me.TopBarDockControl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "xFEP150010"
        Me.Text = "xFEP150010"
        CType(Me.BarManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.jTextEditProcessedPath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.jTextEditImportPath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemHyperLinkEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditCanceladasSAT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditVigentesSAT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditExistentesSAT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit24hrs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditCancelado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditApellidosReceptor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditCFInactivo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMemoEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BarManager As DevExpress.XtraBars.BarManager
    Friend WithEvents TopToolBar As DevExpress.XtraBars.Bar
    Friend WithEvents BarLargeButtonImportFiles As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents BarLargeButtonShowIconConfig As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents BarLargeButtonExit As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents StatusToolBar As DevExpress.XtraBars.Bar
    Friend WithEvents BarStaticItemSystemName As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticItemScanStatus As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticItemSystemClock As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents TopBarDockControl As DevExpress.XtraBars.BarDockControl
    Friend WithEvents LeftBarDockControl As DevExpress.XtraBars.BarDockControl
    Friend WithEvents RightBarDockControl As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BottomtBarDockControl As DevExpress.XtraBars.BarDockControl
    Friend WithEvents MainImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents MainNotifyIconController As System.Windows.Forms.NotifyIcon
    Friend WithEvents TimerControl As System.Windows.Forms.Timer
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents RepositoryItemHyperLinkEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit
    Friend WithEvents RepositoryItemCheckEdit24hrs As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemCheckEditCancelado As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemCheckEditEmail As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemCheckEditApellidosReceptor As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemCheckEditCFInactivo As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemCheckEditCanceladasSAT As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemCheckEditVigentesSAT As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemCheckEditExistentesSAT As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemMemoEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ShowConfigurationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HideConfigurationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BarStaticItemConnectionStatus As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticItemUserSesion As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents jTextEditImportPath As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents jTextEditProcessedPath As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents XtraImportCFDGrid As XtraImportCFDGrid
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel

End Class
