Imports eBookGeneralComponents = LORVAVEX.MINETRA.WinForms.eBook
Imports eBookGeneralControls = LORVAVEX.MINETRA.WinForms.eBook.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC670012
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC670012))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.WizardControl1 = New DevExpress.XtraWizard.WizardControl()
        Me.WelcomeWizardPage1 = New DevExpress.XtraWizard.WelcomeWizardPage()
        Me.ConfigurationWizardPage = New DevExpress.XtraWizard.WizardPage()
        Me.ConfigurationGroupControl = New DevExpress.XtraEditors.GroupControl()
        Me.ConfigurationLayoutControl = New DevExpress.XtraLayout.LayoutControl()
        Me.ProcessOptionCheckEdit2 = New DevExpress.XtraEditors.CheckEdit()
        Me.InterfaceOptionCheckEdit4 = New DevExpress.XtraEditors.CheckEdit()
        Me.InterfaceOptionTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.InterfaceOptionCheckEdit3 = New DevExpress.XtraEditors.CheckEdit()
        Me.InterfaceOptionCheckEdit2 = New DevExpress.XtraEditors.CheckEdit()
        Me.InterfaceOptionCheckEdit1 = New DevExpress.XtraEditors.CheckEdit()
        Me.ImportProcessSortByEdit = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.ProcessOptionCheckEdit1 = New DevExpress.XtraEditors.CheckEdit()
        Me.RunProcessInServiceCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.RunServiceProcess = New DevExpress.XtraEditors.CheckEdit()
        Me.ProcessingChargeRateCalculationSpinEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.ImportInputDirectoryTextEdit = New DevExpress.XtraEditors.ButtonEdit()
        Me.ProcessedDocumentsDirTextEdit = New DevExpress.XtraEditors.ButtonEdit()
        Me.ConfigurationLayoutControlGroup = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ProcessedDocumentsDirLayoutItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ImportInputDirectoryLayoutItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ProcessingChargeRateCalculationLayoutItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ProcessOptionLayoutItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.InterfaceOptionLayoutItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.InterfaceOptionLayoutItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.InterfaceOptionLayoutItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ImportProcessSortByLayoutItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.RunProcessInServiceLayoutItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.RunServiceProcessLayoutItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.InterfaceOptionLayoutItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.InterfaceOptionTextLayoutItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ProcessOptionLayoutItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CompletionWizardPage1 = New DevExpress.XtraWizard.CompletionWizardPage()
        Me.NewDocumentLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.DocumentWizardPage = New DevExpress.XtraWizard.WizardPage()
        Me.BookHeaderXtraUserControl1 = New eBookGeneralControls.BookHeaderXtraUserControl()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WizardControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl1.SuspendLayout()
        Me.ConfigurationWizardPage.SuspendLayout()
        CType(Me.ConfigurationGroupControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ConfigurationGroupControl.SuspendLayout()
        CType(Me.ConfigurationLayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ConfigurationLayoutControl.SuspendLayout()
        CType(Me.ProcessOptionCheckEdit2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InterfaceOptionCheckEdit4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InterfaceOptionTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InterfaceOptionCheckEdit3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InterfaceOptionCheckEdit2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InterfaceOptionCheckEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportProcessSortByEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProcessOptionCheckEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RunProcessInServiceCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RunServiceProcess.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProcessingChargeRateCalculationSpinEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportInputDirectoryTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProcessedDocumentsDirTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConfigurationLayoutControlGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProcessedDocumentsDirLayoutItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportInputDirectoryLayoutItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProcessingChargeRateCalculationLayoutItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProcessOptionLayoutItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InterfaceOptionLayoutItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InterfaceOptionLayoutItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InterfaceOptionLayoutItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportProcessSortByLayoutItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RunProcessInServiceLayoutItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RunServiceProcessLayoutItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InterfaceOptionLayoutItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InterfaceOptionTextLayoutItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProcessOptionLayoutItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CompletionWizardPage1.SuspendLayout()
        Me.DocumentWizardPage.SuspendLayout()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Size = New System.Drawing.Size(780, 49)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.WizardControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 49)
        Me.ClientPanel.Size = New System.Drawing.Size(780, 499)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "")
        '
        'WizardControl1
        '
        Me.WizardControl1.Controls.Add(Me.WelcomeWizardPage1)
        Me.WizardControl1.Controls.Add(Me.ConfigurationWizardPage)
        Me.WizardControl1.Controls.Add(Me.CompletionWizardPage1)
        Me.WizardControl1.Controls.Add(Me.DocumentWizardPage)
        Me.WizardControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl1.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl1.Name = "WizardControl1"
        Me.WizardControl1.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.WelcomeWizardPage1, Me.DocumentWizardPage, Me.ConfigurationWizardPage, Me.CompletionWizardPage1})
        Me.WizardControl1.Size = New System.Drawing.Size(780, 499)
        '
        'WelcomeWizardPage1
        '
        Me.WelcomeWizardPage1.IntroductionText = ""
        Me.WelcomeWizardPage1.Name = "WelcomeWizardPage1"
        Me.WelcomeWizardPage1.Size = New System.Drawing.Size(563, 366)
        Me.WelcomeWizardPage1.Text = ""
        '
        'ConfigurationWizardPage
        '
        Me.ConfigurationWizardPage.Controls.Add(Me.ConfigurationGroupControl)
        Me.ConfigurationWizardPage.DescriptionText = ""
        Me.ConfigurationWizardPage.Name = "ConfigurationWizardPage"
        Me.ConfigurationWizardPage.Size = New System.Drawing.Size(748, 354)
        Me.ConfigurationWizardPage.Text = ""
        '
        'ConfigurationGroupControl
        '
        Me.ConfigurationGroupControl.Controls.Add(Me.ConfigurationLayoutControl)
        Me.ConfigurationGroupControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ConfigurationGroupControl.Location = New System.Drawing.Point(0, 0)
        Me.ConfigurationGroupControl.Name = "ConfigurationGroupControl"
        Me.ConfigurationGroupControl.Size = New System.Drawing.Size(748, 354)
        Me.ConfigurationGroupControl.TabIndex = 0
        Me.ConfigurationGroupControl.Text = ""
        '
        'ConfigurationLayoutControl
        '
        Me.ConfigurationLayoutControl.Controls.Add(Me.ProcessOptionCheckEdit2)
        Me.ConfigurationLayoutControl.Controls.Add(Me.InterfaceOptionCheckEdit4)
        Me.ConfigurationLayoutControl.Controls.Add(Me.InterfaceOptionTextEdit)
        Me.ConfigurationLayoutControl.Controls.Add(Me.InterfaceOptionCheckEdit3)
        Me.ConfigurationLayoutControl.Controls.Add(Me.InterfaceOptionCheckEdit2)
        Me.ConfigurationLayoutControl.Controls.Add(Me.InterfaceOptionCheckEdit1)
        Me.ConfigurationLayoutControl.Controls.Add(Me.ImportProcessSortByEdit)
        Me.ConfigurationLayoutControl.Controls.Add(Me.ProcessOptionCheckEdit1)
        Me.ConfigurationLayoutControl.Controls.Add(Me.RunProcessInServiceCheckEdit)
        Me.ConfigurationLayoutControl.Controls.Add(Me.RunServiceProcess)
        Me.ConfigurationLayoutControl.Controls.Add(Me.ProcessingChargeRateCalculationSpinEdit)
        Me.ConfigurationLayoutControl.Controls.Add(Me.ImportInputDirectoryTextEdit)
        Me.ConfigurationLayoutControl.Controls.Add(Me.ProcessedDocumentsDirTextEdit)
        Me.ConfigurationLayoutControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ConfigurationLayoutControl.Location = New System.Drawing.Point(2, 21)
        Me.ConfigurationLayoutControl.Name = "ConfigurationLayoutControl"
        Me.ConfigurationLayoutControl.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(559, 249, 475, 468)
        Me.ConfigurationLayoutControl.OptionsView.UseDefaultDragAndDropRendering = False
        Me.ConfigurationLayoutControl.Root = Me.ConfigurationLayoutControlGroup
        Me.ConfigurationLayoutControl.Size = New System.Drawing.Size(744, 331)
        Me.ConfigurationLayoutControl.TabIndex = 0
        Me.ConfigurationLayoutControl.Text = "ConfigurationLayoutControl"
        '
        'ProcessOptionCheckEdit2
        '
        Me.ProcessOptionCheckEdit2.Location = New System.Drawing.Point(12, 270)
        Me.ProcessOptionCheckEdit2.MenuManager = Me.RibbonControl
        Me.ProcessOptionCheckEdit2.Name = "ProcessOptionCheckEdit2"
        Me.ProcessOptionCheckEdit2.Properties.Caption = ""
        Me.ProcessOptionCheckEdit2.Size = New System.Drawing.Size(720, 19)
        Me.ProcessOptionCheckEdit2.StyleController = Me.ConfigurationLayoutControl
        Me.ProcessOptionCheckEdit2.TabIndex = 33
        '
        'InterfaceOptionCheckEdit4
        '
        Me.InterfaceOptionCheckEdit4.Location = New System.Drawing.Point(12, 247)
        Me.InterfaceOptionCheckEdit4.MenuManager = Me.RibbonControl
        Me.InterfaceOptionCheckEdit4.Name = "InterfaceOptionCheckEdit4"
        Me.InterfaceOptionCheckEdit4.Properties.Caption = ""
        Me.InterfaceOptionCheckEdit4.Size = New System.Drawing.Size(720, 19)
        Me.InterfaceOptionCheckEdit4.StyleController = Me.ConfigurationLayoutControl
        Me.InterfaceOptionCheckEdit4.TabIndex = 32
        '
        'InterfaceOptionTextEdit
        '
        Me.InterfaceOptionTextEdit.Location = New System.Drawing.Point(309, 108)
        Me.InterfaceOptionTextEdit.MenuManager = Me.RibbonControl
        Me.InterfaceOptionTextEdit.Name = "InterfaceOptionTextEdit"
        Me.InterfaceOptionTextEdit.Size = New System.Drawing.Size(423, 20)
        Me.InterfaceOptionTextEdit.StyleController = Me.ConfigurationLayoutControl
        Me.InterfaceOptionTextEdit.TabIndex = 31
        '
        'InterfaceOptionCheckEdit3
        '
        Me.InterfaceOptionCheckEdit3.Location = New System.Drawing.Point(12, 224)
        Me.InterfaceOptionCheckEdit3.MenuManager = Me.RibbonControl
        Me.InterfaceOptionCheckEdit3.Name = "InterfaceOptionCheckEdit3"
        Me.InterfaceOptionCheckEdit3.Properties.Caption = ""
        Me.InterfaceOptionCheckEdit3.Size = New System.Drawing.Size(720, 19)
        Me.InterfaceOptionCheckEdit3.StyleController = Me.ConfigurationLayoutControl
        Me.InterfaceOptionCheckEdit3.TabIndex = 30
        '
        'InterfaceOptionCheckEdit2
        '
        Me.InterfaceOptionCheckEdit2.Location = New System.Drawing.Point(12, 201)
        Me.InterfaceOptionCheckEdit2.MenuManager = Me.RibbonControl
        Me.InterfaceOptionCheckEdit2.Name = "InterfaceOptionCheckEdit2"
        Me.InterfaceOptionCheckEdit2.Properties.Caption = ""
        Me.InterfaceOptionCheckEdit2.Size = New System.Drawing.Size(720, 19)
        Me.InterfaceOptionCheckEdit2.StyleController = Me.ConfigurationLayoutControl
        Me.InterfaceOptionCheckEdit2.TabIndex = 29
        '
        'InterfaceOptionCheckEdit1
        '
        Me.InterfaceOptionCheckEdit1.Location = New System.Drawing.Point(12, 108)
        Me.InterfaceOptionCheckEdit1.MenuManager = Me.RibbonControl
        Me.InterfaceOptionCheckEdit1.Name = "InterfaceOptionCheckEdit1"
        Me.InterfaceOptionCheckEdit1.Properties.Caption = ""
        Me.InterfaceOptionCheckEdit1.Size = New System.Drawing.Size(238, 19)
        Me.InterfaceOptionCheckEdit1.StyleController = Me.ConfigurationLayoutControl
        Me.InterfaceOptionCheckEdit1.TabIndex = 28
        '
        'ImportProcessSortByEdit
        '
        Me.ImportProcessSortByEdit.Location = New System.Drawing.Point(249, 60)
        Me.ImportProcessSortByEdit.MenuManager = Me.RibbonControl
        Me.ImportProcessSortByEdit.Name = "ImportProcessSortByEdit"
        Me.ImportProcessSortByEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ImportProcessSortByEdit.Size = New System.Drawing.Size(483, 20)
        Me.ImportProcessSortByEdit.StyleController = Me.ConfigurationLayoutControl
        Me.ImportProcessSortByEdit.TabIndex = 27
        '
        'ProcessOptionCheckEdit1
        '
        Me.ProcessOptionCheckEdit1.Location = New System.Drawing.Point(12, 132)
        Me.ProcessOptionCheckEdit1.Name = "ProcessOptionCheckEdit1"
        Me.ProcessOptionCheckEdit1.Properties.Caption = ""
        Me.ProcessOptionCheckEdit1.Size = New System.Drawing.Size(720, 19)
        Me.ProcessOptionCheckEdit1.StyleController = Me.ConfigurationLayoutControl
        Me.ProcessOptionCheckEdit1.TabIndex = 25
        '
        'RunProcessInServiceCheckEdit
        '
        Me.RunProcessInServiceCheckEdit.Location = New System.Drawing.Point(12, 155)
        Me.RunProcessInServiceCheckEdit.Name = "RunProcessInServiceCheckEdit"
        Me.RunProcessInServiceCheckEdit.Properties.Caption = ""
        Me.RunProcessInServiceCheckEdit.Size = New System.Drawing.Size(720, 19)
        Me.RunProcessInServiceCheckEdit.StyleController = Me.ConfigurationLayoutControl
        Me.RunProcessInServiceCheckEdit.TabIndex = 22
        '
        'RunServiceProcess
        '
        Me.RunServiceProcess.Location = New System.Drawing.Point(12, 178)
        Me.RunServiceProcess.Name = "RunServiceProcess"
        Me.RunServiceProcess.Properties.Caption = ""
        Me.RunServiceProcess.Size = New System.Drawing.Size(720, 19)
        Me.RunServiceProcess.StyleController = Me.ConfigurationLayoutControl
        Me.RunServiceProcess.TabIndex = 24
        '
        'ProcessingChargeRateCalculationSpinEdit
        '
        Me.ProcessingChargeRateCalculationSpinEdit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ProcessingChargeRateCalculationSpinEdit.Location = New System.Drawing.Point(249, 84)
        Me.ProcessingChargeRateCalculationSpinEdit.Name = "ProcessingChargeRateCalculationSpinEdit"
        Me.ProcessingChargeRateCalculationSpinEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ProcessingChargeRateCalculationSpinEdit.Properties.Mask.EditMask = ""
        Me.ProcessingChargeRateCalculationSpinEdit.Size = New System.Drawing.Size(151, 20)
        Me.ProcessingChargeRateCalculationSpinEdit.StyleController = Me.ConfigurationLayoutControl
        ToolTipTitleItem1.Text = ""
        ToolTipItem1.LeftIndent = 6
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = ""
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.ProcessingChargeRateCalculationSpinEdit.SuperTip = SuperToolTip1
        Me.ProcessingChargeRateCalculationSpinEdit.TabIndex = 21
        '
        'ImportInputDirectoryTextEdit
        '
        Me.ImportInputDirectoryTextEdit.Location = New System.Drawing.Point(249, 36)
        Me.ImportInputDirectoryTextEdit.Name = "ImportInputDirectoryTextEdit"
        Me.ImportInputDirectoryTextEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ImportInputDirectoryTextEdit.Properties.MaxLength = 500
        Me.ImportInputDirectoryTextEdit.Size = New System.Drawing.Size(483, 20)
        Me.ImportInputDirectoryTextEdit.StyleController = Me.ConfigurationLayoutControl
        Me.ImportInputDirectoryTextEdit.TabIndex = 20
        '
        'ProcessedDocumentsDirTextEdit
        '
        Me.ProcessedDocumentsDirTextEdit.Location = New System.Drawing.Point(249, 12)
        Me.ProcessedDocumentsDirTextEdit.Name = "ProcessedDocumentsDirTextEdit"
        Me.ProcessedDocumentsDirTextEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ProcessedDocumentsDirTextEdit.Properties.MaxLength = 500
        Me.ProcessedDocumentsDirTextEdit.Size = New System.Drawing.Size(483, 20)
        Me.ProcessedDocumentsDirTextEdit.StyleController = Me.ConfigurationLayoutControl
        Me.ProcessedDocumentsDirTextEdit.TabIndex = 19
        '
        'ConfigurationLayoutControlGroup
        '
        Me.ConfigurationLayoutControlGroup.CustomizationFormText = "ConfigurationLayoutControlGroup"
        Me.ConfigurationLayoutControlGroup.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.ConfigurationLayoutControlGroup.GroupBordersVisible = False
        Me.ConfigurationLayoutControlGroup.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ProcessedDocumentsDirLayoutItem, Me.ImportInputDirectoryLayoutItem, Me.ProcessingChargeRateCalculationLayoutItem, Me.ProcessOptionLayoutItem1, Me.EmptySpaceItem1, Me.EmptySpaceItem2, Me.InterfaceOptionLayoutItem2, Me.InterfaceOptionLayoutItem3, Me.InterfaceOptionLayoutItem4, Me.ImportProcessSortByLayoutItem, Me.RunProcessInServiceLayoutItem, Me.RunServiceProcessLayoutItem, Me.InterfaceOptionLayoutItem1, Me.InterfaceOptionTextLayoutItem, Me.ProcessOptionLayoutItem2})
        Me.ConfigurationLayoutControlGroup.Location = New System.Drawing.Point(0, 0)
        Me.ConfigurationLayoutControlGroup.Name = "ConfigurationLayoutControlGroup"
        Me.ConfigurationLayoutControlGroup.Size = New System.Drawing.Size(744, 331)
        Me.ConfigurationLayoutControlGroup.Text = "ConfigurationLayoutControlGroup"
        Me.ConfigurationLayoutControlGroup.TextVisible = False
        '
        'ProcessedDocumentsDirLayoutItem
        '
        Me.ProcessedDocumentsDirLayoutItem.Control = Me.ProcessedDocumentsDirTextEdit
        Me.ProcessedDocumentsDirLayoutItem.CustomizationFormText = ""
        Me.ProcessedDocumentsDirLayoutItem.Location = New System.Drawing.Point(0, 0)
        Me.ProcessedDocumentsDirLayoutItem.Name = "ProcessedDocumentsDirLayoutItem"
        Me.ProcessedDocumentsDirLayoutItem.Size = New System.Drawing.Size(724, 24)
        Me.ProcessedDocumentsDirLayoutItem.Text = ""
        Me.ProcessedDocumentsDirLayoutItem.TextSize = New System.Drawing.Size(234, 13)
        '
        'ImportInputDirectoryLayoutItem
        '
        Me.ImportInputDirectoryLayoutItem.Control = Me.ImportInputDirectoryTextEdit
        Me.ImportInputDirectoryLayoutItem.CustomizationFormText = ""
        Me.ImportInputDirectoryLayoutItem.Location = New System.Drawing.Point(0, 24)
        Me.ImportInputDirectoryLayoutItem.Name = "ImportInputDirectoryLayoutItem"
        Me.ImportInputDirectoryLayoutItem.Size = New System.Drawing.Size(724, 24)
        Me.ImportInputDirectoryLayoutItem.Text = ""
        Me.ImportInputDirectoryLayoutItem.TextSize = New System.Drawing.Size(234, 13)
        '
        'ProcessingChargeRateCalculationLayoutItem
        '
        Me.ProcessingChargeRateCalculationLayoutItem.Control = Me.ProcessingChargeRateCalculationSpinEdit
        Me.ProcessingChargeRateCalculationLayoutItem.CustomizationFormText = ""
        Me.ProcessingChargeRateCalculationLayoutItem.Location = New System.Drawing.Point(0, 72)
        Me.ProcessingChargeRateCalculationLayoutItem.Name = "ProcessingChargeRateCalculationLayoutItem"
        Me.ProcessingChargeRateCalculationLayoutItem.Size = New System.Drawing.Size(392, 24)
        Me.ProcessingChargeRateCalculationLayoutItem.Text = ""
        Me.ProcessingChargeRateCalculationLayoutItem.TextSize = New System.Drawing.Size(234, 13)
        '
        'ProcessOptionLayoutItem1
        '
        Me.ProcessOptionLayoutItem1.Control = Me.ProcessOptionCheckEdit1
        Me.ProcessOptionLayoutItem1.CustomizationFormText = "ProcessOptionLayoutItem1"
        Me.ProcessOptionLayoutItem1.Location = New System.Drawing.Point(0, 120)
        Me.ProcessOptionLayoutItem1.Name = "ProcessOptionLayoutItem1"
        Me.ProcessOptionLayoutItem1.Size = New System.Drawing.Size(724, 23)
        Me.ProcessOptionLayoutItem1.Text = "ProcessOptionLayoutItem1"
        Me.ProcessOptionLayoutItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.ProcessOptionLayoutItem1.TextToControlDistance = 0
        Me.ProcessOptionLayoutItem1.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 281)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(724, 30)
        Me.EmptySpaceItem1.Text = "EmptySpaceItem1"
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(392, 72)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(332, 24)
        Me.EmptySpaceItem2.Text = "EmptySpaceItem2"
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'InterfaceOptionLayoutItem2
        '
        Me.InterfaceOptionLayoutItem2.Control = Me.InterfaceOptionCheckEdit2
        Me.InterfaceOptionLayoutItem2.CustomizationFormText = "InterfaceOptionLayoutItem2"
        Me.InterfaceOptionLayoutItem2.Location = New System.Drawing.Point(0, 189)
        Me.InterfaceOptionLayoutItem2.Name = "InterfaceOptionLayoutItem2"
        Me.InterfaceOptionLayoutItem2.Size = New System.Drawing.Size(724, 23)
        Me.InterfaceOptionLayoutItem2.Text = "InterfaceOptionLayoutItem2"
        Me.InterfaceOptionLayoutItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.InterfaceOptionLayoutItem2.TextToControlDistance = 0
        Me.InterfaceOptionLayoutItem2.TextVisible = False
        '
        'InterfaceOptionLayoutItem3
        '
        Me.InterfaceOptionLayoutItem3.Control = Me.InterfaceOptionCheckEdit3
        Me.InterfaceOptionLayoutItem3.CustomizationFormText = "InterfaceOptionLayoutItem3"
        Me.InterfaceOptionLayoutItem3.Location = New System.Drawing.Point(0, 212)
        Me.InterfaceOptionLayoutItem3.Name = "InterfaceOptionLayoutItem3"
        Me.InterfaceOptionLayoutItem3.Size = New System.Drawing.Size(724, 23)
        Me.InterfaceOptionLayoutItem3.Text = "InterfaceOptionLayoutItem3"
        Me.InterfaceOptionLayoutItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.InterfaceOptionLayoutItem3.TextToControlDistance = 0
        Me.InterfaceOptionLayoutItem3.TextVisible = False
        '
        'InterfaceOptionLayoutItem4
        '
        Me.InterfaceOptionLayoutItem4.Control = Me.InterfaceOptionCheckEdit4
        Me.InterfaceOptionLayoutItem4.CustomizationFormText = "InterfaceOptionLayoutItem4"
        Me.InterfaceOptionLayoutItem4.Location = New System.Drawing.Point(0, 235)
        Me.InterfaceOptionLayoutItem4.Name = "InterfaceOptionLayoutItem4"
        Me.InterfaceOptionLayoutItem4.Size = New System.Drawing.Size(724, 23)
        Me.InterfaceOptionLayoutItem4.Text = "InterfaceOptionLayoutItem4"
        Me.InterfaceOptionLayoutItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.InterfaceOptionLayoutItem4.TextToControlDistance = 0
        Me.InterfaceOptionLayoutItem4.TextVisible = False
        '
        'ImportProcessSortByLayoutItem
        '
        Me.ImportProcessSortByLayoutItem.Control = Me.ImportProcessSortByEdit
        Me.ImportProcessSortByLayoutItem.CustomizationFormText = "ImportProcessSortByLayoutItem"
        Me.ImportProcessSortByLayoutItem.Location = New System.Drawing.Point(0, 48)
        Me.ImportProcessSortByLayoutItem.Name = "ImportProcessSortByLayoutItem"
        Me.ImportProcessSortByLayoutItem.Size = New System.Drawing.Size(724, 24)
        Me.ImportProcessSortByLayoutItem.Text = ""
        Me.ImportProcessSortByLayoutItem.TextSize = New System.Drawing.Size(234, 13)
        '
        'RunProcessInServiceLayoutItem
        '
        Me.RunProcessInServiceLayoutItem.Control = Me.RunProcessInServiceCheckEdit
        Me.RunProcessInServiceLayoutItem.CustomizationFormText = "RunProcessInServiceLayoutItem"
        Me.RunProcessInServiceLayoutItem.Location = New System.Drawing.Point(0, 143)
        Me.RunProcessInServiceLayoutItem.Name = "RunProcessInServiceLayoutItem"
        Me.RunProcessInServiceLayoutItem.Size = New System.Drawing.Size(724, 23)
        Me.RunProcessInServiceLayoutItem.Text = "RunProcessInServiceLayoutItem"
        Me.RunProcessInServiceLayoutItem.TextSize = New System.Drawing.Size(0, 0)
        Me.RunProcessInServiceLayoutItem.TextToControlDistance = 0
        Me.RunProcessInServiceLayoutItem.TextVisible = False
        '
        'RunServiceProcessLayoutItem
        '
        Me.RunServiceProcessLayoutItem.Control = Me.RunServiceProcess
        Me.RunServiceProcessLayoutItem.CustomizationFormText = "RunServiceProcessLayoutItem"
        Me.RunServiceProcessLayoutItem.Location = New System.Drawing.Point(0, 166)
        Me.RunServiceProcessLayoutItem.Name = "RunServiceProcessLayoutItem"
        Me.RunServiceProcessLayoutItem.Size = New System.Drawing.Size(724, 23)
        Me.RunServiceProcessLayoutItem.Text = "RunServiceProcessLayoutItem"
        Me.RunServiceProcessLayoutItem.TextSize = New System.Drawing.Size(0, 0)
        Me.RunServiceProcessLayoutItem.TextToControlDistance = 0
        Me.RunServiceProcessLayoutItem.TextVisible = False
        '
        'InterfaceOptionLayoutItem1
        '
        Me.InterfaceOptionLayoutItem1.Control = Me.InterfaceOptionCheckEdit1
        Me.InterfaceOptionLayoutItem1.CustomizationFormText = "InterfaceOptionLayoutItem1"
        Me.InterfaceOptionLayoutItem1.Location = New System.Drawing.Point(0, 96)
        Me.InterfaceOptionLayoutItem1.Name = "InterfaceOptionLayoutItem1"
        Me.InterfaceOptionLayoutItem1.Size = New System.Drawing.Size(242, 24)
        Me.InterfaceOptionLayoutItem1.Text = "InterfaceOptionLayoutItem1"
        Me.InterfaceOptionLayoutItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.InterfaceOptionLayoutItem1.TextToControlDistance = 0
        Me.InterfaceOptionLayoutItem1.TextVisible = False
        '
        'InterfaceOptionTextLayoutItem
        '
        Me.InterfaceOptionTextLayoutItem.Control = Me.InterfaceOptionTextEdit
        Me.InterfaceOptionTextLayoutItem.CustomizationFormText = ""
        Me.InterfaceOptionTextLayoutItem.Location = New System.Drawing.Point(242, 96)
        Me.InterfaceOptionTextLayoutItem.Name = "InterfaceOptionTextLayoutItem"
        Me.InterfaceOptionTextLayoutItem.Size = New System.Drawing.Size(482, 24)
        Me.InterfaceOptionTextLayoutItem.Text = ""
        Me.InterfaceOptionTextLayoutItem.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.InterfaceOptionTextLayoutItem.TextSize = New System.Drawing.Size(50, 20)
        Me.InterfaceOptionTextLayoutItem.TextToControlDistance = 5
        '
        'ProcessOptionLayoutItem2
        '
        Me.ProcessOptionLayoutItem2.Control = Me.ProcessOptionCheckEdit2
        Me.ProcessOptionLayoutItem2.CustomizationFormText = "ProcessOptionLayoutItem2"
        Me.ProcessOptionLayoutItem2.Location = New System.Drawing.Point(0, 258)
        Me.ProcessOptionLayoutItem2.Name = "ProcessOptionLayoutItem2"
        Me.ProcessOptionLayoutItem2.Size = New System.Drawing.Size(724, 23)
        Me.ProcessOptionLayoutItem2.Text = "ProcessOptionLayoutItem2"
        Me.ProcessOptionLayoutItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.ProcessOptionLayoutItem2.TextToControlDistance = 0
        Me.ProcessOptionLayoutItem2.TextVisible = False
        '
        'CompletionWizardPage1
        '
        Me.CompletionWizardPage1.Controls.Add(Me.NewDocumentLinkLabel)
        Me.CompletionWizardPage1.Name = "CompletionWizardPage1"
        Me.CompletionWizardPage1.Size = New System.Drawing.Size(563, 366)
        '
        'NewDocumentLinkLabel
        '
        Me.NewDocumentLinkLabel.AutoSize = True
        Me.NewDocumentLinkLabel.Location = New System.Drawing.Point(3, 23)
        Me.NewDocumentLinkLabel.Name = "NewDocumentLinkLabel"
        Me.NewDocumentLinkLabel.Size = New System.Drawing.Size(248, 13)
        Me.NewDocumentLinkLabel.TabIndex = 0
        Me.NewDocumentLinkLabel.TabStop = True
        Me.NewDocumentLinkLabel.Text = ""
        '
        'DocumentWizardPage
        '
        Me.DocumentWizardPage.Controls.Add(Me.BookHeaderXtraUserControl1)
        Me.DocumentWizardPage.DescriptionText = ""
        Me.DocumentWizardPage.Name = "DocumentWizardPage"
        Me.DocumentWizardPage.Size = New System.Drawing.Size(748, 354)
        Me.DocumentWizardPage.Text = ""
        '
        'BookHeaderXtraUserControl1
        '
        Me.BookHeaderXtraUserControl1.Book = Nothing
        Me.BookHeaderXtraUserControl1.BookBindingSource = Nothing
        Me.BookHeaderXtraUserControl1.BookDataset = Nothing
        Me.BookHeaderXtraUserControl1.BookId = 0
        Me.BookHeaderXtraUserControl1.ComplementaryTemplateControls = Nothing
        Me.BookHeaderXtraUserControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BookHeaderXtraUserControl1.Fields = Nothing
        Me.BookHeaderXtraUserControl1.frmNotes = Nothing
        Me.BookHeaderXtraUserControl1.Location = New System.Drawing.Point(0, 0)
        Me.BookHeaderXtraUserControl1.Name = "BookHeaderXtraUserControl1"
        Me.BookHeaderXtraUserControl1.objDocumentUI = Nothing
        Me.BookHeaderXtraUserControl1.Pages = Nothing
        Me.BookHeaderXtraUserControl1.PredefinedFilter = String.Empty
        Me.BookHeaderXtraUserControl1.ProgramMessageStaticBarItem = Nothing
        Me.BookHeaderXtraUserControl1.Size = New System.Drawing.Size(748, 354)
        Me.BookHeaderXtraUserControl1.TabIndex = 1
        Me.BookHeaderXtraUserControl1.TemplateId = 0
        '
        'xFEC670012
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(780, 579)
        Me.Name = "xFEC670012"
        Me.Text = ""
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WizardControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl1.ResumeLayout(False)
        Me.ConfigurationWizardPage.ResumeLayout(False)
        CType(Me.ConfigurationGroupControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ConfigurationGroupControl.ResumeLayout(False)
        CType(Me.ConfigurationLayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ConfigurationLayoutControl.ResumeLayout(False)
        CType(Me.ProcessOptionCheckEdit2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InterfaceOptionCheckEdit4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InterfaceOptionTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InterfaceOptionCheckEdit3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InterfaceOptionCheckEdit2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InterfaceOptionCheckEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportProcessSortByEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProcessOptionCheckEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RunProcessInServiceCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RunServiceProcess.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProcessingChargeRateCalculationSpinEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportInputDirectoryTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProcessedDocumentsDirTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConfigurationLayoutControlGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProcessedDocumentsDirLayoutItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportInputDirectoryLayoutItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProcessingChargeRateCalculationLayoutItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProcessOptionLayoutItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InterfaceOptionLayoutItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InterfaceOptionLayoutItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InterfaceOptionLayoutItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportProcessSortByLayoutItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RunProcessInServiceLayoutItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RunServiceProcessLayoutItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InterfaceOptionLayoutItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InterfaceOptionTextLayoutItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProcessOptionLayoutItem2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CompletionWizardPage1.ResumeLayout(False)
        Me.CompletionWizardPage1.PerformLayout()
        Me.DocumentWizardPage.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WizardControl1 As DevExpress.XtraWizard.WizardControl
    Friend WithEvents WelcomeWizardPage1 As DevExpress.XtraWizard.WelcomeWizardPage
    Friend WithEvents ConfigurationWizardPage As DevExpress.XtraWizard.WizardPage
    Friend WithEvents CompletionWizardPage1 As DevExpress.XtraWizard.CompletionWizardPage
    Friend WithEvents ConfigurationGroupControl As DevExpress.XtraEditors.GroupControl
    Friend WithEvents ConfigurationLayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents ConfigurationLayoutControlGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ProcessedDocumentsDirTextEdit As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents ProcessedDocumentsDirLayoutItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ImportInputDirectoryTextEdit As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents ImportInputDirectoryLayoutItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ProcessingChargeRateCalculationSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents ProcessingChargeRateCalculationLayoutItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents RunProcessInServiceCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents RunProcessInServiceLayoutItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ProcessOptionCheckEdit1 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents RunServiceProcess As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents RunServiceProcessLayoutItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ProcessOptionLayoutItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents DocumentWizardPage As DevExpress.XtraWizard.WizardPage
    Friend WithEvents BookHeaderXtraUserControl1 As eBookGeneralControls.BookHeaderXtraUserControl
    Friend WithEvents ImportProcessSortByEdit As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents ImportProcessSortByLayoutItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents InterfaceOptionCheckEdit4 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents InterfaceOptionTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents InterfaceOptionCheckEdit3 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents InterfaceOptionCheckEdit2 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents InterfaceOptionCheckEdit1 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents InterfaceOptionLayoutItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents InterfaceOptionLayoutItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents InterfaceOptionLayoutItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents InterfaceOptionTextLayoutItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents InterfaceOptionLayoutItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ProcessOptionCheckEdit2 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ProcessOptionLayoutItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents NewDocumentLinkLabel As LinkLabel
End Class
