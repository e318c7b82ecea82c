<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFER110012
    Inherits DevExpress.XtraEditors.XtraForm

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
        Me.ReporteGridControl = New DevExpress.XtraGrid.GridControl()
        Me.ReporteGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.ExportarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.ImprimirSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.CerrarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.ReporteGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReporteGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ReporteGridControl
        '
        Me.ReporteGridControl.MainView = Me.ReporteGridView
        Me.ReporteGridControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReporteGridControl.Location = New System.Drawing.Point(12, 12)
        Me.ReporteGridControl.Name = "ReporteGridControl"
        Me.ReporteGridControl.Size = New System.Drawing.Size(776, 500)
        Me.ReporteGridControl.TabIndex = 0
        '
        'ReporteGridView
        '
        Me.ReporteGridView.GridControl = Me.ReporteGridControl
        Me.ReporteGridView.Name = "ReporteGridView"
        Me.ReporteGridView.OptionsView.ShowGroupPanel = False
        Me.ReporteGridView.OptionsBehavior.Editable = False
        '
        'ExportarSimpleButton
        '
        Me.ExportarSimpleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExportarSimpleButton.Location = New System.Drawing.Point(551, 525)
        Me.ExportarSimpleButton.Name = "ExportarSimpleButton"
        Me.ExportarSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.ExportarSimpleButton.TabIndex = 1
        Me.ExportarSimpleButton.Text = "Exportar PDF"
        '
        'ImprimirSimpleButton
        '
        Me.ImprimirSimpleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImprimirSimpleButton.Location = New System.Drawing.Point(632, 525)
        Me.ImprimirSimpleButton.Name = "ImprimirSimpleButton"
        Me.ImprimirSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.ImprimirSimpleButton.TabIndex = 2
        Me.ImprimirSimpleButton.Text = "Imprimir"
        '
        'CerrarSimpleButton
        '
        Me.CerrarSimpleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CerrarSimpleButton.Location = New System.Drawing.Point(713, 525)
        Me.CerrarSimpleButton.Name = "CerrarSimpleButton"
        Me.CerrarSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.CerrarSimpleButton.TabIndex = 3
        Me.CerrarSimpleButton.Text = "Cerrar"
        '
        'xFER110012
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CerrarSimpleButton
        Me.ClientSize = New System.Drawing.Size(800, 560)
        Me.Controls.Add(Me.CerrarSimpleButton)
        Me.Controls.Add(Me.ImprimirSimpleButton)
        Me.Controls.Add(Me.ExportarSimpleButton)
        Me.Controls.Add(Me.ReporteGridControl)
        Me.Name = "xFER110012"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Vista previa del comprobante"
        CType(Me.ReporteGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReporteGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ReporteGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents ReporteGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents ExportarSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ImprimirSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CerrarSimpleButton As DevExpress.XtraEditors.SimpleButton
End Class
