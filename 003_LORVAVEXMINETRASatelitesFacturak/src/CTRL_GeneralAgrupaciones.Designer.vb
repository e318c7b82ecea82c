Imports DevExpress.XtraEditors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CTRL_GeneralAgrupaciones
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim XyDiagram1 As DevExpress.XtraCharts.XYDiagram = New DevExpress.XtraCharts.XYDiagram()
        Dim PointSeriesLabel1 As DevExpress.XtraCharts.PointSeriesLabel = New DevExpress.XtraCharts.PointSeriesLabel()
        Dim PointOptions1 As DevExpress.XtraCharts.PointOptions = New DevExpress.XtraCharts.PointOptions()
        Dim PointOptions2 As DevExpress.XtraCharts.PointOptions = New DevExpress.XtraCharts.PointOptions()
        Dim LineSeriesView1 As DevExpress.XtraCharts.LineSeriesView = New DevExpress.XtraCharts.LineSeriesView()
        Me.PanelExt2 = New System.Windows.Forms.Panel()
        Me.chkTitulos = New DevExpress.XtraEditors.CheckEdit()
        Me.cmbPivotType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label7 = New DevExpress.XtraEditors.LabelControl()
        Me.chkTotales = New DevExpress.XtraEditors.CheckEdit()
        Me.chkGraficas = New DevExpress.XtraEditors.CheckEdit()
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.PivotGridControl1 = New DevExpress.XtraPivotGrid.PivotGridControl()
        Me.PivotGridField1 = New DevExpress.XtraPivotGrid.PivotGridField()
        Me.PivotGridField2 = New DevExpress.XtraPivotGrid.PivotGridField()
        Me.PivotGridField3 = New DevExpress.XtraPivotGrid.PivotGridField()
        Me.PivotGridField6 = New DevExpress.XtraPivotGrid.PivotGridField()
        Me.PivotGridField4 = New DevExpress.XtraPivotGrid.PivotGridField()
        Me.PivotGridField5 = New DevExpress.XtraPivotGrid.PivotGridField()
        Me.PivotGridField7 = New DevExpress.XtraPivotGrid.PivotGridField()
        Me.PivotGridField8 = New DevExpress.XtraPivotGrid.PivotGridField()
        Me.PivotGridField9 = New DevExpress.XtraPivotGrid.PivotGridField()
        Me.chartcontrol1 = New DevExpress.XtraCharts.ChartControl()
        Me.PanelExt2.SuspendLayout()
        CType(Me.chkTitulos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbPivotType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTotales.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGraficas.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        CType(Me.PivotGridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chartcontrol1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(XyDiagram1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(PointSeriesLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LineSeriesView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelExt2
        '
        Me.PanelExt2.Controls.Add(Me.chkTitulos)
        Me.PanelExt2.Controls.Add(Me.cmbPivotType)
        Me.PanelExt2.Controls.Add(Me.Label7)
        Me.PanelExt2.Controls.Add(Me.chkTotales)
        Me.PanelExt2.Controls.Add(Me.chkGraficas)
        Me.PanelExt2.Location = New System.Drawing.Point(3, 3)
        Me.PanelExt2.Name = "Panel1"
        Me.PanelExt2.Size = New System.Drawing.Size(774, 33)
        Me.PanelExt2.TabIndex = 22
        Me.PanelExt2.Visible = False
        '
        'chkTitulos
        '
        Me.chkTitulos.Location = New System.Drawing.Point(580, 8)
        Me.chkTitulos.Name = "chkTitulos"
        Me.chkTitulos.Properties.AutoWidth = True
        Me.chkTitulos.Properties.Caption = "Ocultar Titulos"
        Me.chkTitulos.Size = New System.Drawing.Size(124, 19)
        Me.chkTitulos.TabIndex = 20
        Me.chkTitulos.ToolTip = "Muestra u oculta los titulos de las filas y columnas"
        '
        'cmbPivotType
        '
        Me.cmbPivotType.EditValue = "Foxtrot"
        Me.cmbPivotType.Location = New System.Drawing.Point(96, 7)
        Me.cmbPivotType.Name = "cmbPivotType"
        Me.cmbPivotType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbPivotType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbPivotType.Size = New System.Drawing.Size(154, 20)
        Me.cmbPivotType.TabIndex = 15
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(14, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(76, 13)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Tipo de Grafica"
        '
        'chkTotales
        '
        Me.chkTotales.EditValue = True
        Me.chkTotales.Location = New System.Drawing.Point(338, 8)
        Me.chkTotales.Name = "chkTotales"
        Me.chkTotales.Properties.AutoWidth = True
        Me.chkTotales.Properties.Caption = "Ocultar Totales"
        Me.chkTotales.Size = New System.Drawing.Size(88, 19)
        Me.chkTotales.TabIndex = 18
        Me.chkTotales.ToolTip = "Muestra u oculta las filas y columnas de total general"
        '
        'chkGraficas
        '
        Me.chkGraficas.EditValue = True
        Me.chkGraficas.Location = New System.Drawing.Point(447, 8)
        Me.chkGraficas.Name = "chkGraficas"
        Me.chkGraficas.Properties.AutoWidth = True
        Me.chkGraficas.Properties.Caption = "Ocultar etiquetas"
        Me.chkGraficas.Size = New System.Drawing.Size(108, 19)
        Me.chkGraficas.TabIndex = 16
        Me.chkGraficas.ToolTip = "Muestra u oculta las fechas de los renglones"
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainerControl1.Collapsed = True
        Me.SplitContainerControl1.CollapsePanel = DevExpress.XtraEditors.SplitCollapsePanel.Panel2
        Me.SplitContainerControl1.Horizontal = False
        Me.SplitContainerControl1.Location = New System.Drawing.Point(2, 36)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        '
        'SplitContainerControl1.Panel1
        '
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.PivotGridControl1)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        '
        'SplitContainerControl1.Panel2
        '
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.chartcontrol1)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(780, 319)
        Me.SplitContainerControl1.SplitterPosition = 239
        Me.SplitContainerControl1.TabIndex = 23
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'PivotGridControl1
        '
        Me.PivotGridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PivotGridControl1.Fields.AddRange(New DevExpress.XtraPivotGrid.PivotGridField() {Me.PivotGridField1, Me.PivotGridField2, Me.PivotGridField3, Me.PivotGridField6, Me.PivotGridField4, Me.PivotGridField5, Me.PivotGridField7, Me.PivotGridField8, Me.PivotGridField9})
        Me.PivotGridControl1.Location = New System.Drawing.Point(0, 0)
        Me.PivotGridControl1.Name = "pivot"
        Me.PivotGridControl1.OptionsPrint.PrintColumnHeaders = DevExpress.Utils.DefaultBoolean.[True]
        Me.PivotGridControl1.OptionsPrint.PrintDataHeaders = DevExpress.Utils.DefaultBoolean.[True]
        Me.PivotGridControl1.OptionsPrint.PrintFilterHeaders = DevExpress.Utils.DefaultBoolean.[True]
        Me.PivotGridControl1.OptionsPrint.PrintHorzLines = DevExpress.Utils.DefaultBoolean.[True]
        Me.PivotGridControl1.OptionsPrint.PrintRowHeaders = DevExpress.Utils.DefaultBoolean.[True]
        Me.PivotGridControl1.Size = New System.Drawing.Size(780, 314)
        Me.PivotGridControl1.TabIndex = 0
        '
        'PivotGridField1
        '
        Me.PivotGridField1.Area = DevExpress.XtraPivotGrid.PivotArea.ColumnArea
        Me.PivotGridField1.AreaIndex = 0
        Me.PivotGridField1.Caption = "Tipo Agrupacion"
        Me.PivotGridField1.FieldName = "Tipo Agrupacion"
        Me.PivotGridField1.Name = "PivotGridField1"
        '
        'PivotGridField2
        '
        Me.PivotGridField2.Area = DevExpress.XtraPivotGrid.PivotArea.RowArea
        Me.PivotGridField2.AreaIndex = 0
        Me.PivotGridField2.Caption = "Status"
        Me.PivotGridField2.FieldName = "Status"
        Me.PivotGridField2.Name = "PivotGridField2"
        '
        'PivotGridField3
        '
        Me.PivotGridField3.Area = DevExpress.XtraPivotGrid.PivotArea.RowArea
        Me.PivotGridField3.AreaIndex = 1
        Me.PivotGridField3.Caption = "Agrupacion"
        Me.PivotGridField3.FieldName = "Agrupacion"
        Me.PivotGridField3.Name = "PivotGridField3"
        '
        'PivotGridField6
        '
        Me.PivotGridField6.Area = DevExpress.XtraPivotGrid.PivotArea.DataArea
        Me.PivotGridField6.AreaIndex = 1
        Me.PivotGridField6.Caption = "Total"
        Me.PivotGridField6.CellFormat.FormatString = "$###,###,###,##0.00"
        Me.PivotGridField6.CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.PivotGridField6.FieldName = "Total"
        Me.PivotGridField6.Name = "PivotGridField6"
        '
        'PivotGridField4
        '
        Me.PivotGridField4.Area = DevExpress.XtraPivotGrid.PivotArea.DataArea
        Me.PivotGridField4.AreaIndex = 0
        Me.PivotGridField4.Caption = "Mes"
        Me.PivotGridField4.FieldName = "Mes"
        Me.PivotGridField4.Name = "PivotGridField4"
        '
        'PivotGridField5
        '
        Me.PivotGridField5.Area = DevExpress.XtraPivotGrid.PivotArea.RowArea
        Me.PivotGridField5.AreaIndex = 2
        Me.PivotGridField5.Caption = "Año"
        Me.PivotGridField5.FieldName = "Año"
        Me.PivotGridField5.Name = "PivotGridField5"
        '
        'PivotGridField7
        '
        Me.PivotGridField7.AreaIndex = 0
        Me.PivotGridField7.Caption = "Numero"
        Me.PivotGridField7.CellFormat.FormatString = "$###,###,###,##0.00"
        Me.PivotGridField7.CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.PivotGridField7.FieldName = "Total"
        Me.PivotGridField7.Name = "PivotGridField7"
        '
        'PivotGridField8
        '
        Me.PivotGridField8.AreaIndex = 1
        Me.PivotGridField8.Caption = "Cantidad"
        Me.PivotGridField8.CellFormat.FormatString = "$###,###,###,##0.00"
        Me.PivotGridField8.CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.PivotGridField8.FieldName = "Cantidad"
        Me.PivotGridField8.Name = "PivotGridField8"
        '
        'PivotGridField9
        '
        Me.PivotGridField9.Area = DevExpress.XtraPivotGrid.PivotArea.RowArea
        Me.PivotGridField9.AreaIndex = 3
        Me.PivotGridField9.Caption = "Cantidad de complementos"
        Me.PivotGridField9.FieldName = "Cantidad de complementos"
        Me.PivotGridField9.Name = "PivotGridField9"
        Me.PivotGridField9.Visible = False
        '
        'chartcontrol1
        '
        Me.chartcontrol1.DataSource = Me.PivotGridControl1
        XyDiagram1.AxisX.Label.Staggered = True
        XyDiagram1.AxisX.Range.ScrollingRange.SideMarginsEnabled = True
        XyDiagram1.AxisX.Range.SideMarginsEnabled = True
        XyDiagram1.AxisX.Title.Text = "Agrupaciones"
        XyDiagram1.AxisX.VisibleInPanesSerializable = "-1"
        XyDiagram1.AxisY.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Currency
        XyDiagram1.AxisY.Range.ScrollingRange.SideMarginsEnabled = True
        XyDiagram1.AxisY.Range.SideMarginsEnabled = True
        XyDiagram1.AxisY.Title.Text = "Importes"
        XyDiagram1.AxisY.VisibleInPanesSerializable = "-1"
        Me.chartcontrol1.Diagram = XyDiagram1
        Me.chartcontrol1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chartcontrol1.Legend.MaxHorizontalPercentage = 30.0R
        Me.chartcontrol1.Location = New System.Drawing.Point(0, 0)
        Me.chartcontrol1.Name = "chartcontrol1"
        Me.chartcontrol1.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        Me.chartcontrol1.SeriesTemplate.ArgumentScaleType = DevExpress.XtraCharts.ScaleType.Qualitative
        Me.chartcontrol1.SeriesTemplate.CrosshairLabelPattern = ""
        PointSeriesLabel1.LineVisible = True
        PointOptions1.ValueNumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Currency
        PointSeriesLabel1.PointOptions = PointOptions1
        Me.chartcontrol1.SeriesTemplate.Label = PointSeriesLabel1
        Me.chartcontrol1.SeriesTemplate.LabelsVisibility = DevExpress.Utils.DefaultBoolean.[False]
        PointOptions2.ValueNumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Currency
        Me.chartcontrol1.SeriesTemplate.LegendPointOptions = PointOptions2
        Me.chartcontrol1.SeriesTemplate.SynchronizePointOptions = False
        Me.chartcontrol1.SeriesTemplate.ValueDataMembersSerializable = ""
        Me.chartcontrol1.SeriesTemplate.View = LineSeriesView1
        Me.chartcontrol1.Size = New System.Drawing.Size(0, 0)
        Me.chartcontrol1.TabIndex = 4
        '
        'CTRL_GeneralAgrupaciones
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.Controls.Add(Me.SplitContainerControl1)
        Me.Controls.Add(Me.PanelExt2)
        Me.Name = "CTRL_GeneralAgrupaciones"
        Me.Size = New System.Drawing.Size(785, 358)
        Me.PanelExt2.ResumeLayout(False)
        Me.PanelExt2.PerformLayout()
        CType(Me.chkTitulos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbPivotType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTotales.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGraficas.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        CType(Me.PivotGridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(XyDiagram1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(PointSeriesLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LineSeriesView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chartcontrol1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelExt2 As System.Windows.Forms.Panel
    Private WithEvents chkTitulos As DevExpress.XtraEditors.CheckEdit
    Private WithEvents cmbPivotType As DevExpress.XtraEditors.ComboBoxEdit
    Private WithEvents Label7 As DevExpress.XtraEditors.LabelControl
    Private WithEvents chkTotales As DevExpress.XtraEditors.CheckEdit
    Private WithEvents chkGraficas As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents SplitContainerControl1 As Global.DevExpress.XtraEditors.SplitContainerControl
    Private WithEvents PivotGridControl1 As Global.DevExpress.XtraPivotGrid.PivotGridControl
    Friend WithEvents PivotGridField1 As Global.DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents PivotGridField2 As Global.DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents PivotGridField3 As Global.DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents PivotGridField4 As Global.DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents PivotGridField5 As Global.DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents PivotGridField6 As Global.DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents PivotGridField7 As Global.DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents PivotGridField8 As Global.DevExpress.XtraPivotGrid.PivotGridField
    Private WithEvents chartcontrol1 As Global.DevExpress.XtraCharts.ChartControl
    Friend WithEvents PivotGridField9 As DevExpress.XtraPivotGrid.PivotGridField
End Class
