<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFER150010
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
        Me.UUIDLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.RelacionGridControl = New DevExpress.XtraGrid.GridControl()
        Me.RelacionGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.CerrarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.RelacionGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RelacionGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UUIDLabelControl
        '
        Me.UUIDLabelControl.Location = New System.Drawing.Point(12, 12)
        Me.UUIDLabelControl.Name = "UUIDLabelControl"
        Me.UUIDLabelControl.Size = New System.Drawing.Size(736, 13)
        Me.UUIDLabelControl.TabIndex = 0
        Me.UUIDLabelControl.Text = ""
        '
        'RelacionGridControl
        '
        Me.RelacionGridControl.MainView = Me.RelacionGridView
        Me.RelacionGridControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RelacionGridControl.Location = New System.Drawing.Point(12, 31)
        Me.RelacionGridControl.Name = "RelacionGridControl"
        Me.RelacionGridControl.Size = New System.Drawing.Size(736, 340)
        Me.RelacionGridControl.TabIndex = 1
        '
        'RelacionGridView
        '
        Me.RelacionGridView.GridControl = Me.RelacionGridControl
        Me.RelacionGridView.Name = "RelacionGridView"
        Me.RelacionGridView.OptionsView.ShowGroupPanel = False
        Me.RelacionGridView.OptionsBehavior.Editable = False
        '
        'CerrarSimpleButton
        '
        Me.CerrarSimpleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CerrarSimpleButton.Location = New System.Drawing.Point(673, 385)
        Me.CerrarSimpleButton.Name = "CerrarSimpleButton"
        Me.CerrarSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.CerrarSimpleButton.TabIndex = 2
        Me.CerrarSimpleButton.Text = "Cerrar"
        '
        'xFER150010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CerrarSimpleButton
        Me.ClientSize = New System.Drawing.Size(760, 420)
        Me.Controls.Add(Me.CerrarSimpleButton)
        Me.Controls.Add(Me.RelacionGridControl)
        Me.Controls.Add(Me.UUIDLabelControl)
        Me.Name = "xFER150010"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Complementos de pago del UUID"
        CType(Me.RelacionGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RelacionGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UUIDLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents RelacionGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents RelacionGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents CerrarSimpleButton As DevExpress.XtraEditors.SimpleButton
End Class
