<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC650010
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC650010))
        Me.grdOrigen = New DevExpress.XtraGrid.GridControl()
        Me.grdOrigenView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.grdOrigenViewGridColumn6 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grdOrigenViewGridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grdOrigenViewGridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grdOrigenViewGridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grdOrigenViewGridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grdOrigenViewGridColumn5 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grdOrigenViewGridColumn8 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grdOrigenViewGridColumn7 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.btnCargarArchivos = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnIniciarServicio = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnDetenerServicio = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.barveciones = New DevExpress.XtraBars.BarStaticItem()
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl()
        Me.imageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.txtRutaEntrada = New DevExpress.XtraEditors.TextEdit()
        Me.txtRutaSalida = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        CType(Me.grdOrigen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdOrigenView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.txtRutaEntrada.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRutaSalida.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusMinetraXtraStatusBar
        '
        Me.StatusMinetraXtraStatusBar.Location = New System.Drawing.Point(0, 488)
        Me.StatusMinetraXtraStatusBar.Version = p.a(-2138131640)
        '
        'grdOrigen
        '
        Me.grdOrigen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdOrigen.Location = New System.Drawing.Point(0, 130)
        Me.grdOrigen.MainView = Me.grdOrigenView
        Me.grdOrigen.Name = p.a(-2138079799)
        Me.grdOrigen.Size = New System.Drawing.Size(774, 358)
        Me.grdOrigen.TabIndex = 6
        Me.grdOrigen.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grdOrigenView})
        '
        'grdOrigenView
        '
        Me.grdOrigenView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.grdOrigenViewGridColumn6, Me.grdOrigenViewGridColumn1, Me.grdOrigenViewGridColumn2, Me.grdOrigenViewGridColumn3, Me.grdOrigenViewGridColumn4, Me.grdOrigenViewGridColumn5, Me.grdOrigenViewGridColumn8, Me.grdOrigenViewGridColumn7})
        Me.grdOrigenView.GridControl = Me.grdOrigen
        Me.grdOrigenView.Name = p.a(-2138075439)
        Me.grdOrigenView.OptionsView.ShowGroupPanel = False
        '
        'grdOrigenViewGridColumn6
        '
        Me.grdOrigenViewGridColumn6.Caption = p.a(-2138073548)
        Me.grdOrigenViewGridColumn6.FieldName = p.a(-2138082867)
        Me.grdOrigenViewGridColumn6.Name = p.a(-2138074444)
        Me.grdOrigenViewGridColumn6.OptionsColumn.AllowEdit = False
        Me.grdOrigenViewGridColumn6.OptionsColumn.ReadOnly = True
        '
        'grdOrigenViewGridColumn1
        '
        Me.grdOrigenViewGridColumn1.Caption = p.a(-2138239141)
        Me.grdOrigenViewGridColumn1.FieldName = p.a(-2138239141)
        Me.grdOrigenViewGridColumn1.Name = p.a(-2138239191)
        Me.grdOrigenViewGridColumn1.OptionsColumn.AllowEdit = False
        Me.grdOrigenViewGridColumn1.OptionsColumn.ReadOnly = True
        Me.grdOrigenViewGridColumn1.Visible = True
        Me.grdOrigenViewGridColumn1.VisibleIndex = 0
        Me.grdOrigenViewGridColumn1.Width = 281
        '
        'grdOrigenViewGridColumn2
        '
        Me.grdOrigenViewGridColumn2.Caption = p.a(-2138081520)
        Me.grdOrigenViewGridColumn2.FieldName = p.a(-2138081520)
        Me.grdOrigenViewGridColumn2.Name = p.a(-2138239231)
        Me.grdOrigenViewGridColumn2.Visible = True
        Me.grdOrigenViewGridColumn2.VisibleIndex = 1
        '
        'grdOrigenViewGridColumn3
        '
        Me.grdOrigenViewGridColumn3.Caption = p.a(-2138239212)
        Me.grdOrigenViewGridColumn3.DisplayFormat.FormatString = p.a(-2138103966)
        Me.grdOrigenViewGridColumn3.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.grdOrigenViewGridColumn3.FieldName = p.a(-2138079669)
        Me.grdOrigenViewGridColumn3.Name = p.a(-2138170264)
        Me.grdOrigenViewGridColumn3.OptionsColumn.AllowEdit = False
        Me.grdOrigenViewGridColumn3.OptionsColumn.ReadOnly = True
        Me.grdOrigenViewGridColumn3.Visible = True
        Me.grdOrigenViewGridColumn3.VisibleIndex = 2
        Me.grdOrigenViewGridColumn3.Width = 70
        '
        'grdOrigenViewGridColumn4
        '
        Me.grdOrigenViewGridColumn4.Caption = p.a(-2138239001)
        Me.grdOrigenViewGridColumn4.FieldName = p.a(-2138239001)
        Me.grdOrigenViewGridColumn4.Name = p.a(-2138238988)
        Me.grdOrigenViewGridColumn4.OptionsColumn.AllowEdit = False
        Me.grdOrigenViewGridColumn4.OptionsColumn.ReadOnly = True
        Me.grdOrigenViewGridColumn4.Visible = True
        Me.grdOrigenViewGridColumn4.VisibleIndex = 3
        Me.grdOrigenViewGridColumn4.Width = 86
        '
        'grdOrigenViewGridColumn5
        '
        Me.grdOrigenViewGridColumn5.Caption = p.a(-2138148937)
        Me.grdOrigenViewGridColumn5.FieldName = p.a(-2138148937)
        Me.grdOrigenViewGridColumn5.Name = p.a(-2138239025)
        Me.grdOrigenViewGridColumn5.OptionsColumn.AllowEdit = False
        Me.grdOrigenViewGridColumn5.OptionsColumn.ReadOnly = True
        Me.grdOrigenViewGridColumn5.Visible = True
        Me.grdOrigenViewGridColumn5.VisibleIndex = 4
        Me.grdOrigenViewGridColumn5.Width = 86
        '
        'grdOrigenViewGridColumn8
        '
        Me.grdOrigenViewGridColumn8.Caption = p.a(-2138239069)
        Me.grdOrigenViewGridColumn8.FieldName = p.a(-2138239069)
        Me.grdOrigenViewGridColumn8.Name = p.a(-2138239055)
        Me.grdOrigenViewGridColumn8.OptionsColumn.AllowEdit = False
        Me.grdOrigenViewGridColumn8.OptionsColumn.ReadOnly = True
        Me.grdOrigenViewGridColumn8.Visible = True
        Me.grdOrigenViewGridColumn8.VisibleIndex = 5
        Me.grdOrigenViewGridColumn8.Width = 86
        '
        'grdOrigenViewGridColumn7
        '
        Me.grdOrigenViewGridColumn7.Caption = p.a(-2138047942)
        Me.grdOrigenViewGridColumn7.FieldName = p.a(-2138047942)
        Me.grdOrigenViewGridColumn7.Name = p.a(-2138239095)
        Me.grdOrigenViewGridColumn7.OptionsColumn.AllowEdit = False
        Me.grdOrigenViewGridColumn7.OptionsColumn.ReadOnly = True
        Me.grdOrigenViewGridColumn7.Visible = True
        Me.grdOrigenViewGridColumn7.VisibleIndex = 6
        Me.grdOrigenViewGridColumn7.Width = 54
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1, Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.BarDockControl1)
        Me.BarManager1.DockControls.Add(Me.BarDockControl2)
        Me.BarManager1.DockControls.Add(Me.BarDockControl3)
        Me.BarManager1.DockControls.Add(Me.BarDockControl4)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.btnCargarArchivos, Me.btnIniciarServicio, Me.btnDetenerServicio, Me.barveciones})
        Me.BarManager1.LargeImages = Me.imageCollection1
        Me.BarManager1.MaxItemId = 4
        Me.BarManager1.StatusBar = Me.Bar2
        '
        'Bar1
        '
        Me.Bar1.BarName = p.a(-2138147376)
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnCargarArchivos), New DevExpress.XtraBars.LinkPersistInfo(Me.btnIniciarServicio), New DevExpress.XtraBars.LinkPersistInfo(Me.btnDetenerServicio)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = p.a(-2138147376)
        '
        'btnCargarArchivos
        '
        Me.btnCargarArchivos.Caption = p.a(-2138104929)
        Me.btnCargarArchivos.Id = 0
        Me.btnCargarArchivos.LargeImageIndex = 0
        Me.btnCargarArchivos.Name = p.a(-2138239073)
        '
        'btnIniciarServicio
        '
        Me.btnIniciarServicio.Caption = p.a(-2138144371)
        Me.btnIniciarServicio.Id = 1
        Me.btnIniciarServicio.LargeImageIndex = 1
        Me.btnIniciarServicio.Name = p.a(-2138240911)
        '
        'btnDetenerServicio
        '
        Me.btnDetenerServicio.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.btnDetenerServicio.Caption = p.a(-2138154919)
        Me.btnDetenerServicio.Id = 2
        Me.btnDetenerServicio.LargeImageIndex = 2
        Me.btnDetenerServicio.Name = p.a(-2138240957)
        '
        'Bar2
        '
        Me.Bar2.BarName = p.a(-2138153955)
        Me.Bar2.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.barveciones)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = p.a(-2138153955)
        '
        'barveciones
        '
        Me.barveciones.Caption = p.a(-2138240941)
        Me.barveciones.Id = 3
        Me.barveciones.Name = p.a(-2138240986)
        Me.barveciones.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl1.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl1.Size = New System.Drawing.Size(774, 63)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 515)
        Me.BarDockControl2.Size = New System.Drawing.Size(774, 29)
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl3.Location = New System.Drawing.Point(0, 63)
        Me.BarDockControl3.Size = New System.Drawing.Size(0, 452)
        '
        'BarDockControl4
        '
        Me.BarDockControl4.CausesValidation = False
        Me.BarDockControl4.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl4.Location = New System.Drawing.Point(774, 63)
        Me.BarDockControl4.Size = New System.Drawing.Size(0, 452)
        '
        'imageCollection1
        '
        Me.imageCollection1.ImageSize = New System.Drawing.Size(32, 32)
        Me.imageCollection1.ImageStream = CType(resources.GetObject(p.a(-2138118979)), DevExpress.Utils.ImageCollectionStreamer)
        Me.imageCollection1.Images.SetKeyName(0, p.a(-2138118683))
        Me.imageCollection1.Images.SetKeyName(1, p.a(-2138240968))
        Me.imageCollection1.Images.SetKeyName(2, p.a(-2138135225))
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.txtRutaEntrada)
        Me.PanelControl1.Controls.Add(Me.txtRutaSalida)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(0, 63)
        Me.PanelControl1.Name = p.a(-2138086616)
        Me.PanelControl1.Size = New System.Drawing.Size(774, 67)
        Me.PanelControl1.TabIndex = 15
        '
        'txtRutaEntrada
        '
        Me.txtRutaEntrada.Enabled = False
        Me.txtRutaEntrada.Location = New System.Drawing.Point(120, 32)
        Me.txtRutaEntrada.MenuManager = Me.BarManager1
        Me.txtRutaEntrada.Name = p.a(-2138240998)
        Me.txtRutaEntrada.Size = New System.Drawing.Size(552, 20)
        Me.txtRutaEntrada.TabIndex = 3
        Me.txtRutaEntrada.TabStop = False
        Me.txtRutaEntrada.ToolTip = p.a(-2138240790)
        '
        'txtRutaSalida
        '
        Me.txtRutaSalida.Enabled = False
        Me.txtRutaSalida.Location = New System.Drawing.Point(120, 9)
        Me.txtRutaSalida.MenuManager = Me.BarManager1
        Me.txtRutaSalida.Name = p.a(-2138240802)
        Me.txtRutaSalida.Size = New System.Drawing.Size(552, 20)
        Me.txtRutaSalida.TabIndex = 2
        Me.txtRutaSalida.TabStop = False
        Me.txtRutaSalida.ToolTip = p.a(-2138240847)
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(12, 35)
        Me.LabelControl1.Name = p.a(-2138078680)
        Me.LabelControl1.Size = New System.Drawing.Size(92, 13)
        Me.LabelControl1.TabIndex = 1
        Me.LabelControl1.Text = p.a(-2138240668)
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(12, 12)
        Me.LabelControl2.Name = p.a(-2138055560)
        Me.LabelControl2.Size = New System.Drawing.Size(102, 13)
        Me.LabelControl2.TabIndex = 0
        Me.LabelControl2.Text = p.a(-2138240704)
        '
        'DefaultLookAndFeel1
        '
        Me.DefaultLookAndFeel1.LookAndFeel.SkinName = p.a(-2138154581)
        '
        'xFEC650010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(774, 544)
        Me.Controls.Add(Me.grdOrigen)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.BarDockControl3)
        Me.Controls.Add(Me.BarDockControl4)
        Me.Controls.Add(Me.BarDockControl2)
        Me.Controls.Add(Me.BarDockControl1)
        Me.Name = p.a(-2138240673)
        Me.Controls.SetChildIndex(Me.BarDockControl1, 0)
        Me.Controls.SetChildIndex(Me.BarDockControl2, 0)
        Me.Controls.SetChildIndex(Me.BarDockControl4, 0)
        Me.Controls.SetChildIndex(Me.BarDockControl3, 0)
        Me.Controls.SetChildIndex(Me.StatusMinetraXtraStatusBar, 0)
        Me.Controls.SetChildIndex(Me.PanelControl1, 0)
        Me.Controls.SetChildIndex(Me.grdOrigen, 0)
        CType(Me.grdOrigen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdOrigenView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.txtRutaEntrada.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRutaSalida.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grdOrigen As DevExpress.XtraGrid.GridControl
    Friend WithEvents grdOrigenView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents grdOrigenViewGridColumn6 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grdOrigenViewGridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grdOrigenViewGridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grdOrigenViewGridColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grdOrigenViewGridColumn4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grdOrigenViewGridColumn5 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grdOrigenViewGridColumn8 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grdOrigenViewGridColumn7 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents btnCargarArchivos As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnIniciarServicio As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnDetenerServicio As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents barveciones As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents imageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtRutaEntrada As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtRutaSalida As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
End Class
