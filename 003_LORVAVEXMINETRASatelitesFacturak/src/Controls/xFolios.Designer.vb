Namespace Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFolios
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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
        Dim GridLevelNode2 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.dccLibera = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dccNumAprobacion = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dccAnoAprobacion = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dccIdSerie = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.dccIdFolios = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dccLlave = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dccFolInicio = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dccFolFinal = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dccSerial = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.dccPArchivo = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridControl1
        '
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        GridLevelNode2.LevelTemplate = Me.GridView1
        GridLevelNode2.RelationName = "FoliosDetalle"
        Me.GridControl1.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode2})
        Me.GridControl1.Location = New System.Drawing.Point(0, 0)
        Me.GridControl1.MainView = Me.GridView2
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(692, 287)
        Me.GridControl1.TabIndex = 1
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1, Me.GridView2})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.dccLibera, Me.dccNumAprobacion, Me.dccAnoAprobacion, Me.dccIdSerie})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        '
        'dccLibera
        '
        Me.dccLibera.Caption = "Liberada"
        Me.dccLibera.FieldName = "Libero"
        Me.dccLibera.Name = "dccLibera"
        Me.dccLibera.OptionsColumn.AllowEdit = False
        Me.dccLibera.OptionsColumn.ReadOnly = True
        Me.dccLibera.Visible = True
        Me.dccLibera.VisibleIndex = 0
        '
        'dccNumAprobacion
        '
        Me.dccNumAprobacion.Caption = "Número de Aprobación"
        Me.dccNumAprobacion.FieldName = "NumeroAprobacion"
        Me.dccNumAprobacion.Name = "dccNumAprobacion"
        Me.dccNumAprobacion.OptionsColumn.AllowEdit = False
        Me.dccNumAprobacion.OptionsColumn.ReadOnly = True
        Me.dccNumAprobacion.Visible = True
        Me.dccNumAprobacion.VisibleIndex = 1
        '
        'dccAnoAprobacion
        '
        Me.dccAnoAprobacion.Caption = "Año de Aprobación"
        Me.dccAnoAprobacion.FieldName = "AnoAprobacion"
        Me.dccAnoAprobacion.Name = "dccAnoAprobacion"
        Me.dccAnoAprobacion.OptionsColumn.AllowEdit = False
        Me.dccAnoAprobacion.OptionsColumn.ReadOnly = True
        Me.dccAnoAprobacion.Visible = True
        Me.dccAnoAprobacion.VisibleIndex = 2
        '
        'dccIdSerie
        '
        Me.dccIdSerie.Caption = "Serie"
        Me.dccIdSerie.FieldName = "IdSerie"
        Me.dccIdSerie.Name = "dccIdSerie"
        Me.dccIdSerie.OptionsColumn.AllowEdit = False
        Me.dccIdSerie.OptionsColumn.ReadOnly = True
        Me.dccIdSerie.Visible = True
        Me.dccIdSerie.VisibleIndex = 3
        '
        'GridView2
        '
        Me.GridView2.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.dccIdFolios, Me.dccLlave, Me.dccFolInicio, Me.dccFolFinal, Me.dccSerial, Me.dccPArchivo})
        Me.GridView2.GridControl = Me.GridControl1
        Me.GridView2.Name = "GridView2"
        Me.GridView2.OptionsBehavior.Editable = False
        '
        'dccIdFolios
        '
        Me.dccIdFolios.Caption = "Serie"
        Me.dccIdFolios.FieldName = "TipoComprobante"
        Me.dccIdFolios.Name = "dccIdFolios"
        Me.dccIdFolios.OptionsColumn.AllowEdit = False
        Me.dccIdFolios.OptionsColumn.ReadOnly = True
        Me.dccIdFolios.Visible = True
        Me.dccIdFolios.VisibleIndex = 0
        '
        'dccLlave
        '
        Me.dccLlave.Caption = "Llave"
        Me.dccLlave.FieldName = "LlaveMaestra"
        Me.dccLlave.Name = "dccLlave"
        Me.dccLlave.OptionsColumn.AllowEdit = False
        Me.dccLlave.OptionsColumn.ReadOnly = True
        Me.dccLlave.Visible = True
        Me.dccLlave.VisibleIndex = 1
        '
        'dccFolInicio
        '
        Me.dccFolInicio.Caption = "Fol Inicio"
        Me.dccFolInicio.FieldName = "FolioInicio"
        Me.dccFolInicio.Name = "dccFolInicio"
        Me.dccFolInicio.OptionsColumn.AllowEdit = False
        Me.dccFolInicio.OptionsColumn.ReadOnly = True
        Me.dccFolInicio.Visible = True
        Me.dccFolInicio.VisibleIndex = 2
        '
        'dccFolFinal
        '
        Me.dccFolFinal.Caption = "Fol Final"
        Me.dccFolFinal.FieldName = "FolioFinal"
        Me.dccFolFinal.Name = "dccFolFinal"
        Me.dccFolFinal.OptionsColumn.AllowEdit = False
        Me.dccFolFinal.OptionsColumn.ReadOnly = True
        Me.dccFolFinal.Visible = True
        Me.dccFolFinal.VisibleIndex = 3
        '
        'dccSerial
        '
        Me.dccSerial.Caption = "Serial"
        Me.dccSerial.FieldName = "LlaveSerial"
        Me.dccSerial.Name = "dccSerial"
        Me.dccSerial.OptionsColumn.AllowEdit = False
        Me.dccSerial.OptionsColumn.ReadOnly = True
        Me.dccSerial.Visible = True
        Me.dccSerial.VisibleIndex = 4
        '
        'dccPArchivo
        '
        Me.dccPArchivo.Caption = "Archivo"
        Me.dccPArchivo.FieldName = "xmlFolios"
        Me.dccPArchivo.Name = "dccPArchivo"
        Me.dccPArchivo.OptionsColumn.AllowEdit = False
        Me.dccPArchivo.OptionsColumn.ReadOnly = True
        Me.dccPArchivo.Visible = True
        Me.dccPArchivo.VisibleIndex = 5
        '
        'xFolios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GridControl1)
        Me.Name = "xFolios"
        Me.Size = New System.Drawing.Size(692, 287)
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents dccLibera As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dccNumAprobacion As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dccAnoAprobacion As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dccIdSerie As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents dccIdFolios As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dccLlave As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dccFolInicio As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dccFolFinal As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dccSerial As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents dccPArchivo As DevExpress.XtraGrid.Columns.GridColumn
End Class
End Namespace
