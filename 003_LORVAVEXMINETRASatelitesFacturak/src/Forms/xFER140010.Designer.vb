Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFER140010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFER140010))
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.liImportar = New DevExpress.XtraBars.BarButtonItem()
        Me.Images = New DevExpress.Utils.ImageCollection(Me.components)
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.ListBoxControl1 = New DevExpress.XtraEditors.ListBoxControl()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.CheckedListBoxControl1 = New DevExpress.XtraEditors.CheckedListBoxControl()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Images, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.ListBoxControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.CheckedListBoxControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.liImportar})
        Me.RibbonControl.LargeImages = Me.Images
        Me.RibbonControl.MaxItemId = 10
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.Size = New System.Drawing.Size(606, 130)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.GroupControl1)
        Me.ClientPanel.Controls.Add(Me.GroupControl2)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
        Me.ClientPanel.Size = New System.Drawing.Size(606, 421)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject(p.a(-2138076353)), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, p.a(-2138076179))
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, p.a(-2138076221))
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, p.a(-2138076203))
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, p.a(-2138076248))
        Me.GeneralSmallImageCollection.Images.SetKeyName(4, p.a(-2138065397))
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = p.a(-2138079615)
        Me.RibbonPage1.Text = p.a(-2138078940)
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.liImportar)
        Me.RibbonPageGroup1.Name = p.a(-2138079592)
        Me.RibbonPageGroup1.Text = p.a(-2138078940)
        '
        'liImportar
        '
        Me.liImportar.Caption = p.a(-2138078923)
        Me.liImportar.Id = 9
        Me.liImportar.ImageOptions.LargeImageIndex = 0
        Me.liImportar.Name = p.a(-2138067249)
        '
        'Images
        '
        Me.Images.ImageSize = New System.Drawing.Size(32, 32)
        Me.Images.ImageStream = CType(resources.GetObject(p.a(-2138078530)), DevExpress.Utils.ImageCollectionStreamer)
        Me.Images.InsertImage(CType(Global.m.y, System.Drawing.Image), p.a(-2138079370), GetType(Global.m), 0)
        Me.Images.Images.SetKeyName(0, p.a(-2138079370))
        '
        'GroupControl2
        '
        Me.GroupControl2.Controls.Add(Me.ListBoxControl1)
        Me.GroupControl2.Location = New System.Drawing.Point(26, 19)
        Me.GroupControl2.Name = p.a(-2138079410)
        Me.GroupControl2.Size = New System.Drawing.Size(219, 378)
        Me.GroupControl2.TabIndex = 0
        Me.GroupControl2.Text = p.a(-2138079450)
        '
        'ListBoxControl1
        '
        Me.ListBoxControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBoxControl1.Location = New System.Drawing.Point(2, 20)
        Me.ListBoxControl1.Name = p.a(-2138079433)
        Me.ListBoxControl1.Size = New System.Drawing.Size(215, 356)
        Me.ListBoxControl1.TabIndex = 1
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.CheckedListBoxControl1)
        Me.GroupControl1.Location = New System.Drawing.Point(264, 19)
        Me.GroupControl1.Name = p.a(-2138079471)
        Me.GroupControl1.Size = New System.Drawing.Size(314, 376)
        Me.GroupControl1.TabIndex = 1
        Me.GroupControl1.Text = p.a(-2138079252)
        '
        'CheckedListBoxControl1
        '
        Me.CheckedListBoxControl1.CheckOnClick = True
        Me.CheckedListBoxControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckedListBoxControl1.Location = New System.Drawing.Point(2, 20)
        Me.CheckedListBoxControl1.Name = p.a(-2138079233)
        Me.CheckedListBoxControl1.Size = New System.Drawing.Size(310, 354)
        Me.CheckedListBoxControl1.TabIndex = 1
        '
        'xFER140010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(606, 582)
        Me.DescripcionFormulario = p.a(-2138079323)
        Me.FechaCreacionFormulario = New Date(2019, 5, 13, 7, 12, 55, 0)
        Me.KeyPreview = True
        Me.Name = p.a(-2138081048)
        Me.ProgramadorAutor = p.a(-2138081029)
        Me.Text = p.a(-2138081048)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Images, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.ListBoxControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.CheckedListBoxControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents liImportar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Images As DevExpress.Utils.ImageCollection
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents CheckedListBoxControl1 As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents ListBoxControl1 As DevExpress.XtraEditors.ListBoxControl
End Class
End Namespace
