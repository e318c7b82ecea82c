Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC140010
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC140010))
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
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem3 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem4 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.RibbonPage5 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ReporteTemplatesBarButtonItem_EC1400010 = New DevExpress.XtraBars.BarButtonItem()
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPageDefinicionCampos = New DevExpress.XtraTab.XtraTabPage()
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.SimpleButtonRemoverRubroConcepto = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButtonAgregarRubroConcepto = New DevExpress.XtraEditors.SimpleButton()
        Me.GridControlAviso = New DevExpress.XtraGrid.GridControl()
        Me.GridViewAviso = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumnRFC = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnNombreConfiguracion = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemLookUpEditAvisoHelp = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.RepositoryItemTextEditName = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.LayoutControlGroupMaster = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlAviso = New DevExpress.XtraLayout.LayoutControl()
        Me.SimpleButtonCancelarAviso = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButtonGuardarAviso = New DevExpress.XtraEditors.SimpleButton()
        Me.LookUpEditEmpresaAviso = New DevExpress.XtraEditors.LookUpEdit()
        Me.TextEditConfiguracionDatos = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControlFormulario = New DevExpress.XtraEditors.LabelControl()
        Me.LayoutControlGroupEditCamposCFDI_Configuracion = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemConfiguracionDatos = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemGuardarAviso = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemCancelarAviso = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemClienteDestino = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.XtraTabPageDefinicionCampos.SuspendLayout()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.GridControlAviso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewAviso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEditAvisoHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEditName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroupMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlAviso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlAviso.SuspendLayout()
        CType(Me.LookUpEditEmpresaAviso.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditConfiguracionDatos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroupEditCamposCFDI_Configuracion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemConfiguracionDatos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemGuardarAviso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemCancelarAviso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemClienteDestino, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.ReporteTemplatesBarButtonItem_EC1400010})
        Me.RibbonControl.LargeImages = Me.ImageCollection1
        Me.RibbonControl.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage5})
        Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.RibbonControl.SearchEditItem.EditWidth = 150
        Me.RibbonControl.SearchEditItem.Id = -5000
        Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.RibbonControl.Size = New System.Drawing.Size(519, 160)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.XtraTabControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 160)
        Me.ClientPanel.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.ClientPanel.Size = New System.Drawing.Size(519, 484)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'RibbonPage5
        '
        Me.RibbonPage5.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup3})
        Me.RibbonPage5.Name = "RibbonPage5"
        Me.RibbonPage5.Text = "Configuración"
        '
        'RibbonPageGroup3
        '
        Me.RibbonPageGroup3.ItemLinks.Add(Me.ReporteTemplatesBarButtonItem_EC1400010)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.Text = "Acciones"
        '
        'ReporteTemplatesBarButtonItem_EC1400010
        '
        Me.ReporteTemplatesBarButtonItem_EC1400010.Caption = "Guardar"
        Me.ReporteTemplatesBarButtonItem_EC1400010.Id = 9
        Me.ReporteTemplatesBarButtonItem_EC1400010.ImageOptions.LargeImageIndex = 0
        Me.ReporteTemplatesBarButtonItem_EC1400010.Name = "ReporteTemplatesBarButtonItem_EC1400010"
        Me.ReporteTemplatesBarButtonItem_EC1400010.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'XtraTabControl1
        '
        Me.XtraTabControl1.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.XtraTabControl1.Appearance.Options.UseBackColor = True
        Me.XtraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.XtraTabControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.XtraTabPageDefinicionCampos
        Me.XtraTabControl1.Size = New System.Drawing.Size(519, 484)
        Me.XtraTabControl1.TabIndex = 1
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPageDefinicionCampos})
        '
        'XtraTabPageDefinicionCampos
        '
        Me.XtraTabPageDefinicionCampos.Appearance.PageClient.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.XtraTabPageDefinicionCampos.Appearance.PageClient.Options.UseBackColor = True
        Me.XtraTabPageDefinicionCampos.Controls.Add(Me.SplitContainerControl1)
        Me.XtraTabPageDefinicionCampos.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.XtraTabPageDefinicionCampos.Name = "XtraTabPageDefinicionCampos"
        Me.XtraTabPageDefinicionCampos.Size = New System.Drawing.Size(512, 450)
        Me.XtraTabPageDefinicionCampos.Text = "Definición de campos"
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.SplitContainerControl1.Appearance.Options.UseBackColor = True
        Me.SplitContainerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl1.Horizontal = False
        Me.SplitContainerControl1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.LayoutControl1)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.LayoutControlAviso)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(427, 375)
        Me.SplitContainerControl1.SplitterPosition = 331
        Me.SplitContainerControl1.TabIndex = 0
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.SimpleButtonRemoverRubroConcepto)
        Me.LayoutControl1.Controls.Add(Me.SimpleButtonAgregarRubroConcepto)
        Me.LayoutControl1.Controls.Add(Me.GridControlAviso)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControl1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl1.Root = Me.LayoutControlGroupMaster
        Me.LayoutControl1.Size = New System.Drawing.Size(427, 331)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'SimpleButtonRemoverRubroConcepto
        '
        Me.SimpleButtonRemoverRubroConcepto.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SimpleButtonRemoverRubroConcepto.Appearance.ForeColor = System.Drawing.Color.Maroon
        Me.SimpleButtonRemoverRubroConcepto.Appearance.Options.UseFont = True
        Me.SimpleButtonRemoverRubroConcepto.Appearance.Options.UseForeColor = True
        Me.SimpleButtonRemoverRubroConcepto.ImageOptions.Image = My.Resources.Remover
        Me.SimpleButtonRemoverRubroConcepto.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.SimpleButtonRemoverRubroConcepto.Location = New System.Drawing.Point(376, 46)
        Me.SimpleButtonRemoverRubroConcepto.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SimpleButtonRemoverRubroConcepto.Name = "SimpleButtonRemoverRubroConcepto"
        Me.SimpleButtonRemoverRubroConcepto.Size = New System.Drawing.Size(39, 30)
        Me.SimpleButtonRemoverRubroConcepto.StyleController = Me.LayoutControl1
        Me.SimpleButtonRemoverRubroConcepto.TabIndex = 7
        '
        'SimpleButtonAgregarRubroConcepto
        '
        Me.SimpleButtonAgregarRubroConcepto.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SimpleButtonAgregarRubroConcepto.Appearance.ForeColor = System.Drawing.Color.RoyalBlue
        Me.SimpleButtonAgregarRubroConcepto.Appearance.Options.UseFont = True
        Me.SimpleButtonAgregarRubroConcepto.Appearance.Options.UseForeColor = True
        Me.SimpleButtonAgregarRubroConcepto.ImageOptions.Image = My.Resources.Agregar
        Me.SimpleButtonAgregarRubroConcepto.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.SimpleButtonAgregarRubroConcepto.Location = New System.Drawing.Point(376, 12)
        Me.SimpleButtonAgregarRubroConcepto.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SimpleButtonAgregarRubroConcepto.Name = "SimpleButtonAgregarRubroConcepto"
        Me.SimpleButtonAgregarRubroConcepto.Size = New System.Drawing.Size(39, 30)
        Me.SimpleButtonAgregarRubroConcepto.StyleController = Me.LayoutControl1
        Me.SimpleButtonAgregarRubroConcepto.TabIndex = 6
        '
        'GridControlAviso
        '
        Me.GridControlAviso.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GridControlAviso.Location = New System.Drawing.Point(12, 12)
        Me.GridControlAviso.MainView = Me.GridViewAviso
        Me.GridControlAviso.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GridControlAviso.Name = "GridControlAviso"
        Me.GridControlAviso.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemLookUpEditAvisoHelp, Me.RepositoryItemTextEditName})
        Me.GridControlAviso.Size = New System.Drawing.Size(360, 307)
        Me.GridControlAviso.TabIndex = 5
        Me.GridControlAviso.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewAviso})
        '
        'GridViewAviso
        '
        Me.GridViewAviso.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumnRFC, Me.GridColumnNombreConfiguracion})
        Me.GridViewAviso.DetailHeight = 431
        Me.GridViewAviso.GridControl = Me.GridControlAviso
        Me.GridViewAviso.Name = "GridViewAviso"
        Me.GridViewAviso.NewItemRowText = "Nuevo registro"
        Me.GridViewAviso.OptionsEditForm.EditFormColumnCount = 1
        Me.GridViewAviso.OptionsNavigation.EnterMoveNextColumn = True
        Me.GridViewAviso.OptionsView.ShowGroupPanel = False
        Me.GridViewAviso.OptionsView.ShowViewCaption = True
        Me.GridViewAviso.ViewCaption = "Configuraciones"
        '
        'GridColumnRFC
        '
        Me.GridColumnRFC.Caption = "RFC"
        Me.GridColumnRFC.FieldName = "RFC"
        Me.GridColumnRFC.MinWidth = 23
        Me.GridColumnRFC.Name = "GridColumnRFC"
        Me.GridColumnRFC.OptionsColumn.AllowEdit = False
        Me.GridColumnRFC.OptionsColumn.ReadOnly = True
        Me.GridColumnRFC.Visible = True
        Me.GridColumnRFC.VisibleIndex = 0
        Me.GridColumnRFC.Width = 87
        '
        'GridColumnNombreConfiguracion
        '
        Me.GridColumnNombreConfiguracion.Caption = "Base de datos"
        Me.GridColumnNombreConfiguracion.FieldName = "FacturakDb"
        Me.GridColumnNombreConfiguracion.MinWidth = 23
        Me.GridColumnNombreConfiguracion.Name = "GridColumnNombreConfiguracion"
        Me.GridColumnNombreConfiguracion.OptionsColumn.AllowEdit = False
        Me.GridColumnNombreConfiguracion.Visible = True
        Me.GridColumnNombreConfiguracion.VisibleIndex = 1
        Me.GridColumnNombreConfiguracion.Width = 87
        '
        'RepositoryItemLookUpEditAvisoHelp
        '
        Me.RepositoryItemLookUpEditAvisoHelp.AutoHeight = False
        Me.RepositoryItemLookUpEditAvisoHelp.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemLookUpEditAvisoHelp.Name = "RepositoryItemLookUpEditAvisoHelp"
        '
        'RepositoryItemTextEditName
        '
        Me.RepositoryItemTextEditName.AutoHeight = False
        Me.RepositoryItemTextEditName.Name = "RepositoryItemTextEditName"
        '
        'LayoutControlGroupMaster
        '
        Me.LayoutControlGroupMaster.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroupMaster.GroupBordersVisible = False
        Me.LayoutControlGroupMaster.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem5, Me.LayoutControlItem6, Me.LayoutControlItem14})
        Me.LayoutControlGroupMaster.Name = "Root"
        Me.LayoutControlGroupMaster.Size = New System.Drawing.Size(427, 331)
        Me.LayoutControlGroupMaster.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.GridControlAviso
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(364, 311)
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.SimpleButtonAgregarRubroConcepto
        Me.LayoutControlItem6.Location = New System.Drawing.Point(364, 0)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(43, 34)
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.SimpleButtonRemoverRubroConcepto
        Me.LayoutControlItem14.Location = New System.Drawing.Point(364, 34)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(43, 277)
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextVisible = False
        '
        'LayoutControlAviso
        '
        Me.LayoutControlAviso.Controls.Add(Me.SimpleButtonCancelarAviso)
        Me.LayoutControlAviso.Controls.Add(Me.SimpleButtonGuardarAviso)
        Me.LayoutControlAviso.Controls.Add(Me.LookUpEditEmpresaAviso)
        Me.LayoutControlAviso.Controls.Add(Me.TextEditConfiguracionDatos)
        Me.LayoutControlAviso.Controls.Add(Me.LabelControlFormulario)
        Me.LayoutControlAviso.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControlAviso.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlAviso.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LayoutControlAviso.Name = "LayoutControlAviso"
        Me.LayoutControlAviso.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(837, 284, 650, 400)
        Me.LayoutControlAviso.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControlAviso.Root = Me.LayoutControlGroupEditCamposCFDI_Configuracion
        Me.LayoutControlAviso.Size = New System.Drawing.Size(427, 38)
        Me.LayoutControlAviso.TabIndex = 0
        Me.LayoutControlAviso.Text = "LayoutControlAviso"
        '
        'SimpleButtonCancelarAviso
        '
        Me.SimpleButtonCancelarAviso.ImageOptions.Image = My.Resources.Cancelar
        Me.SimpleButtonCancelarAviso.Location = New System.Drawing.Point(205, 86)
        Me.SimpleButtonCancelarAviso.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SimpleButtonCancelarAviso.Name = "SimpleButtonCancelarAviso"
        Me.SimpleButtonCancelarAviso.Size = New System.Drawing.Size(189, 27)
        Me.SimpleButtonCancelarAviso.StyleController = Me.LayoutControlAviso
        ToolTipTitleItem1.Text = "Cancelar"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Cancela la captura de la configuración."
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "Presione F1 para obtener ayuda."
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.SimpleButtonCancelarAviso.SuperTip = SuperToolTip1
        Me.SimpleButtonCancelarAviso.TabIndex = 8
        Me.SimpleButtonCancelarAviso.Text = "Cancelar"
        '
        'SimpleButtonGuardarAviso
        '
        Me.SimpleButtonGuardarAviso.ImageOptions.Image = My.Resources.Guardar
        Me.SimpleButtonGuardarAviso.Location = New System.Drawing.Point(12, 86)
        Me.SimpleButtonGuardarAviso.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SimpleButtonGuardarAviso.Name = "SimpleButtonGuardarAviso"
        Me.SimpleButtonGuardarAviso.Size = New System.Drawing.Size(189, 27)
        Me.SimpleButtonGuardarAviso.StyleController = Me.LayoutControlAviso
        ToolTipTitleItem3.Text = "Guardar"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Agrega la configuración a la lista."
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = "Presione F1 para obtener ayuda."
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip2.Items.Add(ToolTipTitleItem4)
        Me.SimpleButtonGuardarAviso.SuperTip = SuperToolTip2
        Me.SimpleButtonGuardarAviso.TabIndex = 7
        Me.SimpleButtonGuardarAviso.Text = "Guardar"
        '
        'LookUpEditEmpresaAviso
        '
        Me.LookUpEditEmpresaAviso.Location = New System.Drawing.Point(92, 34)
        Me.LookUpEditEmpresaAviso.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LookUpEditEmpresaAviso.MenuManager = Me.RibbonControl
        Me.LookUpEditEmpresaAviso.Name = "LookUpEditEmpresaAviso"
        Me.LookUpEditEmpresaAviso.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.LookUpEditEmpresaAviso.Size = New System.Drawing.Size(302, 22)
        Me.LookUpEditEmpresaAviso.StyleController = Me.LayoutControlAviso
        ToolTipTitleItem5.Text = "Empresa"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Seleccione la base de datos de la empresa."
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = "Presione F1 para obtener ayuda."
        SuperToolTip3.Items.Add(ToolTipTitleItem5)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem3)
        SuperToolTip3.Items.Add(ToolTipTitleItem6)
        Me.LookUpEditEmpresaAviso.SuperTip = SuperToolTip3
        Me.LookUpEditEmpresaAviso.TabIndex = 6
        '
        'TextEditConfiguracionDatos
        '
        Me.TextEditConfiguracionDatos.Location = New System.Drawing.Point(92, 60)
        Me.TextEditConfiguracionDatos.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextEditConfiguracionDatos.MenuManager = Me.RibbonControl
        Me.TextEditConfiguracionDatos.Name = "TextEditConfiguracionDatos"
        Me.TextEditConfiguracionDatos.Size = New System.Drawing.Size(302, 22)
        Me.TextEditConfiguracionDatos.StyleController = Me.LayoutControlAviso
        ToolTipTitleItem7.Text = "RFC"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Capture el RFC de la empresa."
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "Presione F1 para obtener ayuda."
        SuperToolTip4.Items.Add(ToolTipTitleItem7)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.Items.Add(ToolTipSeparatorItem4)
        SuperToolTip4.Items.Add(ToolTipTitleItem8)
        Me.TextEditConfiguracionDatos.SuperTip = SuperToolTip4
        Me.TextEditConfiguracionDatos.TabIndex = 5
        '
        'LabelControlFormulario
        '
        Me.LabelControlFormulario.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControlFormulario.Appearance.Options.UseFont = True
        Me.LabelControlFormulario.Location = New System.Drawing.Point(12, 12)
        Me.LabelControlFormulario.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControlFormulario.Name = "LabelControlFormulario"
        Me.LabelControlFormulario.Size = New System.Drawing.Size(126, 18)
        Me.LabelControlFormulario.StyleController = Me.LayoutControlAviso
        Me.LabelControlFormulario.TabIndex = 4
        Me.LabelControlFormulario.Text = "Configuración"
        '
        'LayoutControlGroupEditCamposCFDI_Configuracion
        '
        Me.LayoutControlGroupEditCamposCFDI_Configuracion.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroupEditCamposCFDI_Configuracion.GroupBordersVisible = False
        Me.LayoutControlGroupEditCamposCFDI_Configuracion.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItemConfiguracionDatos, Me.LayoutControlItemGuardarAviso, Me.LayoutControlItemCancelarAviso, Me.LayoutControlItemClienteDestino})
        Me.LayoutControlGroupEditCamposCFDI_Configuracion.Name = "Root"
        Me.LayoutControlGroupEditCamposCFDI_Configuracion.Size = New System.Drawing.Size(406, 125)
        Me.LayoutControlGroupEditCamposCFDI_Configuracion.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.LabelControlFormulario
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(386, 22)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextVisible = False
        '
        'LayoutControlItemConfiguracionDatos
        '
        Me.LayoutControlItemConfiguracionDatos.Control = Me.TextEditConfiguracionDatos
        Me.LayoutControlItemConfiguracionDatos.Location = New System.Drawing.Point(0, 48)
        Me.LayoutControlItemConfiguracionDatos.Name = "LayoutControlItemConfiguracionDatos"
        Me.LayoutControlItemConfiguracionDatos.Size = New System.Drawing.Size(386, 26)
        Me.LayoutControlItemConfiguracionDatos.Text = "RFC"
        Me.LayoutControlItemConfiguracionDatos.TextSize = New System.Drawing.Size(77, 16)
        '
        'LayoutControlItemGuardarAviso
        '
        Me.LayoutControlItemGuardarAviso.Control = Me.SimpleButtonGuardarAviso
        Me.LayoutControlItemGuardarAviso.Location = New System.Drawing.Point(0, 74)
        Me.LayoutControlItemGuardarAviso.Name = "LayoutControlItemGuardarAviso"
        Me.LayoutControlItemGuardarAviso.Size = New System.Drawing.Size(193, 31)
        Me.LayoutControlItemGuardarAviso.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemGuardarAviso.TextVisible = False
        '
        'LayoutControlItemCancelarAviso
        '
        Me.LayoutControlItemCancelarAviso.Control = Me.SimpleButtonCancelarAviso
        Me.LayoutControlItemCancelarAviso.Location = New System.Drawing.Point(193, 74)
        Me.LayoutControlItemCancelarAviso.Name = "LayoutControlItemCancelarAviso"
        Me.LayoutControlItemCancelarAviso.Size = New System.Drawing.Size(193, 31)
        Me.LayoutControlItemCancelarAviso.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemCancelarAviso.TextVisible = False
        '
        'LayoutControlItemClienteDestino
        '
        Me.LayoutControlItemClienteDestino.Control = Me.LookUpEditEmpresaAviso
        Me.LayoutControlItemClienteDestino.Location = New System.Drawing.Point(0, 22)
        Me.LayoutControlItemClienteDestino.Name = "LayoutControlItemClienteDestino"
        Me.LayoutControlItemClienteDestino.Size = New System.Drawing.Size(386, 26)
        Me.LayoutControlItemClienteDestino.Text = "Empresa"
        Me.LayoutControlItemClienteDestino.TextSize = New System.Drawing.Size(77, 16)
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "save_32x32.png")
        '
        'xFEC140010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(519, 681)
        Me.DescripcionFormulario = "Configuración de empresas para facturación"
        Me.FechaCreacionFormulario = New Date(2019, 5, 22, 10, 59, 11, 0)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.Icon = CType(resources.GetObject("$this.IconOptions.Icon"), System.Drawing.Icon)
        Me.IconOptions.ShowIcon = False
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xFEC140010"
        Me.ProgramadorAutor = "Programador Ejemplo"
        Me.ShowInTaskbar = False
        Me.Text = "Configuración de empresas"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.XtraTabPageDefinicionCampos.ResumeLayout(False)
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.GridControlAviso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewAviso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEditAvisoHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEditName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroupMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlAviso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlAviso.ResumeLayout(False)
        CType(Me.LookUpEditEmpresaAviso.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditConfiguracionDatos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroupEditCamposCFDI_Configuracion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemConfiguracionDatos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemGuardarAviso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemCancelarAviso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemClienteDestino, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ReporteTemplatesBarButtonItem_EC1400010 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage5 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup3 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPageDefinicionCampos As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents SplitContainerControl1 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents SimpleButtonRemoverRubroConcepto As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButtonAgregarRubroConcepto As DevExpress.XtraEditors.SimpleButton
    Private WithEvents GridControlAviso As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewAviso As DevExpress.XtraGrid.Views.Grid.GridView
    Private WithEvents GridColumnRFC As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents GridColumnNombreConfiguracion As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents RepositoryItemLookUpEditAvisoHelp As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Private WithEvents RepositoryItemTextEditName As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents LayoutControlGroupMaster As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlAviso As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents SimpleButtonCancelarAviso As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButtonGuardarAviso As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LookUpEditEmpresaAviso As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents TextEditConfiguracionDatos As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControlFormulario As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LayoutControlGroupEditCamposCFDI_Configuracion As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemConfiguracionDatos As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemClienteDestino As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemGuardarAviso As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemCancelarAviso As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
End Class
End Namespace
