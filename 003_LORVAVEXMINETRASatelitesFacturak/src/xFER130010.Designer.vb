<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFER130010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFER130010))
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.ListBoxControl1 = New DevExpress.XtraEditors.ListBoxControl()
        Me.GroupControl3 = New DevExpress.XtraEditors.GroupControl()
        Me.CheckedListBoxControlSerie = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.CheckEdit_Series = New DevExpress.XtraEditors.CheckEdit()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.CheckedListBoxControlSucursales = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.CheckEdit_Sucursales = New DevExpress.XtraEditors.CheckEdit()
        Me.RibbonPageCategory1 = New DevExpress.XtraBars.Ribbon.RibbonPageCategory()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.btnPermisos = New DevExpress.XtraBars.BarButtonItem()
        Me.btnSave = New DevExpress.XtraBars.BarButtonItem()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.ListBoxControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl3.SuspendLayout()
        CType(Me.CheckedListBoxControlSerie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEdit_Series.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.CheckedListBoxControlSucursales, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEdit_Sucursales.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.btnSave, Me.btnPermisos})
        Me.RibbonControl.MaxItemId = 11
        Me.RibbonControl.PageCategories.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageCategory() {Me.RibbonPageCategory1})
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.Size = New System.Drawing.Size(766, 131)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.GroupControl2)
        Me.ClientPanel.Controls.Add(Me.GroupControl3)
        Me.ClientPanel.Controls.Add(Me.GroupControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 131)
        Me.ClientPanel.Size = New System.Drawing.Size(766, 390)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "")
        Me.GeneralSmallImageCollection.Images.SetKeyName(4, "")
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.ListBoxControl1)
        Me.GroupControl1.Location = New System.Drawing.Point(12, 6)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(200, 378)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = ""
        '
        'ListBoxControl1
        '
        Me.ListBoxControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBoxControl1.Location = New System.Drawing.Point(2, 21)
        Me.ListBoxControl1.Name = "ListBoxControl1"
        Me.ListBoxControl1.Size = New System.Drawing.Size(196, 355)
        Me.ListBoxControl1.TabIndex = 1
        '
        'GroupControl3
        '
        Me.GroupControl3.Controls.Add(Me.CheckedListBoxControlSerie)
        Me.GroupControl3.Controls.Add(Me.CheckEdit_Series)
        Me.GroupControl3.Location = New System.Drawing.Point(218, 6)
        Me.GroupControl3.Name = "GroupControl3"
        Me.GroupControl3.Size = New System.Drawing.Size(200, 378)
        Me.GroupControl3.TabIndex = 1
        Me.GroupControl3.Text = ""
        '
        'CheckedListBoxControlSerie
        '
        Me.CheckedListBoxControlSerie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckedListBoxControlSerie.Location = New System.Drawing.Point(2, 40)
        Me.CheckedListBoxControlSerie.Name = "CheckedListBoxControlSerie"
        Me.CheckedListBoxControlSerie.Size = New System.Drawing.Size(196, 336)
        Me.CheckedListBoxControlSerie.TabIndex = 3
        '
        'CheckEdit_Series
        '
        Me.CheckEdit_Series.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckEdit_Series.Location = New System.Drawing.Point(2, 21)
        Me.CheckEdit_Series.MenuManager = Me.RibbonControl
        Me.CheckEdit_Series.Name = "CheckEdit_Series"
        Me.CheckEdit_Series.Properties.Caption = ""
        Me.CheckEdit_Series.Size = New System.Drawing.Size(196, 19)
        Me.CheckEdit_Series.TabIndex = 1
        '
        'GroupControl2
        '
        Me.GroupControl2.Controls.Add(Me.CheckedListBoxControlSucursales)
        Me.GroupControl2.Controls.Add(Me.CheckEdit_Sucursales)
        Me.GroupControl2.Location = New System.Drawing.Point(424, 6)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(339, 378)
        Me.GroupControl2.TabIndex = 2
        Me.GroupControl2.Text = ""
        '
        'CheckedListBoxControlSucursales
        '
        Me.CheckedListBoxControlSucursales.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckedListBoxControlSucursales.Location = New System.Drawing.Point(2, 40)
        Me.CheckedListBoxControlSucursales.Name = "CheckedListBoxControlSucursales"
        Me.CheckedListBoxControlSucursales.Size = New System.Drawing.Size(335, 336)
        Me.CheckedListBoxControlSucursales.TabIndex = 3
        '
        'CheckEdit_Sucursales
        '
        Me.CheckEdit_Sucursales.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckEdit_Sucursales.Location = New System.Drawing.Point(2, 21)
        Me.CheckEdit_Sucursales.MenuManager = Me.RibbonControl
        Me.CheckEdit_Sucursales.Name = "CheckEdit_Sucursales"
        Me.CheckEdit_Sucursales.Properties.Caption = ""
        Me.CheckEdit_Sucursales.Size = New System.Drawing.Size(335, 19)
        Me.CheckEdit_Sucursales.TabIndex = 2
        '
        'RibbonPageCategory1
        '
        Me.RibbonPageCategory1.Color = System.Drawing.Color.Empty
        Me.RibbonPageCategory1.Name = "RibbonPageCategory1"
        Me.RibbonPageCategory1.Text = ""
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = ""
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.btnPermisos)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.btnSave)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = ""
        '
        'btnPermisos
        '
        Me.btnPermisos.Caption = ""
        Me.btnPermisos.Id = 10
        Me.btnPermisos.LargeGlyph = My.Resources.Permisos
        Me.btnPermisos.Name = "btnPermisos"
        Me.btnPermisos.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        Me.btnPermisos.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'btnSave
        '
        Me.btnSave.Caption = ""
        Me.btnSave.Id = 9
        Me.btnSave.LargeGlyph = CType(resources.GetObject("btnSave.LargeGlyph"), System.Drawing.Image)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'xFER130010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(766, 552)
        Me.Name = "xFER130010"
        Me.Text = ""
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.ListBoxControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl3.ResumeLayout(False)
        CType(Me.CheckedListBoxControlSerie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEdit_Series.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.CheckedListBoxControlSucursales, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEdit_Sucursales.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents ListBoxControl1 As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GroupControl3 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageCategory1 As DevExpress.XtraBars.Ribbon.RibbonPageCategory
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents btnPermisos As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CheckedListBoxControlSucursales As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents CheckEdit_Sucursales As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CheckedListBoxControlSerie As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents CheckEdit_Series As DevExpress.XtraEditors.CheckEdit
End Class
