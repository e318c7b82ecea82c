Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFCC100010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFCC100010))
        Me.HorasGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemTimeEdit = New DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.GuardarBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.AutomaticCancelCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.ReintentosCSpinEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.QuitarHoraSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.HoraDiariaTimeEdit = New DevExpress.XtraEditors.TimeEdit()
        Me.HorasGridControl = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.AgregarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.AutomaticEnabledCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.TimeIntervalSpinEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.AttempsSpinEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTimeEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.AutomaticCancelCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReintentosCSpinEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HoraDiariaTimeEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HorasGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AutomaticEnabledCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeIntervalSpinEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AttempsSpinEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.GuardarBarButtonItem})
        Me.RibbonControl.MaxItemId = 10
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.Size = New System.Drawing.Size(425, 130)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.LayoutControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
        Me.ClientPanel.Size = New System.Drawing.Size(425, 344)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "exit_24_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "user_32.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "win_32_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Help.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(4, "1412975925_Revert.png")
        '
        'HorasGridColumn
        '
        Me.HorasGridColumn.Caption = "Horas"
        Me.HorasGridColumn.ColumnEdit = Me.RepositoryItemTimeEdit
        Me.HorasGridColumn.FieldName = "Horas"
        Me.HorasGridColumn.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.HorasGridColumn.Name = "HorasGridColumn"
        Me.HorasGridColumn.SortMode = DevExpress.XtraGrid.ColumnSortMode.DisplayText
        Me.HorasGridColumn.Visible = True
        Me.HorasGridColumn.VisibleIndex = 1
        '
        'RepositoryItemTimeEdit
        '
        Me.RepositoryItemTimeEdit.AppearanceFocused.ForeColor = System.Drawing.Color.Black
        Me.RepositoryItemTimeEdit.AppearanceFocused.Options.UseForeColor = True
        Me.RepositoryItemTimeEdit.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemTimeEdit.DisplayFormat.FormatString = "HH:mm:ss tt"
        Me.RepositoryItemTimeEdit.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.RepositoryItemTimeEdit.Mask.EditMask = "HH:mm:ss tt"
        Me.RepositoryItemTimeEdit.Name = "RepositoryItemTimeEdit"
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Configuración"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.GuardarBarButtonItem)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Opciones"
        '
        'GuardarBarButtonItem
        '
        Me.GuardarBarButtonItem.Caption = "Guardar"
        Me.GuardarBarButtonItem.Id = 9
        Me.GuardarBarButtonItem.ImageOptions.Image = CType(resources.GetObject("GuardarBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.GuardarBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("GuardarBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.GuardarBarButtonItem.Name = "GuardarBarButtonItem"
        Me.GuardarBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.AutomaticCancelCheckEdit)
        Me.LayoutControl1.Controls.Add(Me.ReintentosCSpinEdit)
        Me.LayoutControl1.Controls.Add(Me.QuitarHoraSimpleButton)
        Me.LayoutControl1.Controls.Add(Me.LabelControl1)
        Me.LayoutControl1.Controls.Add(Me.LabelControl2)
        Me.LayoutControl1.Controls.Add(Me.HoraDiariaTimeEdit)
        Me.LayoutControl1.Controls.Add(Me.HorasGridControl)
        Me.LayoutControl1.Controls.Add(Me.AgregarSimpleButton)
        Me.LayoutControl1.Controls.Add(Me.AutomaticEnabledCheckEdit)
        Me.LayoutControl1.Controls.Add(Me.TimeIntervalSpinEdit)
        Me.LayoutControl1.Controls.Add(Me.AttempsSpinEdit)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(682, 195, 650, 400)
        Me.LayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(425, 344)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'AutomaticCancelCheckEdit
        '
        Me.AutomaticCancelCheckEdit.Location = New System.Drawing.Point(22, 292)
        Me.AutomaticCancelCheckEdit.MenuManager = Me.RibbonControl
        Me.AutomaticCancelCheckEdit.Name = "AutomaticCancelCheckEdit"
        Me.AutomaticCancelCheckEdit.Properties.Caption = "Cancaleación automática al recibir respuesta"
        Me.AutomaticCancelCheckEdit.Size = New System.Drawing.Size(381, 19)
        Me.AutomaticCancelCheckEdit.StyleController = Me.LayoutControl1
        Me.AutomaticCancelCheckEdit.TabIndex = 18
        '
        'ReintentosCSpinEdit
        '
        Me.ReintentosCSpinEdit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ReintentosCSpinEdit.Location = New System.Drawing.Point(151, 221)
        Me.ReintentosCSpinEdit.MenuManager = Me.RibbonControl
        Me.ReintentosCSpinEdit.Name = "ReintentosCSpinEdit"
        Me.ReintentosCSpinEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ReintentosCSpinEdit.Size = New System.Drawing.Size(252, 20)
        Me.ReintentosCSpinEdit.StyleController = Me.LayoutControl1
        Me.ReintentosCSpinEdit.TabIndex = 17
        '
        'QuitarHoraSimpleButton
        '
        Me.QuitarHoraSimpleButton.Location = New System.Drawing.Point(311, 154)
        Me.QuitarHoraSimpleButton.Name = "QuitarHoraSimpleButton"
        Me.QuitarHoraSimpleButton.Size = New System.Drawing.Size(92, 22)
        Me.QuitarHoraSimpleButton.StyleController = Me.LayoutControl1
        Me.QuitarHoraSimpleButton.TabIndex = 16
        Me.QuitarHoraSimpleButton.Text = "Quitar Hora"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(22, 154)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(285, 13)
        Me.LabelControl1.StyleController = Me.LayoutControl1
        Me.LabelControl1.TabIndex = 15
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(22, 180)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(381, 13)
        Me.LabelControl2.StyleController = Me.LayoutControl1
        Me.LabelControl2.TabIndex = 14
        '
        'HoraDiariaTimeEdit
        '
        Me.HoraDiariaTimeEdit.EditValue = New Date(2018, 8, 31, 0, 0, 0, 0)
        Me.HoraDiariaTimeEdit.Location = New System.Drawing.Point(151, 22)
        Me.HoraDiariaTimeEdit.MenuManager = Me.RibbonControl
        Me.HoraDiariaTimeEdit.Name = "HoraDiariaTimeEdit"
        Me.HoraDiariaTimeEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.HoraDiariaTimeEdit.Size = New System.Drawing.Size(156, 20)
        Me.HoraDiariaTimeEdit.StyleController = Me.LayoutControl1
        Me.HoraDiariaTimeEdit.TabIndex = 11
        '
        'HorasGridControl
        '
        Me.HorasGridControl.Location = New System.Drawing.Point(22, 48)
        Me.HorasGridControl.MainView = Me.GridView1
        Me.HorasGridControl.MenuManager = Me.RibbonControl
        Me.HorasGridControl.Name = "HorasGridControl"
        Me.HorasGridControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTimeEdit})
        Me.HorasGridControl.Size = New System.Drawing.Size(381, 102)
        Me.HorasGridControl.TabIndex = 10
        Me.HorasGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.HorasGridColumn})
        Me.GridView1.GridControl = Me.HorasGridControl
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsSelection.MultiSelect = True
        Me.GridView1.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.GridView1.OptionsSelection.ShowCheckBoxSelectorInColumnHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.GridView1.OptionsSelection.ShowCheckBoxSelectorInGroupRow = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.HorasGridColumn, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'AgregarSimpleButton
        '
        Me.AgregarSimpleButton.Location = New System.Drawing.Point(311, 22)
        Me.AgregarSimpleButton.Name = "AgregarSimpleButton"
        Me.AgregarSimpleButton.Size = New System.Drawing.Size(92, 22)
        Me.AgregarSimpleButton.StyleController = Me.LayoutControl1
        Me.AgregarSimpleButton.TabIndex = 9
        Me.AgregarSimpleButton.Text = "Agregar"
        '
        'AutomaticEnabledCheckEdit
        '
        Me.AutomaticEnabledCheckEdit.Location = New System.Drawing.Point(22, 269)
        Me.AutomaticEnabledCheckEdit.MenuManager = Me.RibbonControl
        Me.AutomaticEnabledCheckEdit.Name = "AutomaticEnabledCheckEdit"
        Me.AutomaticEnabledCheckEdit.Properties.Caption = "Iniciar con el proceso automático activado"
        Me.AutomaticEnabledCheckEdit.Size = New System.Drawing.Size(381, 19)
        Me.AutomaticEnabledCheckEdit.StyleController = Me.LayoutControl1
        Me.AutomaticEnabledCheckEdit.TabIndex = 7
        '
        'TimeIntervalSpinEdit
        '
        Me.TimeIntervalSpinEdit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.TimeIntervalSpinEdit.Location = New System.Drawing.Point(151, 245)
        Me.TimeIntervalSpinEdit.MenuManager = Me.RibbonControl
        Me.TimeIntervalSpinEdit.Name = "TimeIntervalSpinEdit"
        Me.TimeIntervalSpinEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TimeIntervalSpinEdit.Size = New System.Drawing.Size(252, 20)
        Me.TimeIntervalSpinEdit.StyleController = Me.LayoutControl1
        Me.TimeIntervalSpinEdit.TabIndex = 6
        '
        'AttempsSpinEdit
        '
        Me.AttempsSpinEdit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.AttempsSpinEdit.Location = New System.Drawing.Point(151, 197)
        Me.AttempsSpinEdit.MenuManager = Me.RibbonControl
        Me.AttempsSpinEdit.Name = "AttempsSpinEdit"
        Me.AttempsSpinEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.AttempsSpinEdit.Size = New System.Drawing.Size(252, 20)
        Me.AttempsSpinEdit.StyleController = Me.LayoutControl1
        Me.AttempsSpinEdit.TabIndex = 5
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.EmptySpaceItem1, Me.LayoutControlItem4, Me.LayoutControlItem1, Me.LayoutControlItem6, Me.LayoutControlItem7, Me.LayoutControlItem9, Me.LayoutControlItem5, Me.LayoutControlItem8, Me.LayoutControlItem2, Me.LayoutControlItem10, Me.LayoutControlItem3, Me.LayoutControlItem11})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(20, 20, 20, 20)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(425, 344)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 293)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(385, 11)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.AutomaticEnabledCheckEdit
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 247)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(385, 23)
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.AgregarSimpleButton
        Me.LayoutControlItem1.Location = New System.Drawing.Point(289, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(96, 26)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.HorasGridControl
        Me.LayoutControlItem6.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(385, 106)
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.AppearanceItemCaption.Options.UseTextOptions = True
        Me.LayoutControlItem7.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LayoutControlItem7.Control = Me.HoraDiariaTimeEdit
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(289, 26)
        Me.LayoutControlItem7.Text = "Hora Diaria:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(126, 13)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.LabelControl2
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 158)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(385, 17)
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.LabelControl1
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 132)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(289, 26)
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.QuitarHoraSimpleButton
        Me.LayoutControlItem8.Location = New System.Drawing.Point(289, 132)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(96, 26)
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseTextOptions = True
        Me.LayoutControlItem2.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LayoutControlItem2.Control = Me.AttempsSpinEdit
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 175)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(385, 24)
        Me.LayoutControlItem2.Text = "Número de intentos:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(126, 13)
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.AppearanceItemCaption.Options.UseTextOptions = True
        Me.LayoutControlItem10.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LayoutControlItem10.Control = Me.ReintentosCSpinEdit
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 199)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(385, 24)
        Me.LayoutControlItem10.Text = "Reintentos cada (min):"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(126, 13)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.AppearanceItemCaption.Options.UseTextOptions = True
        Me.LayoutControlItem3.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LayoutControlItem3.Control = Me.TimeIntervalSpinEdit
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 223)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(385, 24)
        Me.LayoutControlItem3.Text = "Intervalo de tiempo (seg):"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(126, 13)
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.AutomaticCancelCheckEdit
        Me.LayoutControlItem11.Location = New System.Drawing.Point(0, 270)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(385, 23)
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem11.TextVisible = False
        '
        'xFCC100010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(425, 505)
        Me.Name = "xFCC100010"
        Me.Text = "Configuración General"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTimeEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.AutomaticCancelCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReintentosCSpinEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HoraDiariaTimeEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HorasGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AutomaticEnabledCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeIntervalSpinEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AttempsSpinEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GuardarBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents TimeIntervalSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents AutomaticEnabledCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents AgregarSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents HoraDiariaTimeEdit As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents HorasGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents QuitarHoraSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents AttempsSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ReintentosCSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents HorasGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents AutomaticCancelCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Private WithEvents RepositoryItemTimeEdit As DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit
End Class
End Namespace
