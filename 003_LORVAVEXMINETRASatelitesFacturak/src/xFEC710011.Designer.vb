<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC710011
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC710011))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.BarDockControl22 = New DevExpress.XtraBars.BarDockControl
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl
        Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.BarLargeButtonItemNewFact = New DevExpress.XtraBars.BarLargeButtonItem
        Me.BarStaticItemBranches = New DevExpress.XtraBars.BarStaticItem
        Me.BarStaticItemUser = New DevExpress.XtraBars.BarStaticItem
        Me.BarLargeButtonItemReports = New DevExpress.XtraBars.BarLargeButtonItem
        Me.ImageCollection2 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.BarLargeButtonItemRepVisor = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.GridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.GridColumn8 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.RepositoryItemClases = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        Me.GridColumn10 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.RepositoryItemITemStatus = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
        Me.GridColumn13 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.RepositoryItemHyperLinkEditView = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
        Me.GridColumnValidationRNC = New DevExpress.XtraGrid.Columns.GridColumn
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemClases, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemITemStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemHyperLinkEditView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItem1, Me.BarLargeButtonItemRepVisor})
        Me.RibbonControl.LargeImages = Me.ImageCollection2
        Me.RibbonControl.MaxItemId = 10
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.Size = New System.Drawing.Size(643, 144)
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.GridControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 144)
        Me.ClientPanel.Size = New System.Drawing.Size(643, 201)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "file2.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "volume.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "validate.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "formatmem.png")
        '
        'BarManager1
        '
        Me.BarManager1.Categories.AddRange(New DevExpress.XtraBars.BarManagerCategory() {New DevExpress.XtraBars.BarManagerCategory("Existing Controls", New System.Guid("0d3b36ed-75f8-4635-b8ef-0f9445ef5c1d"))})
        Me.BarManager1.DockControls.Add(Me.BarDockControl22)
        Me.BarManager1.DockControls.Add(Me.BarDockControl2)
        Me.BarManager1.DockControls.Add(Me.BarDockControl3)
        Me.BarManager1.DockControls.Add(Me.BarDockControl4)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.ImageCollection1
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarLargeButtonItemNewFact, Me.BarStaticItemBranches, Me.BarStaticItemUser, Me.BarLargeButtonItemReports})
        Me.BarManager1.LargeImages = Me.ImageCollection2
        Me.BarManager1.MaxItemId = 7
        '
        'BarDockControl22
        '
        Me.BarDockControl22.CausesValidation = False
        Me.BarDockControl22.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl22.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl22.Size = New System.Drawing.Size(643, 0)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 376)
        Me.BarDockControl2.Size = New System.Drawing.Size(643, 0)
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl3.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl3.Size = New System.Drawing.Size(0, 376)
        '
        'BarDockControl4
        '
        Me.BarDockControl4.CausesValidation = False
        Me.BarDockControl4.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl4.Location = New System.Drawing.Point(643, 0)
        Me.BarDockControl4.Size = New System.Drawing.Size(0, 376)
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "Preview.png")
        Me.ImageCollection1.Images.SetKeyName(1, "Preview2.png")
        '
        'BarLargeButtonItemNewFact
        '
        Me.BarLargeButtonItemNewFact.Caption = "Reporte de facturas"
        Me.BarLargeButtonItemNewFact.Id = 3
        Me.BarLargeButtonItemNewFact.LargeImageIndex = 0
        Me.BarLargeButtonItemNewFact.Name = "BarLargeButtonItemNewFact"
        '
        'BarStaticItemBranches
        '
        Me.BarStaticItemBranches.Caption = "eBook General"
        Me.BarStaticItemBranches.Id = 4
        Me.BarStaticItemBranches.Name = "BarStaticItemBranches"
        Me.BarStaticItemBranches.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarStaticItemUser
        '
        Me.BarStaticItemUser.Caption = "xFEU100013"
        Me.BarStaticItemUser.Id = 5
        Me.BarStaticItemUser.Name = "BarStaticItemUser"
        Me.BarStaticItemUser.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarLargeButtonItemReports
        '
        Me.BarLargeButtonItemReports.Caption = "Diseñador"
        Me.BarLargeButtonItemReports.Id = 6
        Me.BarLargeButtonItemReports.LargeImageIndex = 1
        Me.BarLargeButtonItemReports.Name = "BarLargeButtonItemReports"
        '
        'ImageCollection2
        '
        Me.ImageCollection2.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageCollection2.ImageStream = CType(resources.GetObject("ImageCollection2.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection2.Images.SetKeyName(0, "Preview.png")
        Me.ImageCollection2.Images.SetKeyName(1, "Preview2.png")
        Me.ImageCollection2.Images.SetKeyName(2, "About.png")
        Me.ImageCollection2.Images.SetKeyName(3, "Ee16.png")
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Herramientas"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarLargeButtonItemRepVisor)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItem1)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Reportes"
        '
        'BarLargeButtonItemRepVisor
        '
        Me.BarLargeButtonItemRepVisor.Caption = "Diseñador"
        Me.BarLargeButtonItemRepVisor.Id = 9
        Me.BarLargeButtonItemRepVisor.LargeImageIndex = 3
        Me.BarLargeButtonItemRepVisor.Name = "BarLargeButtonItemRepVisor"
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "Reporte de facturas"
        Me.BarButtonItem1.Id = 8
        Me.BarButtonItem1.LargeImageIndex = 0
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'GridControl1
        '
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 0)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.MenuManager = Me.BarManager1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemClases, Me.RepositoryItemHyperLinkEditView, Me.RepositoryItemITemStatus})
        Me.GridControl1.Size = New System.Drawing.Size(643, 201)
        Me.GridControl1.TabIndex = 8
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn2, Me.GridColumn4, Me.GridColumn8, Me.GridColumn10, Me.GridColumn13, Me.GridColumnValidationRNC})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'GridColumn2
        '
        Me.GridColumn2.Caption = "Id"
        Me.GridColumn2.FieldName = "Id"
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.OptionsColumn.AllowEdit = False
        Me.GridColumn2.OptionsColumn.ReadOnly = True
        Me.GridColumn2.Visible = True
        Me.GridColumn2.VisibleIndex = 0
        Me.GridColumn2.Width = 25
        '
        'GridColumn4
        '
        Me.GridColumn4.Caption = "Report Name"
        Me.GridColumn4.FieldName = "ReportName"
        Me.GridColumn4.Name = "GridColumn4"
        Me.GridColumn4.Visible = True
        Me.GridColumn4.VisibleIndex = 1
        Me.GridColumn4.Width = 252
        '
        'GridColumn8
        '
        Me.GridColumn8.Caption = "Report Type"
        Me.GridColumn8.ColumnEdit = Me.RepositoryItemClases
        Me.GridColumn8.FieldName = "ReportType"
        Me.GridColumn8.Name = "GridColumn8"
        Me.GridColumn8.Visible = True
        Me.GridColumn8.VisibleIndex = 2
        '
        'RepositoryItemClases
        '
        Me.RepositoryItemClases.AutoHeight = False
        Me.RepositoryItemClases.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemClases.Items.AddRange(New Object() {"Factura", "Empleado"})
        Me.RepositoryItemClases.Name = "RepositoryItemClases"
        Me.RepositoryItemClases.NullText = "Factura"
        Me.RepositoryItemClases.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'GridColumn10
        '
        Me.GridColumn10.Caption = "Herramientas"
        Me.GridColumn10.ColumnEdit = Me.RepositoryItemITemStatus
        Me.GridColumn10.FieldName = "Report"
        Me.GridColumn10.Name = "GridColumn10"
        Me.GridColumn10.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowAlways
        Me.GridColumn10.Visible = True
        Me.GridColumn10.VisibleIndex = 3
        Me.GridColumn10.Width = 224
        '
        'RepositoryItemITemStatus
        '
        Me.RepositoryItemITemStatus.AutoHeight = False
        Me.RepositoryItemITemStatus.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemITemStatus.Name = "RepositoryItemITemStatus"
        Me.RepositoryItemITemStatus.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'GridColumn13
        '
        Me.GridColumn13.Caption = "RunReport"
        Me.GridColumn13.ColumnEdit = Me.RepositoryItemHyperLinkEditView
        Me.GridColumn13.FieldName = "GridColumn13"
        Me.GridColumn13.Name = "GridColumn13"
        Me.GridColumn13.UnboundType = DevExpress.Data.UnboundColumnType.[Boolean]
        Me.GridColumn13.Width = 25
        '
        'RepositoryItemHyperLinkEditView
        '
        Me.RepositoryItemHyperLinkEditView.AutoHeight = False
        Me.RepositoryItemHyperLinkEditView.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemHyperLinkEditView.Name = "RepositoryItemHyperLinkEditView"
        Me.RepositoryItemHyperLinkEditView.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'GridColumnValidationRNC
        '
        Me.GridColumnValidationRNC.Caption = "ReportStream"
        Me.GridColumnValidationRNC.FieldName = "ReportStream"
        Me.GridColumnValidationRNC.Name = "GridColumnValidationRNC"
        Me.GridColumnValidationRNC.OptionsColumn.AllowEdit = False
        Me.GridColumnValidationRNC.OptionsColumn.ReadOnly = True
        '
        'xFEC710011
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(643, 376)
        Me.Controls.Add(Me.BarDockControl3)
        Me.Controls.Add(Me.BarDockControl4)
        Me.Controls.Add(Me.BarDockControl2)
        Me.Controls.Add(Me.BarDockControl22)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "eBook General"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Reporte de facturas"
        Me.Controls.SetChildIndex(Me.BarDockControl22, 0)
        Me.Controls.SetChildIndex(Me.BarDockControl2, 0)
        Me.Controls.SetChildIndex(Me.BarDockControl4, 0)
        Me.Controls.SetChildIndex(Me.BarDockControl3, 0)
        Me.Controls.SetChildIndex(Me.RibbonControl, 0)
        Me.Controls.SetChildIndex(Me.ClientPanel, 0)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemClases, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemITemStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemHyperLinkEditView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents BarDockControl22 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents ImageCollection2 As DevExpress.Utils.ImageCollection
    Friend WithEvents BarLargeButtonItemNewFact As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents BarStaticItemBranches As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticItemUser As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarLargeButtonItemReports As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarLargeButtonItemRepVisor As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn8 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemClases As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents GridColumn10 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemITemStatus As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents GridColumn13 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemHyperLinkEditView As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents GridColumnValidationRNC As DevExpress.XtraGrid.Columns.GridColumn
End Class
