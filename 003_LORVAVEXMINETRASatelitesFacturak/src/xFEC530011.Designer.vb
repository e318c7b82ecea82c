<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC530011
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC530011))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.SmallImageList = New DevExpress.Utils.ImageCollection(Me.components)
        Me.LargeImageList = New DevExpress.Utils.ImageCollection(Me.components)
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem5 = New DevExpress.XtraBars.BarButtonItem()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumnSelect = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnFlyer = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemComboBoxFileType = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.GridColumnReportType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemButtonEditDesign = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.GridColumnFile = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SmallImageList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImageList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemComboBoxFileType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemButtonEditDesign, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItem1, Me.BarButtonItem2, Me.BarButtonItem3, Me.BarButtonItem4, Me.BarButtonItem5})
        Me.RibbonControl.LargeImages = Me.SmallImageList
        Me.RibbonControl.MaxItemId = 12
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.Size = New System.Drawing.Size(590, 131)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.GridControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 131)
        Me.ClientPanel.Size = New System.Drawing.Size(590, 180)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "SmallControls_01.jpg")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "SmallControls_05.jpg")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "SmallControls_08.jpg")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "BarColumn.png")
        '
        'SmallImageList
        '
        Me.SmallImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.SmallImageList.ImageStream = CType(resources.GetObject("SmallImageList.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.SmallImageList.Images.SetKeyName(0, "Help-chm.ico")
        Me.SmallImageList.Images.SetKeyName(1, "heart.ico")
        Me.SmallImageList.Images.SetKeyName(2, "k-info.png")
        Me.SmallImageList.Images.SetKeyName(3, "BarColumn.png")
        Me.SmallImageList.Images.SetKeyName(4, "heart.ico")
        Me.SmallImageList.Images.SetKeyName(5, "link.ico")
        Me.SmallImageList.Images.SetKeyName(6, "swim.ico")
        Me.SmallImageList.Images.SetKeyName(7, "todo.ico")
        Me.SmallImageList.Images.SetKeyName(8, "trashcan.ico")
        '
        'LargeImageList
        '
        Me.LargeImageList.ImageStream = CType(resources.GetObject("LargeImageList.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImageList.Images.SetKeyName(0, "Payment.ico")
        Me.LargeImageList.Images.SetKeyName(1, "Modify.ico")
        Me.LargeImageList.Images.SetKeyName(2, "k-info.png")
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1, Me.RibbonPageGroup2})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Tareas"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItem1)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItem2)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Diseñar Reporte"
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "Agregar"
        Me.BarButtonItem1.Id = 7
        Me.BarButtonItem1.LargeImageIndex = 4
        Me.BarButtonItem1.Name = "BarButtonItem1"
        ToolTipTitleItem1.Text = "Agregar reporte"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Agrega un reporte personalizado"
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "<b>F9</b>"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.BarButtonItem1.SuperTip = SuperToolTip1
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "Diseñar"
        Me.BarButtonItem2.Id = 8
        Me.BarButtonItem2.LargeImageIndex = 5
        Me.BarButtonItem2.Name = "BarButtonItem2"
        ToolTipTitleItem3.Text = "Modificar Reporte"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Permite modificar el reporte seleccionado"
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = "<b>F9</b>"
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip2.Items.Add(ToolTipTitleItem4)
        Me.BarButtonItem2.SuperTip = SuperToolTip2
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.BarButtonItem3)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.BarButtonItem4)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.BarButtonItem5)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Reportes"
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Caption = "Imprimir"
        Me.BarButtonItem3.Id = 9
        Me.BarButtonItem3.LargeImageIndex = 7
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'BarButtonItem4
        '
        Me.BarButtonItem4.Caption = "Vista Previa"
        Me.BarButtonItem4.Id = 10
        Me.BarButtonItem4.LargeImageIndex = 6
        Me.BarButtonItem4.Name = "BarButtonItem4"
        '
        'BarButtonItem5
        '
        Me.BarButtonItem5.Caption = "Exportar a Excel"
        Me.BarButtonItem5.Id = 11
        Me.BarButtonItem5.LargeImageIndex = 8
        Me.BarButtonItem5.Name = "BarButtonItem5"
        '
        'GridControl1
        '
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 0)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.MenuManager = Me.RibbonControl
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemComboBoxFileType, Me.RepositoryItemButtonEditDesign})
        Me.GridControl1.Size = New System.Drawing.Size(590, 180)
        Me.GridControl1.TabIndex = 0
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumnSelect, Me.GridColumnName, Me.GridColumnFlyer, Me.GridColumnReportType, Me.GridColumnFile})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowAlways
        '
        'GridColumnSelect
        '
        Me.GridColumnSelect.Caption = "Agregado"
        Me.GridColumnSelect.FieldName = "Id"
        Me.GridColumnSelect.Name = "GridColumnSelect"
        Me.GridColumnSelect.OptionsColumn.AllowEdit = False
        Me.GridColumnSelect.OptionsColumn.ReadOnly = True
        Me.GridColumnSelect.Visible = True
        Me.GridColumnSelect.VisibleIndex = 0
        Me.GridColumnSelect.Width = 25
        '
        'GridColumnName
        '
        Me.GridColumnName.Caption = "Comprobante"
        Me.GridColumnName.FieldName = "Name"
        Me.GridColumnName.Name = "GridColumnName"
        Me.GridColumnName.OptionsColumn.AllowEdit = False
        Me.GridColumnName.OptionsColumn.ReadOnly = True
        Me.GridColumnName.Visible = True
        Me.GridColumnName.VisibleIndex = 1
        Me.GridColumnName.Width = 250
        '
        'GridColumnFlyer
        '
        Me.GridColumnFlyer.Caption = "Tipo de Reporte"
        Me.GridColumnFlyer.ColumnEdit = Me.RepositoryItemComboBoxFileType
        Me.GridColumnFlyer.FieldName = "ReportType"
        Me.GridColumnFlyer.Name = "GridColumnFlyer"
        Me.GridColumnFlyer.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowOnlyInEditor
        Me.GridColumnFlyer.Visible = True
        Me.GridColumnFlyer.VisibleIndex = 2
        '
        'RepositoryItemComboBoxFileType
        '
        Me.RepositoryItemComboBoxFileType.AutoHeight = False
        Me.RepositoryItemComboBoxFileType.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemComboBoxFileType.Items.AddRange(New Object() {"Por Omisión", "Personalizado"})
        Me.RepositoryItemComboBoxFileType.Name = "RepositoryItemComboBoxFileType"
        Me.RepositoryItemComboBoxFileType.NullText = "Por Omisión"
        Me.RepositoryItemComboBoxFileType.NullValuePromptShowForEmptyValue = True
        Me.RepositoryItemComboBoxFileType.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'GridColumnReportType
        '
        Me.GridColumnReportType.Caption = "Formato de Archivo"
        Me.GridColumnReportType.ColumnEdit = Me.RepositoryItemButtonEditDesign
        Me.GridColumnReportType.FieldName = "ReportFileBinary"
        Me.GridColumnReportType.Name = "GridColumnReportType"
        Me.GridColumnReportType.Visible = True
        Me.GridColumnReportType.VisibleIndex = 3
        Me.GridColumnReportType.Width = 225
        '
        'RepositoryItemButtonEditDesign
        '
        Me.RepositoryItemButtonEditDesign.AutoHeight = False
        Me.RepositoryItemButtonEditDesign.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemButtonEditDesign.Name = "RepositoryItemButtonEditDesign"
        Me.RepositoryItemButtonEditDesign.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'GridColumnFile
        '
        Me.GridColumnFile.Caption = "Imprimir"
        Me.GridColumnFile.FieldName = "File"
        Me.GridColumnFile.Name = "File"
        Me.GridColumnFile.Width = 25
        '
        'xFEC530011
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(590, 342)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xFEC530011"
        Me.Text = "Administrar Otros Reportes"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SmallImageList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImageList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemComboBoxFileType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemButtonEditDesign, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SmallImageList As DevExpress.Utils.ImageCollection
    Friend WithEvents LargeImageList As DevExpress.Utils.ImageCollection
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumnSelect As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnFlyer As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnReportType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnFile As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemComboBoxFileType As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents RepositoryItemButtonEditDesign As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem5 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
End Class
