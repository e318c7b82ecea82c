<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEP120010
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEP120010))
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.bbiValidar = New DevExpress.XtraBars.BarButtonItem
        Me.bbiSalir = New DevExpress.XtraBars.BarButtonItem
        Me.beiProveedor = New DevExpress.XtraBars.BarEditItem
        Me.rcbeiProveedor = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.imcGeneralLargeImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.lcSellos = New DevExpress.XtraLayout.LayoutControl
        Me.meSellos = New DevExpress.XtraEditors.MemoEdit
        Me.wbPreview = New System.Windows.Forms.WebBrowser
        Me.lcgRoot = New DevExpress.XtraLayout.LayoutControlGroup
        Me.lciSellos = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcbeiProveedor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imcGeneralLargeImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcSellos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcSellos.SuspendLayout()
        CType(Me.meSellos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcgRoot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lciSellos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbiValidar, Me.bbiSalir, Me.beiProveedor})
        Me.RibbonControl.LargeImages = Me.imcGeneralLargeImageCollection
        Me.RibbonControl.MaxItemId = 10
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.rcbeiProveedor})
        Me.RibbonControl.Size = New System.Drawing.Size(776, 131)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.lcSellos)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 131)
        Me.ClientPanel.Size = New System.Drawing.Size(776, 417)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "010_SaveAs_16x16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "Delete_16x16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "Continue_16x16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Cancel_16x16.png")
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Archivo"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.bbiValidar)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.bbiSalir)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.beiProveedor, True)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        '
        'bbiValidar
        '
        Me.bbiValidar.Caption = "&Validar Recepción "
        Me.bbiValidar.Id = 7
        Me.bbiValidar.LargeImageIndex = 14
        Me.bbiValidar.Name = "bbiValidar"
        '
        'bbiSalir
        '
        Me.bbiSalir.Caption = "&Salir"
        Me.bbiSalir.Id = 8
        Me.bbiSalir.LargeImageIndex = 10
        Me.bbiSalir.Name = "bbiSalir"
        '
        'beiProveedor
        '
        Me.beiProveedor.Caption = "Proveedor:"
        Me.beiProveedor.Edit = Me.rcbeiProveedor
        Me.beiProveedor.EditValue = "Evrera Test"
        Me.beiProveedor.Id = 9
        Me.beiProveedor.Name = "beiProveedor"
        Me.beiProveedor.Width = 100
        '
        'rcbeiProveedor
        '
        Me.rcbeiProveedor.AutoHeight = False
        Me.rcbeiProveedor.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.rcbeiProveedor.Items.AddRange(New Object() {"Evrera Produccion", "Evrera Test"})
        Me.rcbeiProveedor.Name = "rcbeiProveedor"
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "Image0.png")
        '
        'imcGeneralLargeImageCollection
        '
        Me.imcGeneralLargeImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.imcGeneralLargeImageCollection.ImageStream = CType(resources.GetObject("imcGeneralLargeImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imcGeneralLargeImageCollection.Images.SetKeyName(0, "Copy_32x32.png")
        Me.imcGeneralLargeImageCollection.Images.SetKeyName(1, "Delete_32x32.png")
        Me.imcGeneralLargeImageCollection.Images.SetKeyName(2, "Up_32x32.png")
        Me.imcGeneralLargeImageCollection.Images.SetKeyName(3, "Down_32x32.png")
        Me.imcGeneralLargeImageCollection.Images.SetKeyName(4, "Populate_32x32.png")
        Me.imcGeneralLargeImageCollection.Images.SetKeyName(5, "Add_32x32.png")
        Me.imcGeneralLargeImageCollection.Images.SetKeyName(6, "Save_32x32.png")
        Me.imcGeneralLargeImageCollection.Images.SetKeyName(7, "Find_32x32.png")
        Me.imcGeneralLargeImageCollection.Images.SetKeyName(8, "Edit_32x32.png")
        Me.imcGeneralLargeImageCollection.Images.SetKeyName(9, "Refresh_32x32.png")
        Me.imcGeneralLargeImageCollection.Images.SetKeyName(10, "CrystalReports_32x32.png")
        Me.imcGeneralLargeImageCollection.Images.SetKeyName(11, "Undo_32x32.png")
        Me.imcGeneralLargeImageCollection.Images.SetKeyName(12, "Cancel_32x32.png")
        Me.imcGeneralLargeImageCollection.Images.SetKeyName(13, "Conditional_32x32.png")
        Me.imcGeneralLargeImageCollection.Images.SetKeyName(14, "Convert_32x32.png")
        '
        'lcSellos
        '
        Me.lcSellos.Controls.Add(Me.meSellos)
        Me.lcSellos.Controls.Add(Me.wbPreview)
        Me.lcSellos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcSellos.Location = New System.Drawing.Point(0, 0)
        Me.lcSellos.Name = "lcSellos"
        Me.lcSellos.OptionsView.UseDefaultDragAndDropRendering = False
        Me.lcSellos.Root = Me.lcgRoot
        Me.lcSellos.Size = New System.Drawing.Size(776, 417)
        Me.lcSellos.TabIndex = 0
        Me.lcSellos.Text = "lcSellos"
        '
        'meSellos
        '
        Me.meSellos.Location = New System.Drawing.Point(12, 291)
        Me.meSellos.MenuManager = Me.RibbonControl
        Me.meSellos.Name = "meSellos"
        Me.meSellos.Size = New System.Drawing.Size(752, 114)
        Me.meSellos.StyleController = Me.lcSellos
        Me.meSellos.TabIndex = 5
        '
        'wbPreview
        '
        Me.wbPreview.Location = New System.Drawing.Point(12, 27)
        Me.wbPreview.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbPreview.Name = "wbPreview"
        Me.wbPreview.Size = New System.Drawing.Size(752, 245)
        Me.wbPreview.TabIndex = 4
        '
        'lcgRoot
        '
        Me.lcgRoot.CustomizationFormText = "Root"
        Me.lcgRoot.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.lcgRoot.GroupBordersVisible = False
        Me.lcgRoot.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.lciSellos, Me.LayoutControlItem1})
        Me.lcgRoot.Location = New System.Drawing.Point(0, 0)
        Me.lcgRoot.Name = "Root"
        Me.lcgRoot.OptionsItemText.TextToControlDistance = 2
        Me.lcgRoot.Size = New System.Drawing.Size(776, 417)
        Me.lcgRoot.Text = "Root"
        Me.lcgRoot.TextVisible = False
        '
        'lciSellos
        '
        Me.lciSellos.Control = Me.wbPreview
        Me.lciSellos.CustomizationFormText = "Constancia de Recepción de Factura Electrónica:"
        Me.lciSellos.Location = New System.Drawing.Point(0, 0)
        Me.lciSellos.Name = "lciSellos"
        Me.lciSellos.Size = New System.Drawing.Size(756, 264)
        Me.lciSellos.Text = "Constancia de Recepción de Factura Electrónica:"
        Me.lciSellos.TextLocation = DevExpress.Utils.Locations.Top
        Me.lciSellos.TextSize = New System.Drawing.Size(129, 13)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.meSellos
        Me.LayoutControlItem1.CustomizationFormText = "Documento:"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 264)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(756, 133)
        Me.LayoutControlItem1.Text = "Documento:"
        Me.LayoutControlItem1.TextLocation = DevExpress.Utils.Locations.Top
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(129, 13)
        '
        'xFEP120010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(776, 579)
        Me.Name = "xFEP120010"
        Me.Text = "eFacturas - Generación de Constancia de Recepción"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcbeiProveedor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imcGeneralLargeImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcSellos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcSellos.ResumeLayout(False)
        CType(Me.meSellos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcgRoot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lciSellos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents bbiValidar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiSalir As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents imcGeneralLargeImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents beiProveedor As DevExpress.XtraBars.BarEditItem
    Friend WithEvents rcbeiProveedor As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents lcSellos As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lcgRoot As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents wbPreview As System.Windows.Forms.WebBrowser
    Friend WithEvents lciSellos As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents meSellos As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
End Class
