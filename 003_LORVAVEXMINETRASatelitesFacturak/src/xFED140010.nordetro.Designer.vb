<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFED140010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFED140010))
        Me.GeneralRibbonPage = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.GeneralRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.NewBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.CentralLayoutControl = New DevExpress.XtraLayout.LayoutControl()
        Me.GrpTabularBook = New DevExpress.XtraEditors.GroupControl()
        Me.TabularBookUC = New LORVAVEX.MINETRA.WinForms.TabularBookXtraUserControl()
        Me.ModuleTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.TabularBookItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.ItemBook = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CentralLayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CentralLayoutControl.SuspendLayout()
        CType(Me.GrpTabularBook, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpTabularBook.SuspendLayout()
        CType(Me.ModuleTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabularBookItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemBook, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.NewBarButtonItem})
        Me.RibbonControl.MaxItemId = 10
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.GeneralRibbonPage})
        Me.RibbonControl.Size = New System.Drawing.Size(778, 130)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.CentralLayoutControl)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
        Me.ClientPanel.Size = New System.Drawing.Size(778, 421)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "New_16x16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "Edit_16x16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "Delete_16x16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Copy_16x16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(4, "Edit_16x16.png")
        '
        'GeneralRibbonPage
        '
        Me.GeneralRibbonPage.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.GeneralRibbonPageGroup})
        Me.GeneralRibbonPage.Name = "North"
        Me.GeneralRibbonPage.Text = "Datos Generales"
        '
        'GeneralRibbonPageGroup
        '
        Me.GeneralRibbonPageGroup.ItemLinks.Add(Me.NewBarButtonItem)
        Me.GeneralRibbonPageGroup.Name = "Generales"
        Me.GeneralRibbonPageGroup.Text = "REGISTROS (HSBC)"
        '
        'NewBarButtonItem
        '
        Me.NewBarButtonItem.Caption = "Generar Cuenta "
        Me.NewBarButtonItem.Id = 9
        Me.NewBarButtonItem.ImageOptions.LargeImage = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.SettingsIntegrationServicesCalendarExport_32x32
        Me.NewBarButtonItem.Name = "NewBarButtonItem"
        '
        'CentralLayoutControl
        '
        Me.CentralLayoutControl.Controls.Add(Me.GrpTabularBook)
        Me.CentralLayoutControl.Controls.Add(Me.ModuleTextEdit)
        Me.CentralLayoutControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CentralLayoutControl.Location = New System.Drawing.Point(0, 0)
        Me.CentralLayoutControl.Name = "CentralLayoutControl"
        Me.CentralLayoutControl.OptionsView.UseDefaultDragAndDropRendering = False
        Me.CentralLayoutControl.Root = Me.Root
        Me.CentralLayoutControl.Size = New System.Drawing.Size(778, 421)
        Me.CentralLayoutControl.TabIndex = 0
        Me.CentralLayoutControl.Text = "CentralLayoutControl"
        '
        'GrpTabularBook
        '
        Me.GrpTabularBook.Controls.Add(Me.TabularBookUC)
        Me.GrpTabularBook.Location = New System.Drawing.Point(12, 46)
        Me.GrpTabularBook.Name = "GrpTabularBook"
        Me.GrpTabularBook.Size = New System.Drawing.Size(754, 363)
        Me.GrpTabularBook.TabIndex = 5
        Me.GrpTabularBook.Text = "Cuentas"
        '
        'TabularBookUC
        '
        Me.TabularBookUC.Book = Nothing
        Me.TabularBookUC.BookDataset = Nothing
        Me.TabularBookUC.BookId = 0
        Me.TabularBookUC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabularBookUC.HeaderFields = Nothing
        Me.TabularBookUC.Location = New System.Drawing.Point(2, 20)
        Me.TabularBookUC.Name = "TabularBookUC"
        Me.TabularBookUC.PredefinedFilter = Nothing
        Me.TabularBookUC.Size = New System.Drawing.Size(750, 341)
        Me.TabularBookUC.TabIndex = 0
        Me.TabularBookUC.TemplateId = 0
        '
        'ModuleTextEdit
        '
        Me.ModuleTextEdit.EditValue = "Facturación"
        Me.ModuleTextEdit.Location = New System.Drawing.Point(57, 12)
        Me.ModuleTextEdit.MenuManager = Me.RibbonControl
        Me.ModuleTextEdit.Name = "ModuleTextEdit"
        Me.ModuleTextEdit.Properties.ReadOnly = True
        Me.ModuleTextEdit.Size = New System.Drawing.Size(709, 20)
        Me.ModuleTextEdit.StyleController = Me.CentralLayoutControl
        Me.ModuleTextEdit.TabIndex = 4
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.TabularBookItem, Me.EmptySpaceItem1, Me.ItemBook})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(778, 421)
        Me.Root.TextVisible = False
        '
        'TabularBookItem
        '
        Me.TabularBookItem.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TabularBookItem.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.TabularBookItem.AppearanceItemCaption.Options.UseFont = True
        Me.TabularBookItem.AppearanceItemCaption.Options.UseForeColor = True
        Me.TabularBookItem.Control = Me.ModuleTextEdit
        Me.TabularBookItem.Location = New System.Drawing.Point(0, 0)
        Me.TabularBookItem.Name = "TabularBookItem"
        Me.TabularBookItem.Size = New System.Drawing.Size(758, 24)
        Me.TabularBookItem.Text = "Cuenta:"
        Me.TabularBookItem.TextSize = New System.Drawing.Size(42, 13)
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 24)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(758, 10)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'ItemBook
        '
        Me.ItemBook.Control = Me.GrpTabularBook
        Me.ItemBook.Location = New System.Drawing.Point(0, 34)
        Me.ItemBook.Name = "ItemBook"
        Me.ItemBook.Size = New System.Drawing.Size(758, 367)
        Me.ItemBook.TextSize = New System.Drawing.Size(0, 0)
        Me.ItemBook.TextVisible = False
        '
        'xFED140010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(778, 582)
        Me.Name = "xFED140010"
        Me.Text = "Generar Cuenta"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CentralLayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CentralLayoutControl.ResumeLayout(False)
        CType(Me.GrpTabularBook, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpTabularBook.ResumeLayout(False)
        CType(Me.ModuleTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabularBookItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemBook, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NewBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GeneralRibbonPage As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents GeneralRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents CentralLayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents GrpTabularBook As DevExpress.XtraEditors.GroupControl
    Friend WithEvents TabularBookUC As LORVAVEX.MINETRA.WinForms.TabularBookXtraUserControl
    Friend WithEvents ModuleTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TabularBookItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents ItemBook As DevExpress.XtraLayout.LayoutControlItem

End Class
