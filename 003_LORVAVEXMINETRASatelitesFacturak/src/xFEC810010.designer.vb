Imports DevExpress.XtraBars
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC810010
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC810010))
        Me.wizardControl1 = New DevExpress.XtraWizard.WizardControl
        Me.welcomeWizardPage1 = New DevExpress.XtraWizard.WelcomeWizardPage
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.wizardPage1 = New DevExpress.XtraWizard.WizardPage
        Me.groupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.layoutControl1 = New DevExpress.XtraLayout.LayoutControl
        Me.sleMoneda = New DevExpress.XtraEditors.LookUpEdit
        Me.gridControl1 = New DevExpress.XtraGrid.GridControl
        Me.gridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.gridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gridColumn12 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gridColumn11 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.repositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
        Me.sleSucursal = New DevExpress.XtraEditors.LookUpEdit
        Me.lkpCodigoPostal = New DevExpress.XtraEditors.LookUpEdit
        Me.layouitGroup_Default = New DevExpress.XtraLayout.LayoutControlGroup
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem
        Me.EmptySpaceItem5 = New DevExpress.XtraLayout.EmptySpaceItem
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem
        Me.completionWizardPage1 = New DevExpress.XtraWizard.CompletionWizardPage
        Me.wizardPage2 = New DevExpress.XtraWizard.WizardPage
        Me.groupControl2 = New DevExpress.XtraEditors.GroupControl
        Me.gridControl2 = New DevExpress.XtraGrid.GridControl
        Me.gridView2 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.gridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gridColumn5 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gridColumn6 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gridColumn7 = New DevExpress.XtraGrid.Columns.GridColumn
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.wizardControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wizardControl1.SuspendLayout()
        Me.welcomeWizardPage1.SuspendLayout()
        Me.wizardPage1.SuspendLayout()
        CType(Me.groupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupControl1.SuspendLayout()
        CType(Me.layoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutControl1.SuspendLayout()
        CType(Me.sleMoneda.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sleSucursal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkpCodigoPostal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layouitGroup_Default, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wizardPage2.SuspendLayout()
        CType(Me.groupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupControl2.SuspendLayout()
        CType(Me.gridControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        resources.ApplyResources(Me.RibbonControl, "RibbonControl")
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.wizardControl1)
        resources.ApplyResources(Me.ClientPanel, "ClientPanel")
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "application_view_detail_2.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "chart_bar.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "calendar.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "chart_pie.png")
        '
        'wizardControl1
        '
        Me.wizardControl1.Controls.Add(Me.welcomeWizardPage1)
        Me.wizardControl1.Controls.Add(Me.wizardPage1)
        Me.wizardControl1.Controls.Add(Me.completionWizardPage1)
        Me.wizardControl1.Controls.Add(Me.wizardPage2)
        resources.ApplyResources(Me.wizardControl1, "wizardControl1")
        Me.wizardControl1.Name = "wizardControl1"
        Me.wizardControl1.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.welcomeWizardPage1, Me.wizardPage1, Me.wizardPage2, Me.completionWizardPage1})
        '
        'welcomeWizardPage1
        '
        Me.welcomeWizardPage1.Controls.Add(Me.TextBox3)
        resources.ApplyResources(Me.welcomeWizardPage1, "welcomeWizardPage1")
        Me.welcomeWizardPage1.Name = "welcomeWizardPage1"
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.Color.White
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.TextBox3, "TextBox3")
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        '
        'wizardPage1
        '
        Me.wizardPage1.Controls.Add(Me.groupControl1)
        resources.ApplyResources(Me.wizardPage1, "wizardPage1")
        Me.wizardPage1.Name = "wizardPage1"
        '
        'groupControl1
        '
        Me.groupControl1.Controls.Add(Me.layoutControl1)
        resources.ApplyResources(Me.groupControl1, "groupControl1")
        Me.groupControl1.Name = "groupControl1"
        '
        'layoutControl1
        '
        Me.layoutControl1.Controls.Add(Me.sleMoneda)
        Me.layoutControl1.Controls.Add(Me.gridControl1)
        Me.layoutControl1.Controls.Add(Me.sleSucursal)
        Me.layoutControl1.Controls.Add(Me.lkpCodigoPostal)
        resources.ApplyResources(Me.layoutControl1, "layoutControl1")
        Me.layoutControl1.Name = "layoutControl1"
        Me.layoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.layoutControl1.Root = Me.layouitGroup_Default
        '
        'sleMoneda
        '
        resources.ApplyResources(Me.sleMoneda, "sleMoneda")
        Me.sleMoneda.MenuManager = Me.RibbonControl
        Me.sleMoneda.Name = "sleMoneda"
        Me.sleMoneda.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("sleMoneda.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.sleMoneda.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo(resources.GetString("sleMoneda.Properties.Columns"), resources.GetString("sleMoneda.Properties.Columns1")), New DevExpress.XtraEditors.Controls.LookUpColumnInfo(resources.GetString("sleMoneda.Properties.Columns2"), resources.GetString("sleMoneda.Properties.Columns3"))})
        Me.sleMoneda.Properties.NullText = resources.GetString("sleMoneda.Properties.NullText")
        Me.sleMoneda.StyleController = Me.layoutControl1
        '
        'gridControl1
        '
        resources.ApplyResources(Me.gridControl1, "gridControl1")
        Me.gridControl1.MainView = Me.gridView1
        Me.gridControl1.MenuManager = Me.RibbonControl
        Me.gridControl1.Name = "gridControl1"
        Me.gridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.repositoryItemCheckEdit1})
        Me.gridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gridView1})
        '
        'gridView1
        '
        Me.gridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gridColumn1, Me.gridColumn12, Me.gridColumn11})
        Me.gridView1.GridControl = Me.gridControl1
        Me.gridView1.Name = "gridView1"
        Me.gridView1.OptionsView.ShowGroupPanel = False
        '
        'gridColumn1
        '
        resources.ApplyResources(Me.gridColumn1, "gridColumn1")
        Me.gridColumn1.FieldName = "Numero"
        Me.gridColumn1.Name = "gridColumn1"
        Me.gridColumn1.OptionsColumn.AllowEdit = False
        Me.gridColumn1.OptionsColumn.ReadOnly = True
        '
        'gridColumn12
        '
        resources.ApplyResources(Me.gridColumn12, "gridColumn12")
        Me.gridColumn12.FieldName = "RazonSocial"
        Me.gridColumn12.Name = "gridColumn12"
        Me.gridColumn12.OptionsColumn.AllowEdit = False
        Me.gridColumn12.OptionsColumn.ReadOnly = True
        '
        'gridColumn11
        '
        resources.ApplyResources(Me.gridColumn11, "gridColumn11")
        Me.gridColumn11.FieldName = "RFC"
        Me.gridColumn11.Name = "gridColumn11"
        Me.gridColumn11.OptionsColumn.AllowEdit = False
        Me.gridColumn11.OptionsColumn.ReadOnly = True
        '
        'repositoryItemCheckEdit1
        '
        resources.ApplyResources(Me.repositoryItemCheckEdit1, "repositoryItemCheckEdit1")
        Me.repositoryItemCheckEdit1.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.repositoryItemCheckEdit1.Name = "repositoryItemCheckEdit1"
        '
        'sleSucursal
        '
        resources.ApplyResources(Me.sleSucursal, "sleSucursal")
        Me.sleSucursal.MenuManager = Me.RibbonControl
        Me.sleSucursal.Name = "sleSucursal"
        Me.sleSucursal.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("sleSucursal.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.sleSucursal.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo(resources.GetString("sleSucursal.Properties.Columns"), resources.GetString("sleSucursal.Properties.Columns1")), New DevExpress.XtraEditors.Controls.LookUpColumnInfo(resources.GetString("sleSucursal.Properties.Columns2"), resources.GetString("sleSucursal.Properties.Columns3"))})
        Me.sleSucursal.Properties.NullText = resources.GetString("sleSucursal.Properties.NullText")
        Me.sleSucursal.StyleController = Me.layoutControl1
        '
        'lkpCodigoPostal
        '
        resources.ApplyResources(Me.lkpCodigoPostal, "lkpCodigoPostal")
        Me.lkpCodigoPostal.MenuManager = Me.RibbonControl
        Me.lkpCodigoPostal.Name = "lkpCodigoPostal"
        Me.lkpCodigoPostal.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkpCodigoPostal.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.lkpCodigoPostal.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo(resources.GetString("lkpCodigoPostal.Properties.Columns"), resources.GetString("lkpCodigoPostal.Properties.Columns1")), New DevExpress.XtraEditors.Controls.LookUpColumnInfo(resources.GetString("lkpCodigoPostal.Properties.Columns2"), resources.GetString("lkpCodigoPostal.Properties.Columns3"))})
        Me.lkpCodigoPostal.Properties.NullText = resources.GetString("lkpCodigoPostal.Properties.NullText")
        Me.lkpCodigoPostal.StyleController = Me.layoutControl1
        '
        'layouitGroup_Default
        '
        resources.ApplyResources(Me.layouitGroup_Default, "layouitGroup_Default")
        Me.layouitGroup_Default.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.layouitGroup_Default.GroupBordersVisible = False
        Me.layouitGroup_Default.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.EmptySpaceItem5, Me.LayoutControlItem3, Me.LayoutControlItem4, Me.LayoutControlItem2})
        Me.layouitGroup_Default.Location = New System.Drawing.Point(0, 0)
        Me.layouitGroup_Default.Name = "layouitGroup_Default"
        Me.layouitGroup_Default.Size = New System.Drawing.Size(746, 331)
        Me.layouitGroup_Default.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.AppearanceItemCaption.Font = CType(resources.GetObject("LayoutControlItem1.AppearanceItemCaption.Font"), System.Drawing.Font)
        Me.LayoutControlItem1.AppearanceItemCaption.ForeColor = CType(resources.GetObject("LayoutControlItem1.AppearanceItemCaption.ForeColor"), System.Drawing.Color)
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem1.Control = Me.lkpCodigoPostal
        resources.ApplyResources(Me.LayoutControlItem1, "LayoutControlItem1")
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(242, 24)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(75, 13)
        '
        'EmptySpaceItem5
        '
        Me.EmptySpaceItem5.AllowHotTrack = False
        resources.ApplyResources(Me.EmptySpaceItem5, "EmptySpaceItem5")
        Me.EmptySpaceItem5.Location = New System.Drawing.Point(0, 48)
        Me.EmptySpaceItem5.Name = "EmptySpaceItem5"
        Me.EmptySpaceItem5.Size = New System.Drawing.Size(726, 13)
        Me.EmptySpaceItem5.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.AppearanceItemCaption.Font = CType(resources.GetObject("LayoutControlItem3.AppearanceItemCaption.Font"), System.Drawing.Font)
        Me.LayoutControlItem3.AppearanceItemCaption.ForeColor = CType(resources.GetObject("LayoutControlItem3.AppearanceItemCaption.ForeColor"), System.Drawing.Color)
        Me.LayoutControlItem3.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem3.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem3.Control = Me.gridControl1
        resources.ApplyResources(Me.LayoutControlItem3, "LayoutControlItem3")
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 61)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(726, 250)
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(75, 13)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.AppearanceItemCaption.Font = CType(resources.GetObject("LayoutControlItem4.AppearanceItemCaption.Font"), System.Drawing.Font)
        Me.LayoutControlItem4.AppearanceItemCaption.ForeColor = CType(resources.GetObject("LayoutControlItem4.AppearanceItemCaption.ForeColor"), System.Drawing.Color)
        Me.LayoutControlItem4.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem4.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem4.Control = Me.sleMoneda
        resources.ApplyResources(Me.LayoutControlItem4, "LayoutControlItem4")
        Me.LayoutControlItem4.Location = New System.Drawing.Point(242, 0)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(484, 24)
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(75, 13)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.AppearanceItemCaption.Font = CType(resources.GetObject("LayoutControlItem2.AppearanceItemCaption.Font"), System.Drawing.Font)
        Me.LayoutControlItem2.AppearanceItemCaption.ForeColor = CType(resources.GetObject("LayoutControlItem2.AppearanceItemCaption.ForeColor"), System.Drawing.Color)
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem2.Control = Me.sleSucursal
        resources.ApplyResources(Me.LayoutControlItem2, "LayoutControlItem2")
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(726, 24)
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(75, 13)
        '
        'completionWizardPage1
        '
        resources.ApplyResources(Me.completionWizardPage1, "completionWizardPage1")
        Me.completionWizardPage1.Name = "completionWizardPage1"
        '
        'wizardPage2
        '
        Me.wizardPage2.Controls.Add(Me.groupControl2)
        resources.ApplyResources(Me.wizardPage2, "wizardPage2")
        Me.wizardPage2.Name = "wizardPage2"
        '
        'groupControl2
        '
        Me.groupControl2.Controls.Add(Me.gridControl2)
        resources.ApplyResources(Me.groupControl2, "groupControl2")
        Me.groupControl2.Name = "groupControl2"
        '
        'gridControl2
        '
        resources.ApplyResources(Me.gridControl2, "gridControl2")
        Me.gridControl2.MainView = Me.gridView2
        Me.gridControl2.Name = "gridControl2"
        Me.gridControl2.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gridView2})
        '
        'gridView2
        '
        Me.gridView2.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gridColumn3, Me.gridColumn4, Me.gridColumn5, Me.gridColumn6, Me.gridColumn7})
        Me.gridView2.GridControl = Me.gridControl2
        Me.gridView2.Name = "gridView2"
        Me.gridView2.OptionsView.ShowGroupPanel = False
        '
        'gridColumn3
        '
        resources.ApplyResources(Me.gridColumn3, "gridColumn3")
        Me.gridColumn3.FieldName = "Numero"
        Me.gridColumn3.Name = "gridColumn3"
        Me.gridColumn3.OptionsColumn.AllowEdit = False
        Me.gridColumn3.OptionsColumn.ReadOnly = True
        '
        'gridColumn4
        '
        resources.ApplyResources(Me.gridColumn4, "gridColumn4")
        Me.gridColumn4.FieldName = "RFC"
        Me.gridColumn4.Name = "gridColumn4"
        Me.gridColumn4.OptionsColumn.AllowEdit = False
        Me.gridColumn4.OptionsColumn.ReadOnly = True
        '
        'gridColumn5
        '
        resources.ApplyResources(Me.gridColumn5, "gridColumn5")
        Me.gridColumn5.DisplayFormat.FormatString = "c"
        Me.gridColumn5.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.gridColumn5.FieldName = "Debe"
        Me.gridColumn5.Name = "gridColumn5"
        Me.gridColumn5.OptionsColumn.AllowEdit = False
        Me.gridColumn5.OptionsColumn.ReadOnly = True
        '
        'gridColumn6
        '
        resources.ApplyResources(Me.gridColumn6, "gridColumn6")
        Me.gridColumn6.DisplayFormat.FormatString = "c"
        Me.gridColumn6.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.gridColumn6.FieldName = "Haber"
        Me.gridColumn6.Name = "gridColumn6"
        Me.gridColumn6.OptionsColumn.AllowEdit = False
        Me.gridColumn6.OptionsColumn.ReadOnly = True
        '
        'gridColumn7
        '
        resources.ApplyResources(Me.gridColumn7, "gridColumn7")
        Me.gridColumn7.FieldName = "Actividad"
        Me.gridColumn7.Name = "gridColumn7"
        Me.gridColumn7.OptionsColumn.AllowEdit = False
        Me.gridColumn7.OptionsColumn.ReadOnly = True
        '
        'xFEC810010
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "xFEC810010"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.wizardControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wizardControl1.ResumeLayout(False)
        Me.welcomeWizardPage1.ResumeLayout(False)
        Me.welcomeWizardPage1.PerformLayout()
        Me.wizardPage1.ResumeLayout(False)
        CType(Me.groupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupControl1.ResumeLayout(False)
        CType(Me.layoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layoutControl1.ResumeLayout(False)
        CType(Me.sleMoneda.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sleSucursal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkpCodigoPostal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layouitGroup_Default, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wizardPage2.ResumeLayout(False)
        CType(Me.groupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupControl2.ResumeLayout(False)
        CType(Me.gridControl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents wizardControl1 As DevExpress.XtraWizard.WizardControl
    Friend WithEvents welcomeWizardPage1 As DevExpress.XtraWizard.WelcomeWizardPage
    Friend WithEvents wizardPage1 As DevExpress.XtraWizard.WizardPage
    Friend WithEvents completionWizardPage1 As DevExpress.XtraWizard.CompletionWizardPage
    Friend WithEvents wizardPage2 As DevExpress.XtraWizard.WizardPage
    Friend WithEvents groupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents layoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents layouitGroup_Default As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents lkpCodigoPostal As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents sleSucursal As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem5 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents gridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents gridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents repositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents sleMoneda As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents gridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumn12 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumn11 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents groupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents gridControl2 As DevExpress.XtraGrid.GridControl
    Friend WithEvents gridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gridColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumn4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumn5 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumn6 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumn7 As DevExpress.XtraGrid.Columns.GridColumn
End Class
