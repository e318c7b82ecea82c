Imports DevExpress
Imports LORVAVEX.MINETRA.WinForms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC660010
    Inherits LORVAVEX.MINETRA.WinForms.MinetraGeneralXtraForm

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
        Me.components = New System.ComponentModel.Container()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem3 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC660010))
        Me.barMainMenu = New DevExpress.XtraBars.BarManager(Me.components)
        Me.bar3 = New DevExpress.XtraBars.Bar()
        Me.barStaticItem3 = New DevExpress.XtraBars.BarStaticItem()
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.btn_Exportar = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btn_XML = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btn_Impresion = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btn_ReImprimir = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btn_UUID = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btn_Timbrar = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.barLargeButtonItem1 = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.bar2 = New DevExpress.XtraBars.Bar()
        Me.barEditItem2 = New DevExpress.XtraBars.BarEditItem()
        Me.minetraSpinEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.barEditItem1 = New DevExpress.XtraBars.BarEditItem()
        Me.minetraComboBox1 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.btn_Filter = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.MinetraImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.barStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.btnAgregar = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.Btn_Buscar = New DevExpress.XtraBars.BarButtonItem()
        Me.MinetraImageList = New DevExpress.Utils.ImageCollection(Me.components)
        Me.minetraTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.minetraGridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.minetraGridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcItem = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colBiblioteca = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colEstante = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCreadoPor = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colEstanteMétodo = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colEstanteTipo = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTotal = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTotalLibros = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDescripcion = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.minetraProgress = New LORVAVEX.MINETRA.WinForms.XtraProgressControl()
        Me.defaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        CType(Me.barMainMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.minetraSpinEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.minetraComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinetraImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinetraImageList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.minetraTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.minetraGridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.minetraGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusMinetraXtraStatusBar
        '
        Me.StatusMinetraXtraStatusBar.Version = "v4.0.1.12"
        '
        'barMainMenu
        '
        Me.barMainMenu.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.bar3, Me.Bar1, Me.bar2})
        Me.barMainMenu.DockControls.Add(Me.barDockControlTop)
        Me.barMainMenu.DockControls.Add(Me.barDockControlBottom)
        Me.barMainMenu.DockControls.Add(Me.barDockControlLeft)
        Me.barMainMenu.DockControls.Add(Me.barDockControlRight)
        Me.barMainMenu.Form = Me
        Me.barMainMenu.Images = Me.MinetraImageCollection
        Me.barMainMenu.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barStaticItem1, Me.btnAgregar, Me.barStaticItem3, Me.barLargeButtonItem1, Me.btn_Exportar, Me.btn_Timbrar, Me.barEditItem2, Me.barEditItem1, Me.btn_Filter, Me.btn_XML, Me.btn_ReImprimir, Me.Btn_Buscar, Me.btn_UUID, Me.btn_Impresion})
        Me.barMainMenu.LargeImages = Me.MinetraImageList
        Me.barMainMenu.MainMenu = Me.bar3
        Me.barMainMenu.MaxItemId = 31
        Me.barMainMenu.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.minetraTextEdit1, Me.minetraComboBox1, Me.minetraSpinEdit1})
        '
        'bar3
        '
        Me.bar3.BarName = "Acciones Formulario"
        Me.bar3.DockCol = 0
        Me.bar3.DockRow = 0
        Me.bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.barStaticItem3)})
        Me.bar3.OptionsBar.AllowQuickCustomization = False
        Me.bar3.OptionsBar.DrawDragBorder = False
        Me.bar3.OptionsBar.MultiLine = True
        Me.bar3.OptionsBar.UseWholeRow = True
        Me.bar3.Text = "Acciones Formulario"
        '
        'barStaticItem3
        '
        Me.barStaticItem3.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.barStaticItem3.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.barStaticItem3.Caption = "Documentos Fiscales Electrónicos (CFDI 4.0)"
        Me.barStaticItem3.Id = 2
        Me.barStaticItem3.ItemAppearance.Normal.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barStaticItem3.ItemAppearance.Normal.Options.UseFont = True
        Me.barStaticItem3.Name = "barStaticItem3"
        Me.barStaticItem3.TextAlignment = System.Drawing.StringAlignment.Center
        Me.barStaticItem3.Width = 32
        '
        'Bar1
        '
        Me.Bar1.BarName = "Operaciones Elemento"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 1
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btn_Exportar), New DevExpress.XtraBars.LinkPersistInfo(Me.btn_XML), New DevExpress.XtraBars.LinkPersistInfo(Me.btn_Impresion), New DevExpress.XtraBars.LinkPersistInfo(Me.btn_ReImprimir), New DevExpress.XtraBars.LinkPersistInfo(Me.btn_UUID), New DevExpress.XtraBars.LinkPersistInfo(Me.btn_Timbrar, True), New DevExpress.XtraBars.LinkPersistInfo(Me.barLargeButtonItem1)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Operaciones Elemento"
        '
        'btn_Exportar
        '
        Me.btn_Exportar.Caption = "Exportar"
        Me.btn_Exportar.Id = 19
        Me.btn_Exportar.LargeImageIndex = 16
        Me.btn_Exportar.Name = "btn_Exportar"
        ToolTipTitleItem4.Text = "Exportar. (F8)"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Exporta los datos a excel"
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "Teclas de Acceso: Shift + F8"
        SuperToolTip2.Items.Add(ToolTipTitleItem4)
        SuperToolTip2.Items.Add(ToolTipItem6)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip2.Items.Add(ToolTipTitleItem8)
        Me.btn_Exportar.SuperTip = SuperToolTip2
        '
        'btn_XML
        '
        Me.btn_XML.Caption = "Ver XML"
        Me.btn_XML.Id = 25
        Me.btn_XML.LargeImageIndex = 15
        Me.btn_XML.Name = "btn_XML"
        '
        'btn_Impresion
        '
        Me.btn_Impresion.Caption = "Representación Impresa"
        Me.btn_Impresion.Id = 30
        Me.btn_Impresion.LargeImageIndex = 18
        Me.btn_Impresion.Name = "btn_Impresion"
        '
        'btn_ReImprimir
        '
        Me.btn_ReImprimir.Caption = "Reimprimir Representación"
        Me.btn_ReImprimir.Id = 26
        Me.btn_ReImprimir.LargeImageIndex = 17
        Me.btn_ReImprimir.Name = "btn_ReImprimir"
        '
        'btn_UUID
        '
        Me.btn_UUID.Caption = "Actualizar UUID"
        Me.btn_UUID.Id = 29
        Me.btn_UUID.LargeImageIndex = 4
        Me.btn_UUID.Name = "btn_UUID"
        '
        'btn_Timbrar
        '
        Me.btn_Timbrar.Caption = "Timbrar"
        Me.btn_Timbrar.Id = 20
        Me.btn_Timbrar.LargeImageIndex = 6
        Me.btn_Timbrar.Name = "btn_Timbrar"
        ToolTipTitleItem3.Text = "Timbrar"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Timbra todos los comprobantes"
        ToolTipTitleItem7.LeftIndent = 6
        ToolTipTitleItem7.Text = "Teclas de Acceso: Shift + F8"
        SuperToolTip4.Items.Add(ToolTipTitleItem3)
        SuperToolTip4.Items.Add(ToolTipItem7)
        SuperToolTip4.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip4.Items.Add(ToolTipTitleItem7)
        Me.btn_Timbrar.SuperTip = SuperToolTip4
        '
        'barLargeButtonItem1
        '
        Me.barLargeButtonItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.barLargeButtonItem1.Caption = "Salir"
        Me.barLargeButtonItem1.Id = 16
        Me.barLargeButtonItem1.LargeImageIndex = 3
        Me.barLargeButtonItem1.Name = "barLargeButtonItem1"
        ToolTipTitleItem5.Text = "Salir"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Cierra la ventana activa."
        ToolTipTitleItem9.LeftIndent = 6
        ToolTipTitleItem9.Text = "Teclas de Acceso: Shift + F8"
        SuperToolTip5.Items.Add(ToolTipTitleItem5)
        SuperToolTip5.Items.Add(ToolTipItem8)
        SuperToolTip5.Items.Add(ToolTipSeparatorItem3)
        SuperToolTip5.Items.Add(ToolTipTitleItem9)
        Me.barLargeButtonItem1.SuperTip = SuperToolTip5
        '
        'bar1
        '
        Me.bar2.BarName = "Filtrar Datos"
        Me.bar2.DockCol = 0
        Me.bar2.DockRow = 2
        Me.bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.barEditItem2), New DevExpress.XtraBars.LinkPersistInfo(Me.barEditItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.btn_Filter)})
        Me.bar2.OptionsBar.AllowQuickCustomization = False
        Me.bar2.OptionsBar.DrawDragBorder = False
        Me.bar2.OptionsBar.UseWholeRow = True
        Me.bar2.Text = "Filtrar Datos"
        '
        'barEditItem2
        '
        Me.barEditItem2.Caption = "Año"
        Me.barEditItem2.Edit = Me.minetraSpinEdit1
        Me.barEditItem2.Id = 21
        Me.barEditItem2.Name = "barEditItem2"
        Me.barEditItem2.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.barEditItem2.Width = 75
        '
        'minetraSpinEdit1
        '
        Me.minetraSpinEdit1.AutoHeight = False
        Me.minetraSpinEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.minetraSpinEdit1.Name = "minetraSpinEdit1"
        '
        'barEditItem1
        '
        Me.barEditItem1.Caption = "Mes"
        Me.barEditItem1.Edit = Me.minetraComboBox1
        Me.barEditItem1.Id = 22
        Me.barEditItem1.Name = "barEditItem1"
        Me.barEditItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.barEditItem1.Width = 100
        '
        'minetraComboBox1
        '
        Me.minetraComboBox1.AutoHeight = False
        Me.minetraComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.minetraComboBox1.Items.AddRange(New Object() {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"})
        Me.minetraComboBox1.Name = "minetraComboBox1"
        '
        'btn_Filter
        '
        Me.btn_Filter.Caption = "Filtrar"
        Me.btn_Filter.Id = 23
        Me.btn_Filter.ImageIndex = 0
        Me.btn_Filter.Name = "btn_Filter"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(774, 116)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 544)
        Me.barDockControlBottom.Size = New System.Drawing.Size(774, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 116)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 428)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(774, 116)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 428)
        '
        'MinetraImageCollection
        '
        Me.MinetraImageCollection.ImageStream = CType(resources.GetObject("MinetraImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.MinetraImageCollection.Images.SetKeyName(0, "Filtro")
        '
        'barStaticItem1
        '
        Me.barStaticItem1.Caption = "barStaticItem1"
        Me.barStaticItem1.Id = 0
        Me.barStaticItem1.ItemAppearance.Normal.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barStaticItem1.ItemAppearance.Normal.Options.UseFont = True
        Me.barStaticItem1.LargeImageIndex = 0
        Me.barStaticItem1.Name = "barStaticItem1"
        Me.barStaticItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.barStaticItem1.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'btnAgregar
        '
        Me.btnAgregar.Caption = "Nuevo"
        Me.btnAgregar.Id = 1
        Me.btnAgregar.LargeImageIndex = 0
        Me.btnAgregar.Name = "btnAgregar"
        '
        'Btn_Buscar
        '
        Me.Btn_Buscar.Caption = "Buscar"
        Me.Btn_Buscar.Id = 27
        Me.Btn_Buscar.LargeImageIndex = 1
        Me.Btn_Buscar.Name = "Btn_Buscar"
        '
        'MinetraImageList
        '
        Me.MinetraImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.MinetraImageList.ImageStream = CType(resources.GetObject("MinetraImageList.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.MinetraImageList.Images.SetKeyName(0, "New_32.png")
        Me.MinetraImageList.Images.SetKeyName(1, "Find_32.png")
        Me.MinetraImageList.Images.SetKeyName(2, "Card1_32.png")
        Me.MinetraImageList.Images.SetKeyName(3, "Close_32.png")
        Me.MinetraImageList.Images.SetKeyName(4, "Cancel_32.png")
        Me.MinetraImageList.Images.SetKeyName(5, "Export_32.png")
        Me.MinetraImageList.Images.SetKeyName(6, "Apply_32.png")
        Me.MinetraImageList.Images.SetKeyName(7, "Open_32.png")
        Me.MinetraImageList.Images.SetKeyName(8, "Print_32.png")
        Me.MinetraImageList.Images.SetKeyName(9, "PrintPreview_32.png")
        Me.MinetraImageList.Images.SetKeyName(10, "Send_32.png")
        Me.MinetraImageList.Images.SetKeyName(11, "Copy_32.png")
        Me.MinetraImageList.Images.SetKeyName(12, "Paste_32.png")
        Me.MinetraImageList.Images.SetKeyName(13, "Book1_32.png")
        Me.MinetraImageList.Images.SetKeyName(14, "Delete_32.png")
        Me.MinetraImageList.Images.SetKeyName(15, "Beacon_32.png")
        Me.MinetraImageList.Images.SetKeyName(16, "Customer.ico")
        Me.MinetraImageList.Images.SetKeyName(17, "Accept.ico")
        Me.MinetraImageList.Images.SetKeyName(18, "Stop_32.png")
        '
        'minetraTextEdit1
        '
        Me.minetraTextEdit1.AutoHeight = False
        Me.minetraTextEdit1.MaxLength = 50
        Me.minetraTextEdit1.Name = "minetraTextEdit1"
        '
        'minetraGridControl1
        '
        Me.minetraGridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.minetraGridControl1.Location = New System.Drawing.Point(0, 116)
        Me.minetraGridControl1.MainView = Me.minetraGridView1
        Me.minetraGridControl1.Name = "minetraGridControl1"
        Me.minetraGridControl1.Size = New System.Drawing.Size(774, 401)
        Me.minetraGridControl1.TabIndex = 7
        Me.minetraGridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.minetraGridView1})
        '
        'minetraGridView1
        '
        Me.minetraGridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gcItem, Me.GridColumn1, Me.GridColumn2, Me.GridColumn3, Me.colBiblioteca, Me.colEstante, Me.colCreadoPor, Me.colEstanteMétodo, Me.colEstanteTipo, Me.colTotal, Me.colTotalLibros, Me.colDescripcion})
        Me.minetraGridView1.GridControl = Me.minetraGridControl1
        Me.minetraGridView1.GroupPanelText = "Arrastre una columna para agruparla"
        Me.minetraGridView1.GroupSummary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Total Iva", Me.colEstanteTipo, "")})
        Me.minetraGridView1.Name = "minetraGridView1"
        Me.minetraGridView1.OptionsView.ShowFooter = True
        '
        'gcItem
        '
        Me.gcItem.Caption = "Serie"
        Me.gcItem.FieldName = "ComprobanteBookId"
        Me.gcItem.Name = "gcItem"
        Me.gcItem.OptionsColumn.AllowEdit = False
        Me.gcItem.OptionsColumn.AllowFocus = False
        Me.gcItem.OptionsColumn.ReadOnly = True
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "FolioNumber"
        Me.GridColumn1.FieldName = "FolioNumber"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.OptionsColumn.AllowEdit = False
        Me.GridColumn1.OptionsColumn.AllowFocus = False
        Me.GridColumn1.OptionsColumn.ReadOnly = True
        Me.GridColumn1.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "FolioNumber", "{0}")})
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 0
        '
        'GridColumn2
        '
        Me.GridColumn2.Caption = "Folio"
        Me.GridColumn2.FieldName = "FolioSeries"
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.OptionsColumn.AllowEdit = False
        Me.GridColumn2.OptionsColumn.AllowFocus = False
        Me.GridColumn2.OptionsColumn.ReadOnly = True
        Me.GridColumn2.Visible = True
        Me.GridColumn2.VisibleIndex = 1
        '
        'GridColumn3
        '
        Me.GridColumn3.Caption = "Fecha Factura"
        Me.GridColumn3.FieldName = "FechaFactura"
        Me.GridColumn3.Name = "GridColumn3"
        Me.GridColumn3.OptionsColumn.AllowEdit = False
        Me.GridColumn3.OptionsColumn.AllowFocus = False
        Me.GridColumn3.OptionsColumn.ReadOnly = True
        Me.GridColumn3.Visible = True
        Me.GridColumn3.VisibleIndex = 2
        '
        'colBiblioteca
        '
        Me.colBiblioteca.Caption = "UUID"
        Me.colBiblioteca.DisplayFormat.FormatString = "{0:#,##0.00}"
        Me.colBiblioteca.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colBiblioteca.FieldName = "BiblioId"
        Me.colBiblioteca.Name = "colBiblioteca"
        Me.colBiblioteca.OptionsColumn.AllowEdit = False
        Me.colBiblioteca.OptionsColumn.AllowFocus = False
        Me.colBiblioteca.OptionsColumn.ReadOnly = True
        Me.colBiblioteca.Visible = True
        Me.colBiblioteca.VisibleIndex = 3
        '
        'colEstante
        '
        Me.colEstante.Caption = "Cliente"
        Me.colEstante.FieldName = "ClienteNombre"
        Me.colEstante.Name = "colEstante"
        Me.colEstante.OptionsColumn.AllowEdit = False
        Me.colEstante.OptionsColumn.AllowFocus = False
        Me.colEstante.OptionsColumn.ReadOnly = True
        Me.colEstante.Visible = True
        Me.colEstante.VisibleIndex = 4
        '
        'colCreadoPor
        '
        Me.colCreadoPor.Caption = "Creador"
        Me.colCreadoPor.FieldName = "UsuarioCaptura"
        Me.colCreadoPor.Name = "colCreadoPor"
        Me.colCreadoPor.OptionsColumn.AllowEdit = False
        Me.colCreadoPor.OptionsColumn.AllowFocus = False
        Me.colCreadoPor.OptionsColumn.ReadOnly = True
        Me.colCreadoPor.Visible = True
        Me.colCreadoPor.VisibleIndex = 5
        '
        'colEstanteMétodo
        '
        Me.colEstanteMétodo.Caption = "Subtotal"
        Me.colEstanteMétodo.DisplayFormat.FormatString = "c2"
        Me.colEstanteMétodo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.colEstanteMétodo.FieldName = "SubTotal"
        Me.colEstanteMétodo.Name = "colEstanteMétodo"
        Me.colEstanteMétodo.OptionsColumn.AllowEdit = False
        Me.colEstanteMétodo.OptionsColumn.AllowFocus = False
        Me.colEstanteMétodo.OptionsColumn.ReadOnly = True
        Me.colEstanteMétodo.Visible = True
        Me.colEstanteMétodo.VisibleIndex = 6
        '
        'colEstanteTipo
        '
        Me.colEstanteTipo.Caption = "Total Iva"
        Me.colEstanteTipo.DisplayFormat.FormatString = "c2"
        Me.colEstanteTipo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.colEstanteTipo.FieldName = "Total Iva"
        Me.colEstanteTipo.Name = "colEstanteTipo"
        Me.colEstanteTipo.OptionsColumn.AllowEdit = False
        Me.colEstanteTipo.OptionsColumn.AllowFocus = False
        Me.colEstanteTipo.OptionsColumn.ReadOnly = True
        Me.colEstanteTipo.Visible = True
        Me.colEstanteTipo.VisibleIndex = 7
        '
        'colTotal
        '
        Me.colTotal.Caption = "Total"
        Me.colTotal.DisplayFormat.FormatString = "c2"
        Me.colTotal.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.colTotal.FieldName = "Total"
        Me.colTotal.Name = "colTotal"
        Me.colTotal.OptionsColumn.AllowEdit = False
        Me.colTotal.OptionsColumn.AllowFocus = False
        Me.colTotal.OptionsColumn.ReadOnly = True
        Me.colTotal.Visible = True
        Me.colTotal.VisibleIndex = 8
        '
        'colTotalLibros
        '
        Me.colTotalLibros.Caption = "Moneda"
        Me.colTotalLibros.FieldName = "EsCancelado"
        Me.colTotalLibros.Name = "colTotalLibros"
        Me.colTotalLibros.OptionsColumn.AllowEdit = False
        Me.colTotalLibros.OptionsColumn.AllowFocus = False
        Me.colTotalLibros.OptionsColumn.ReadOnly = True
        Me.colTotalLibros.Visible = True
        Me.colTotalLibros.VisibleIndex = 9
        '
        'colDescripcion
        '
        Me.colDescripcion.Caption = "Estado"
        Me.colDescripcion.FieldName = "EstadoDescripcion"
        Me.colDescripcion.Name = "colDescripcion"
        Me.colDescripcion.OptionsColumn.AllowEdit = False
        Me.colDescripcion.OptionsColumn.AllowFocus = False
        Me.colDescripcion.OptionsColumn.ReadOnly = True
        '
        'minetraProgress
        '
        Me.minetraProgress.Location = New System.Drawing.Point(319, 214)
        Me.minetraProgress.MaxValue = 100
        Me.minetraProgress.MinValue = 0
        Me.minetraProgress.Name = "minetraProgress"
        Me.minetraProgress.ShowPorcentage = False
        Me.minetraProgress.Size = New System.Drawing.Size(150, 150)
        Me.minetraProgress.Step = 0
        Me.minetraProgress.TabIndex = 8
        Me.minetraProgress.Value = 0
        Me.minetraProgress.Visible = False
        '
        'defaultLookAndFeel1
        '
        Me.defaultLookAndFeel1.LookAndFeel.SkinName = "The Asphalt World"
        '
        'xFEC660010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(774, 544)
        Me.Controls.Add(Me.minetraGridControl1)
        Me.Controls.Add(Me.minetraProgress)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "xFEC660010"
        Me.Controls.SetChildIndex(Me.barDockControlTop, 0)
        Me.Controls.SetChildIndex(Me.barDockControlBottom, 0)
        Me.Controls.SetChildIndex(Me.barDockControlRight, 0)
        Me.Controls.SetChildIndex(Me.barDockControlLeft, 0)
        Me.Controls.SetChildIndex(Me.StatusMinetraXtraStatusBar, 0)
        Me.Controls.SetChildIndex(Me.minetraProgress, 0)
        Me.Controls.SetChildIndex(Me.minetraGridControl1, 0)
        CType(Me.barMainMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.minetraSpinEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.minetraComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinetraImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinetraImageList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.minetraTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.minetraGridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.minetraGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents barMainMenu As XtraBars.BarManager
    Friend WithEvents bar3 As XtraBars.Bar
    Friend WithEvents barStaticItem3 As XtraBars.BarStaticItem
    Friend WithEvents Bar1 As XtraBars.Bar
    Friend WithEvents btn_Exportar As XtraBars.BarLargeButtonItem
    Friend WithEvents btn_Timbrar As XtraBars.BarLargeButtonItem
    Friend WithEvents barLargeButtonItem1 As XtraBars.BarLargeButtonItem
    Friend WithEvents bar2 As XtraBars.Bar
    Friend WithEvents barEditItem2 As XtraBars.BarEditItem
    Friend WithEvents minetraSpinEdit1 As XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents barEditItem1 As XtraBars.BarEditItem
    Friend WithEvents minetraComboBox1 As XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents btn_Filter As XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As XtraBars.BarDockControl
    Friend WithEvents MinetraImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents barStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents btnAgregar As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents MinetraImageList As DevExpress.Utils.ImageCollection
    Friend WithEvents minetraTextEdit1 As XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents minetraGridControl1 As XtraGrid.GridControl
    Friend WithEvents minetraGridView1 As XtraGrid.Views.Grid.GridView
    Friend WithEvents gcItem As XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn1 As XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn2 As XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn3 As XtraGrid.Columns.GridColumn
    Friend WithEvents colBiblioteca As XtraGrid.Columns.GridColumn
    Friend WithEvents colEstante As XtraGrid.Columns.GridColumn
    Friend WithEvents colCreadoPor As XtraGrid.Columns.GridColumn
    Friend WithEvents colEstanteMétodo As XtraGrid.Columns.GridColumn
    Friend WithEvents colEstanteTipo As XtraGrid.Columns.GridColumn
    Friend WithEvents colTotal As XtraGrid.Columns.GridColumn
    Friend WithEvents colTotalLibros As XtraGrid.Columns.GridColumn
    Friend WithEvents colDescripcion As XtraGrid.Columns.GridColumn
    Friend WithEvents btn_XML As XtraBars.BarLargeButtonItem
    Friend WithEvents minetraProgress As XtraProgressControl
    Friend WithEvents btn_ReImprimir As XtraBars.BarLargeButtonItem
    Friend WithEvents Btn_Buscar As XtraBars.BarButtonItem
    Friend WithEvents defaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents btn_UUID As XtraBars.BarLargeButtonItem
    Friend WithEvents btn_Impresion As XtraBars.BarLargeButtonItem
End Class
