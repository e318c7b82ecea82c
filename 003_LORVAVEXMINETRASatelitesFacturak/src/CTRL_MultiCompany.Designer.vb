<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CTRL_MultiCompany
  Inherits System.Windows.Forms.UserControl

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CTRL_MultiCompany))
    Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
    Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
    Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
    Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
    Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
    Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
    Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
    Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
    Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
    Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
    Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
    Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
    Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
    Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
    Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
    Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
    Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
    Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
    Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
    Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
    Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
    Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
    Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
    Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
    Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
    Dim ToolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
    Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
    Dim ToolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
    Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
    Dim ToolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
    Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
    Dim ToolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
    Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
    Dim ToolTipSeparatorItem3 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
    Dim ToolTipTitleItem16 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
    Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
    Dim ToolTipTitleItem17 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
    Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
    Dim ToolTipSeparatorItem4 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
    Dim ToolTipTitleItem18 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
    Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
    Me.SimpleButton2 = New DevExpress.XtraEditors.SimpleButton()
    Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
    Me.CheckEditAll = New DevExpress.XtraEditors.CheckEdit()
    Me.ComboBoxEdit1 = New DevExpress.XtraEditors.ComboBoxEdit()
    Me.TextEditNombre = New DevExpress.XtraEditors.TextEdit()
    Me.SimpleButtonBorrarProyecto = New DevExpress.XtraEditors.SimpleButton()
    Me.SimpleButtonAgregarProyecto = New DevExpress.XtraEditors.SimpleButton()
    Me.SimpleButtonBorrarGrupo = New DevExpress.XtraEditors.SimpleButton()
    Me.SimpleButtonAgregarGrupo = New DevExpress.XtraEditors.SimpleButton()
    Me.LookUpEditGrupos = New DevExpress.XtraEditors.LookUpEdit()
    Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
    Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
    Me.GridColumnNameId = New DevExpress.XtraGrid.Columns.GridColumn()
    Me.GridColumnNameProjectName = New DevExpress.XtraGrid.Columns.GridColumn()
    Me.GridColumnImages = New DevExpress.XtraGrid.Columns.GridColumn()
    Me.RepositoryItemLookUpEditDataExchange = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
    Me.RepositoryItemTextEditData = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
    Me.TextEditProject = New DevExpress.XtraEditors.TextEdit()
    Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.SplitterItem1 = New DevExpress.XtraLayout.SplitterItem()
    Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
    Me.LayoutControlGroup4 = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
    Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
    Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
    Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
    Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
    Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
    Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
    Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
    Me.LayoutControlGroup5 = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
    Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
    Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
    Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
    Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
    CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.LayoutControl1.SuspendLayout()
    CType(Me.CheckEditAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ComboBoxEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.TextEditNombre.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LookUpEditGrupos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.RepositoryItemLookUpEditDataExchange, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.RepositoryItemTextEditData, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.TextEditProject.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.SplitterItem1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlGroup5, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'LayoutControl1
    '
    Me.LayoutControl1.BackColor = System.Drawing.SystemColors.Control
    Me.LayoutControl1.Controls.Add(Me.SimpleButton2)
    Me.LayoutControl1.Controls.Add(Me.SimpleButton1)
    Me.LayoutControl1.Controls.Add(Me.CheckEditAll)
    Me.LayoutControl1.Controls.Add(Me.ComboBoxEdit1)
    Me.LayoutControl1.Controls.Add(Me.TextEditNombre)
    Me.LayoutControl1.Controls.Add(Me.SimpleButtonBorrarProyecto)
    Me.LayoutControl1.Controls.Add(Me.SimpleButtonAgregarProyecto)
    Me.LayoutControl1.Controls.Add(Me.SimpleButtonBorrarGrupo)
    Me.LayoutControl1.Controls.Add(Me.SimpleButtonAgregarGrupo)
    Me.LayoutControl1.Controls.Add(Me.LookUpEditGrupos)
    Me.LayoutControl1.Controls.Add(Me.GridControl1)
    Me.LayoutControl1.Controls.Add(Me.TextEditProject)
    Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.LayoutControl1.Font = New System.Drawing.Font("", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.LayoutControl1.ForeColor = System.Drawing.SystemColors.HotTrack
    Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
    Me.LayoutControl1.Name = "LayoutControl1"
    Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(447, 121, 650, 400)
    Me.LayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
    Me.LayoutControl1.Root = Me.LayoutControlGroup1
    Me.LayoutControl1.Size = New System.Drawing.Size(400, 400)
    Me.LayoutControl1.TabIndex = 0
    Me.LayoutControl1.Text = "LayoutControl1"
    '
    'SimpleButton2
    '
    Me.SimpleButton2.Enabled = False
    Me.SimpleButton2.ImageOptions.Image = CType(resources.GetObject("SimpleButton2.ImageOptions.Image"), System.Drawing.Image)
    Me.SimpleButton2.Location = New System.Drawing.Point(293, 10)
    Me.SimpleButton2.Name = "SimpleButton2"
    Me.SimpleButton2.Size = New System.Drawing.Size(24, 22)
    Me.SimpleButton2.StyleController = Me.LayoutControl1
    ToolTipTitleItem1.Text = "eFacturas"
    ToolTipItem1.LeftIndent = 6
    ToolTipItem1.Text = ""
    ToolTipTitleItem2.LeftIndent = 6
    ToolTipTitleItem2.Text = ""
    SuperToolTip1.Items.Add(ToolTipTitleItem1)
    SuperToolTip1.Items.Add(ToolTipItem1)
    SuperToolTip1.Items.Add(ToolTipTitleItem2)
    Me.SimpleButton2.SuperTip = SuperToolTip1
    Me.SimpleButton2.TabIndex = 14
    '
    'SimpleButton1
    '
    Me.SimpleButton1.Enabled = False
    Me.SimpleButton1.ImageOptions.Image = CType(resources.GetObject("SimpleButton1.ImageOptions.Image"), System.Drawing.Image)
    Me.SimpleButton1.Location = New System.Drawing.Point(265, 10)
    Me.SimpleButton1.Name = "SimpleButton1"
    Me.SimpleButton1.Size = New System.Drawing.Size(24, 22)
    Me.SimpleButton1.StyleController = Me.LayoutControl1
    ToolTipTitleItem3.Text = "Minetra"
    ToolTipItem2.LeftIndent = 6
    ToolTipItem2.Text = ""
    ToolTipTitleItem4.LeftIndent = 6
    ToolTipTitleItem4.Text = ""
    SuperToolTip2.Items.Add(ToolTipTitleItem3)
    SuperToolTip2.Items.Add(ToolTipItem2)
    SuperToolTip2.Items.Add(ToolTipTitleItem4)
    Me.SimpleButton1.SuperTip = SuperToolTip2
    Me.SimpleButton1.TabIndex = 13
    '
    'CheckEditAll
    '
    Me.CheckEditAll.Location = New System.Drawing.Point(10, 10)
    Me.CheckEditAll.Name = "CheckEditAll"
    Me.CheckEditAll.Properties.Caption = ""
    Me.CheckEditAll.Size = New System.Drawing.Size(80, 19)
    Me.CheckEditAll.StyleController = Me.LayoutControl1
    Me.CheckEditAll.TabIndex = 12
    '
    'ComboBoxEdit1
    '
    Me.ComboBoxEdit1.Enabled = False
    Me.ComboBoxEdit1.Location = New System.Drawing.Point(94, 10)
    Me.ComboBoxEdit1.Name = "ComboBoxEdit1"
    Me.ComboBoxEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.ComboBoxEdit1.Properties.NullValuePrompt = ""
    Me.ComboBoxEdit1.Properties.NullValuePromptShowForEmptyValue = True
    Me.ComboBoxEdit1.Size = New System.Drawing.Size(167, 20)
    Me.ComboBoxEdit1.StyleController = Me.LayoutControl1
    Me.ComboBoxEdit1.TabIndex = 11
    '
    'TextEditNombre
    '
    Me.TextEditNombre.Location = New System.Drawing.Point(84, 293)
    Me.TextEditNombre.Name = "TextEditNombre"
    Me.TextEditNombre.Size = New System.Drawing.Size(303, 20)
    Me.TextEditNombre.StyleController = Me.LayoutControl1
    ToolTipTitleItem5.Text = ""
    ToolTipItem3.LeftIndent = 6
    ToolTipItem3.Text = ""
    ToolTipTitleItem6.LeftIndent = 6
    ToolTipTitleItem6.Text = ""
    SuperToolTip3.Items.Add(ToolTipTitleItem5)
    SuperToolTip3.Items.Add(ToolTipItem3)
    SuperToolTip3.Items.Add(ToolTipTitleItem6)
    Me.TextEditNombre.SuperTip = SuperToolTip3
    Me.TextEditNombre.TabIndex = 6
    '
    'SimpleButtonBorrarProyecto
    '
    Me.SimpleButtonBorrarProyecto.ImageOptions.Image = CType(resources.GetObject("SimpleButtonBorrarProyecto.ImageOptions.Image"), System.Drawing.Image)
    Me.SimpleButtonBorrarProyecto.Location = New System.Drawing.Point(202, 365)
    Me.SimpleButtonBorrarProyecto.Name = "SimpleButtonBorrarProyecto"
    Me.SimpleButtonBorrarProyecto.Size = New System.Drawing.Size(185, 22)
    Me.SimpleButtonBorrarProyecto.StyleController = Me.LayoutControl1
    ToolTipTitleItem7.Text = ""
    ToolTipItem4.LeftIndent = 6
    ToolTipItem4.Text = ""
    ToolTipTitleItem8.LeftIndent = 6
    ToolTipTitleItem8.Text = ""
    SuperToolTip4.Items.Add(ToolTipTitleItem7)
    SuperToolTip4.Items.Add(ToolTipItem4)
    SuperToolTip4.Items.Add(ToolTipSeparatorItem1)
    SuperToolTip4.Items.Add(ToolTipTitleItem8)
    Me.SimpleButtonBorrarProyecto.SuperTip = SuperToolTip4
    Me.SimpleButtonBorrarProyecto.TabIndex = 1
    Me.SimpleButtonBorrarProyecto.Text = ""
    '
    'SimpleButtonAgregarProyecto
    '
    Me.SimpleButtonAgregarProyecto.Appearance.Font = New System.Drawing.Font("", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.SimpleButtonAgregarProyecto.Appearance.ForeColor = System.Drawing.Color.Maroon
    Me.SimpleButtonAgregarProyecto.Appearance.Options.UseFont = True
    Me.SimpleButtonAgregarProyecto.Appearance.Options.UseForeColor = True
    Me.SimpleButtonAgregarProyecto.ImageOptions.Image = CType(resources.GetObject("SimpleButtonAgregarProyecto.ImageOptions.Image"), System.Drawing.Image)
    Me.SimpleButtonAgregarProyecto.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
    Me.SimpleButtonAgregarProyecto.Location = New System.Drawing.Point(347, 87)
    Me.SimpleButtonAgregarProyecto.Name = "SimpleButtonAgregarProyecto"
    Me.SimpleButtonAgregarProyecto.Size = New System.Drawing.Size(40, 38)
    Me.SimpleButtonAgregarProyecto.StyleController = Me.LayoutControl1
    ToolTipTitleItem9.Text = ""
    ToolTipItem5.LeftIndent = 6
    ToolTipItem5.Text = ""
    ToolTipTitleItem10.LeftIndent = 6
    ToolTipTitleItem10.Text = ""
    SuperToolTip5.Items.Add(ToolTipTitleItem9)
    SuperToolTip5.Items.Add(ToolTipItem5)
    SuperToolTip5.Items.Add(ToolTipTitleItem10)
    Me.SimpleButtonAgregarProyecto.SuperTip = SuperToolTip5
    Me.SimpleButtonAgregarProyecto.TabIndex = 4
    '
    'SimpleButtonBorrarGrupo
    '
    Me.SimpleButtonBorrarGrupo.ImageOptions.Image = CType(resources.GetObject("SimpleButtonBorrarGrupo.ImageOptions.Image"), System.Drawing.Image)
    Me.SimpleButtonBorrarGrupo.Location = New System.Drawing.Point(13, 365)
    Me.SimpleButtonBorrarGrupo.Name = "SimpleButtonBorrarGrupo"
    Me.SimpleButtonBorrarGrupo.Size = New System.Drawing.Size(185, 22)
    Me.SimpleButtonBorrarGrupo.StyleController = Me.LayoutControl1
    ToolTipTitleItem11.Text = ""
    ToolTipItem6.LeftIndent = 6
    ToolTipItem6.Text = ""
    ToolTipTitleItem12.LeftIndent = 6
    ToolTipTitleItem12.Text = ""
    SuperToolTip6.Items.Add(ToolTipTitleItem11)
    SuperToolTip6.Items.Add(ToolTipItem6)
    SuperToolTip6.Items.Add(ToolTipSeparatorItem2)
    SuperToolTip6.Items.Add(ToolTipTitleItem12)
    Me.SimpleButtonBorrarGrupo.SuperTip = SuperToolTip6
    Me.SimpleButtonBorrarGrupo.TabIndex = 0
    Me.SimpleButtonBorrarGrupo.Text = ""
    '
    'SimpleButtonAgregarGrupo
    '
    Me.SimpleButtonAgregarGrupo.Appearance.Font = New System.Drawing.Font("", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.SimpleButtonAgregarGrupo.Appearance.ForeColor = System.Drawing.Color.RoyalBlue
    Me.SimpleButtonAgregarGrupo.Appearance.Options.UseFont = True
    Me.SimpleButtonAgregarGrupo.Appearance.Options.UseForeColor = True
    Me.SimpleButtonAgregarGrupo.ImageOptions.Image = CType(resources.GetObject("SimpleButtonAgregarGrupo.ImageOptions.Image"), System.Drawing.Image)
    Me.SimpleButtonAgregarGrupo.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
    Me.SimpleButtonAgregarGrupo.Location = New System.Drawing.Point(347, 45)
    Me.SimpleButtonAgregarGrupo.Name = "SimpleButtonAgregarGrupo"
    Me.SimpleButtonAgregarGrupo.Size = New System.Drawing.Size(40, 38)
    Me.SimpleButtonAgregarGrupo.StyleController = Me.LayoutControl1
    ToolTipTitleItem13.Text = ""
    ToolTipItem7.LeftIndent = 6
    ToolTipItem7.Text = ""
    ToolTipTitleItem14.LeftIndent = 6
    ToolTipTitleItem14.Text = ""
    SuperToolTip7.Items.Add(ToolTipTitleItem13)
    SuperToolTip7.Items.Add(ToolTipItem7)
    SuperToolTip7.Items.Add(ToolTipTitleItem14)
    Me.SimpleButtonAgregarGrupo.SuperTip = SuperToolTip7
    Me.SimpleButtonAgregarGrupo.TabIndex = 3
    '
    'LookUpEditGrupos
    '
    Me.LookUpEditGrupos.Location = New System.Drawing.Point(84, 341)
    Me.LookUpEditGrupos.Name = "LookUpEditGrupos"
    Me.LookUpEditGrupos.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.LookUpEditGrupos.Size = New System.Drawing.Size(303, 20)
    Me.LookUpEditGrupos.StyleController = Me.LayoutControl1
    ToolTipTitleItem15.Text = ""
    ToolTipItem8.LeftIndent = 6
    ToolTipItem8.Text = ""
    ToolTipTitleItem16.LeftIndent = 6
    ToolTipTitleItem16.Text = ""
    SuperToolTip8.Items.Add(ToolTipTitleItem15)
    SuperToolTip8.Items.Add(ToolTipItem8)
    SuperToolTip8.Items.Add(ToolTipSeparatorItem3)
    SuperToolTip8.Items.Add(ToolTipTitleItem16)
    Me.LookUpEditGrupos.SuperTip = SuperToolTip8
    Me.LookUpEditGrupos.TabIndex = 8
    '
    'GridControl1
    '
    Me.GridControl1.Location = New System.Drawing.Point(10, 42)
    Me.GridControl1.MainView = Me.GridView1
    Me.GridControl1.Name = "GridControl1"
    Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemLookUpEditDataExchange, Me.RepositoryItemTextEditData})
    Me.GridControl1.Size = New System.Drawing.Size(330, 215)
    Me.GridControl1.TabIndex = 2
    Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
    '
    'GridView1
    '
    Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumnNameId, Me.GridColumnNameProjectName, Me.GridColumnImages})
    Me.GridView1.GridControl = Me.GridControl1
    Me.GridView1.Name = "GridView1"
    Me.GridView1.NewItemRowText = ""
    Me.GridView1.OptionsEditForm.EditFormColumnCount = 1
    Me.GridView1.OptionsNavigation.EnterMoveNextColumn = True
    Me.GridView1.OptionsSelection.CheckBoxSelectorColumnWidth = 30
    Me.GridView1.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
    Me.GridView1.OptionsView.ShowGroupPanel = False
    Me.GridView1.OptionsView.ShowViewCaption = True
    Me.GridView1.ViewCaption = ""
    '
    'GridColumnNameId
    '
    Me.GridColumnNameId.Caption = ""
    Me.GridColumnNameId.FieldName = ""
    Me.GridColumnNameId.Name = "GridColumnNameId"
    Me.GridColumnNameId.OptionsColumn.AllowEdit = False
    Me.GridColumnNameId.OptionsColumn.ReadOnly = True
    Me.GridColumnNameId.Visible = True
    Me.GridColumnNameId.VisibleIndex = 0
    '
    'GridColumnNameProjectName
    '
    Me.GridColumnNameProjectName.Caption = ""
    Me.GridColumnNameProjectName.FieldName = ""
    Me.GridColumnNameProjectName.Name = "GridColumnNameProjectName"
    Me.GridColumnNameProjectName.OptionsColumn.AllowEdit = False
    Me.GridColumnNameProjectName.OptionsColumn.ReadOnly = True
    Me.GridColumnNameProjectName.Visible = True
    Me.GridColumnNameProjectName.VisibleIndex = 1
    '
    'GridColumnImages
    '
    Me.GridColumnImages.Caption = ""
    Me.GridColumnImages.FieldName = ""
    Me.GridColumnImages.Name = "GridColumnImages"
    Me.GridColumnImages.OptionsColumn.AllowEdit = False
    Me.GridColumnImages.Visible = True
    Me.GridColumnImages.VisibleIndex = 2
    '
    'RepositoryItemLookUpEditDataExchange
    '
    Me.RepositoryItemLookUpEditDataExchange.AutoHeight = False
    Me.RepositoryItemLookUpEditDataExchange.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.RepositoryItemLookUpEditDataExchange.Name = "RepositoryItemLookUpEditDataExchange"
    '
    'RepositoryItemTextEditData
    '
    Me.RepositoryItemTextEditData.AutoHeight = False
    Me.RepositoryItemTextEditData.Name = "RepositoryItemTextEditData"
    '
    'TextEditProject
    '
    Me.TextEditProject.Location = New System.Drawing.Point(84, 317)
    Me.TextEditProject.Name = "TextEditProject"
    Me.TextEditProject.Size = New System.Drawing.Size(303, 20)
    Me.TextEditProject.StyleController = Me.LayoutControl1
    ToolTipTitleItem17.Text = ""
    ToolTipItem9.LeftIndent = 6
    ToolTipItem9.Text = ""
    ToolTipTitleItem18.LeftIndent = 6
    ToolTipTitleItem18.Text = ""
    SuperToolTip9.Items.Add(ToolTipTitleItem17)
    SuperToolTip9.Items.Add(ToolTipItem9)
    SuperToolTip9.Items.Add(ToolTipSeparatorItem4)
    SuperToolTip9.Items.Add(ToolTipTitleItem18)
    Me.TextEditProject.SuperTip = SuperToolTip9
    Me.TextEditProject.TabIndex = 7
    '
    'LayoutControlGroup1
    '
    Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
    Me.LayoutControlGroup1.GroupBordersVisible = False
    Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.SplitterItem1, Me.LayoutControlGroup2, Me.LayoutControlGroup3, Me.LayoutControlGroup5})
    Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
    Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
    Me.LayoutControlGroup1.Size = New System.Drawing.Size(400, 400)
    Me.LayoutControlGroup1.TextVisible = False
    '
    'SplitterItem1
    '
    Me.SplitterItem1.AllowHotTrack = True
    Me.SplitterItem1.Inverted = True
    Me.SplitterItem1.IsCollapsed = True
    Me.SplitterItem1.IsCollapsible = DevExpress.Utils.DefaultBoolean.[True]
    Me.SplitterItem1.Location = New System.Drawing.Point(0, 257)
    Me.SplitterItem1.Name = "SplitterItem1"
    Me.SplitterItem1.Size = New System.Drawing.Size(390, 5)
    '
    'LayoutControlGroup2
    '
    Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem5, Me.LayoutControlGroup4})
    Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 32)
    Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
    Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
    Me.LayoutControlGroup2.Size = New System.Drawing.Size(390, 225)
    Me.LayoutControlGroup2.Text = ""
    Me.LayoutControlGroup2.TextVisible = False
    '
    'LayoutControlItem5
    '
    Me.LayoutControlItem5.Control = Me.GridControl1
    Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 0)
    Me.LayoutControlItem5.Name = "LayoutControlItem5"
    Me.LayoutControlItem5.Size = New System.Drawing.Size(334, 219)
    Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
    Me.LayoutControlItem5.TextVisible = False
    '
    'LayoutControlGroup4
    '
    Me.LayoutControlGroup4.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem10, Me.LayoutControlItem4, Me.EmptySpaceItem2})
    Me.LayoutControlGroup4.Location = New System.Drawing.Point(334, 0)
    Me.LayoutControlGroup4.Name = "LayoutControlGroup4"
    Me.LayoutControlGroup4.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
    Me.LayoutControlGroup4.Size = New System.Drawing.Size(50, 219)
    Me.LayoutControlGroup4.TextVisible = False
    '
    'LayoutControlItem10
    '
    Me.LayoutControlItem10.Control = Me.SimpleButtonAgregarProyecto
    Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 42)
    Me.LayoutControlItem10.MaxSize = New System.Drawing.Size(44, 42)
    Me.LayoutControlItem10.MinSize = New System.Drawing.Size(44, 42)
    Me.LayoutControlItem10.Name = "LayoutControlItem10"
    Me.LayoutControlItem10.Size = New System.Drawing.Size(44, 42)
    Me.LayoutControlItem10.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
    Me.LayoutControlItem10.TextVisible = False
    '
    'LayoutControlItem4
    '
    Me.LayoutControlItem4.Control = Me.SimpleButtonAgregarGrupo
    Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 0)
    Me.LayoutControlItem4.MaxSize = New System.Drawing.Size(44, 42)
    Me.LayoutControlItem4.MinSize = New System.Drawing.Size(44, 42)
    Me.LayoutControlItem4.Name = "LayoutControlItem4"
    Me.LayoutControlItem4.Size = New System.Drawing.Size(44, 42)
    Me.LayoutControlItem4.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
    Me.LayoutControlItem4.TextVisible = False
    '
    'EmptySpaceItem2
    '
    Me.EmptySpaceItem2.AllowHotTrack = False
    Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 84)
    Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
    Me.EmptySpaceItem2.Size = New System.Drawing.Size(44, 129)
    Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
    '
    'LayoutControlGroup3
    '
    Me.LayoutControlGroup3.AppearanceGroup.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Bold)
    Me.LayoutControlGroup3.AppearanceGroup.Options.UseFont = True
    Me.LayoutControlGroup3.AppearanceGroup.Options.UseTextOptions = True
    Me.LayoutControlGroup3.AppearanceGroup.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
    Me.LayoutControlGroup3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem12, Me.LayoutControlItem11, Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem3})
    Me.LayoutControlGroup3.Location = New System.Drawing.Point(0, 262)
    Me.LayoutControlGroup3.Name = "LayoutControlGroup3"
    Me.LayoutControlGroup3.Padding = New DevExpress.XtraLayout.Utils.Padding(3, 3, 3, 3)
    Me.LayoutControlGroup3.Size = New System.Drawing.Size(390, 128)
    Me.LayoutControlGroup3.Text = ""
    '
    'LayoutControlItem12
    '
    Me.LayoutControlItem12.AppearanceItemCaption.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.LayoutControlItem12.AppearanceItemCaption.Options.UseForeColor = True
    Me.LayoutControlItem12.AppearanceItemCaption.Options.UseTextOptions = True
    Me.LayoutControlItem12.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.LayoutControlItem12.Control = Me.TextEditNombre
    Me.LayoutControlItem12.Location = New System.Drawing.Point(0, 0)
    Me.LayoutControlItem12.Name = "LayoutControlItem12"
    Me.LayoutControlItem12.Size = New System.Drawing.Size(378, 24)
    Me.LayoutControlItem12.Text = ""
    Me.LayoutControlItem12.TextSize = New System.Drawing.Size(68, 13)
    '
    'LayoutControlItem11
    '
    Me.LayoutControlItem11.AppearanceItemCaption.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.LayoutControlItem11.AppearanceItemCaption.Options.UseForeColor = True
    Me.LayoutControlItem11.AppearanceItemCaption.Options.UseTextOptions = True
    Me.LayoutControlItem11.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.LayoutControlItem11.Control = Me.TextEditProject
    Me.LayoutControlItem11.Location = New System.Drawing.Point(0, 24)
    Me.LayoutControlItem11.Name = "LayoutControlItem11"
    Me.LayoutControlItem11.Size = New System.Drawing.Size(378, 24)
    Me.LayoutControlItem11.Text = ""
    Me.LayoutControlItem11.TextSize = New System.Drawing.Size(68, 13)
    '
    'LayoutControlItem1
    '
    Me.LayoutControlItem1.AppearanceItemCaption.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.LayoutControlItem1.AppearanceItemCaption.Options.UseForeColor = True
    Me.LayoutControlItem1.AppearanceItemCaption.Options.UseTextOptions = True
    Me.LayoutControlItem1.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.LayoutControlItem1.Control = Me.LookUpEditGrupos
    Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 48)
    Me.LayoutControlItem1.Name = "LayoutControlItem1"
    Me.LayoutControlItem1.Size = New System.Drawing.Size(378, 24)
    Me.LayoutControlItem1.Text = ""
    Me.LayoutControlItem1.TextSize = New System.Drawing.Size(68, 13)
    '
    'LayoutControlItem2
    '
    Me.LayoutControlItem2.Control = Me.SimpleButtonBorrarGrupo
    Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 72)
    Me.LayoutControlItem2.Name = "LayoutControlItem2"
    Me.LayoutControlItem2.Size = New System.Drawing.Size(189, 26)
    Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
    Me.LayoutControlItem2.TextVisible = False
    '
    'LayoutControlItem3
    '
    Me.LayoutControlItem3.Control = Me.SimpleButtonBorrarProyecto
    Me.LayoutControlItem3.Location = New System.Drawing.Point(189, 72)
    Me.LayoutControlItem3.Name = "LayoutControlItem3"
    Me.LayoutControlItem3.Size = New System.Drawing.Size(189, 26)
    Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
    Me.LayoutControlItem3.TextVisible = False
    '
    'LayoutControlGroup5
    '
    Me.LayoutControlGroup5.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem8, Me.LayoutControlItem6, Me.LayoutControlItem7, Me.LayoutControlItem13, Me.EmptySpaceItem1})
    Me.LayoutControlGroup5.Location = New System.Drawing.Point(0, 0)
    Me.LayoutControlGroup5.Name = "LayoutControlGroup5"
    Me.LayoutControlGroup5.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
    Me.LayoutControlGroup5.Size = New System.Drawing.Size(390, 32)
    Me.LayoutControlGroup5.Text = ""
    Me.LayoutControlGroup5.TextVisible = False
    '
    'LayoutControlItem8
    '
    Me.LayoutControlItem8.Control = Me.SimpleButton2
    Me.LayoutControlItem8.Location = New System.Drawing.Point(283, 0)
    Me.LayoutControlItem8.MaxSize = New System.Drawing.Size(28, 26)
    Me.LayoutControlItem8.MinSize = New System.Drawing.Size(28, 26)
    Me.LayoutControlItem8.Name = "LayoutControlItem8"
    Me.LayoutControlItem8.Size = New System.Drawing.Size(28, 26)
    Me.LayoutControlItem8.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
    Me.LayoutControlItem8.TextVisible = False
    '
    'LayoutControlItem6
    '
    Me.LayoutControlItem6.Control = Me.SimpleButton1
    Me.LayoutControlItem6.Location = New System.Drawing.Point(255, 0)
    Me.LayoutControlItem6.MaxSize = New System.Drawing.Size(28, 26)
    Me.LayoutControlItem6.MinSize = New System.Drawing.Size(28, 26)
    Me.LayoutControlItem6.Name = "LayoutControlItem6"
    Me.LayoutControlItem6.Size = New System.Drawing.Size(28, 26)
    Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
    Me.LayoutControlItem6.TextVisible = False
    '
    'LayoutControlItem7
    '
    Me.LayoutControlItem7.Control = Me.ComboBoxEdit1
    Me.LayoutControlItem7.Location = New System.Drawing.Point(84, 0)
    Me.LayoutControlItem7.Name = "LayoutControlItem7"
    Me.LayoutControlItem7.Size = New System.Drawing.Size(171, 26)
    Me.LayoutControlItem7.Text = ""
    Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
    Me.LayoutControlItem7.TextVisible = False
    '
    'LayoutControlItem13
    '
    Me.LayoutControlItem13.Control = Me.CheckEditAll
    Me.LayoutControlItem13.Location = New System.Drawing.Point(0, 0)
    Me.LayoutControlItem13.Name = "LayoutControlItem13"
    Me.LayoutControlItem13.Size = New System.Drawing.Size(84, 26)
    Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
    Me.LayoutControlItem13.TextVisible = False
    '
    'EmptySpaceItem1
    '
    Me.EmptySpaceItem1.AllowHotTrack = False
    Me.EmptySpaceItem1.Location = New System.Drawing.Point(311, 0)
    Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
    Me.EmptySpaceItem1.Size = New System.Drawing.Size(73, 26)
    Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
    '
    'CTRL_MultiCompany
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.LayoutControl1)
    Me.Name = "CTRL_MultiCompany"
    Me.Size = New System.Drawing.Size(400, 400)
    CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.LayoutControl1.ResumeLayout(False)
    CType(Me.CheckEditAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.ComboBoxEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.TextEditNombre.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LookUpEditGrupos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.RepositoryItemLookUpEditDataExchange, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.RepositoryItemTextEditData, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.TextEditProject.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.SplitterItem1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlGroup5, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

  Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
  Friend WithEvents TextEditNombre As DevExpress.XtraEditors.TextEdit
  Friend WithEvents SimpleButtonBorrarProyecto As DevExpress.XtraEditors.SimpleButton
  Friend WithEvents SimpleButtonAgregarProyecto As DevExpress.XtraEditors.SimpleButton
  Friend WithEvents SimpleButtonBorrarGrupo As DevExpress.XtraEditors.SimpleButton
  Friend WithEvents SimpleButtonAgregarGrupo As DevExpress.XtraEditors.SimpleButton
  Friend WithEvents LookUpEditGrupos As DevExpress.XtraEditors.LookUpEdit
  Private WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
  Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
  Private WithEvents GridColumnNameId As DevExpress.XtraGrid.Columns.GridColumn
  Private WithEvents GridColumnNameProjectName As DevExpress.XtraGrid.Columns.GridColumn
  Private WithEvents GridColumnImages As DevExpress.XtraGrid.Columns.GridColumn
  Private WithEvents RepositoryItemLookUpEditDataExchange As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
  Private WithEvents RepositoryItemTextEditData As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
  Friend WithEvents TextEditProject As DevExpress.XtraEditors.TextEdit
  Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
  Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents SplitterItem1 As DevExpress.XtraLayout.SplitterItem
  Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents ComboBoxEdit1 As DevExpress.XtraEditors.ComboBoxEdit
  Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
  Friend WithEvents CheckEditAll As DevExpress.XtraEditors.CheckEdit
  Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
  Friend WithEvents LayoutControlGroup3 As DevExpress.XtraLayout.LayoutControlGroup
  Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
  Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents LayoutControlGroup4 As DevExpress.XtraLayout.LayoutControlGroup
  Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
  Friend WithEvents SimpleButton2 As DevExpress.XtraEditors.SimpleButton
  Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents LayoutControlGroup5 As DevExpress.XtraLayout.LayoutControlGroup
End Class
