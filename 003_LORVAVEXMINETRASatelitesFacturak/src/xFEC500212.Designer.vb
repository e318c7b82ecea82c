<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC500212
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
        Me.DescripcionLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.DescripcionTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ImporteLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.ImporteSpinEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.AceptarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.CancelarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.SuspendLayout()
        '
        'DescripcionLabelControl
        '
        Me.DescripcionLabelControl.Location = New System.Drawing.Point(12, 15)
        Me.DescripcionLabelControl.Name = "DescripcionLabelControl"
        Me.DescripcionLabelControl.Size = New System.Drawing.Size(80, 13)
        Me.DescripcionLabelControl.TabIndex = 0
        Me.DescripcionLabelControl.Text = "Descripción:"
        '
        'DescripcionTextEdit
        '
        Me.DescripcionTextEdit.Location = New System.Drawing.Point(100, 12)
        Me.DescripcionTextEdit.Name = "DescripcionTextEdit"
        Me.DescripcionTextEdit.Size = New System.Drawing.Size(268, 20)
        Me.DescripcionTextEdit.TabIndex = 1
        '
        'ImporteLabelControl
        '
        Me.ImporteLabelControl.Location = New System.Drawing.Point(12, 41)
        Me.ImporteLabelControl.Name = "ImporteLabelControl"
        Me.ImporteLabelControl.Size = New System.Drawing.Size(80, 13)
        Me.ImporteLabelControl.TabIndex = 2
        Me.ImporteLabelControl.Text = "Importe:"
        '
        'ImporteSpinEdit
        '
        Me.ImporteSpinEdit.Location = New System.Drawing.Point(100, 38)
        Me.ImporteSpinEdit.Name = "ImporteSpinEdit"
        Me.ImporteSpinEdit.Size = New System.Drawing.Size(120, 20)
        Me.ImporteSpinEdit.TabIndex = 3
        '
        'AceptarSimpleButton
        '
        Me.AceptarSimpleButton.Location = New System.Drawing.Point(212, 80)
        Me.AceptarSimpleButton.Name = "AceptarSimpleButton"
        Me.AceptarSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.AceptarSimpleButton.TabIndex = 4
        Me.AceptarSimpleButton.Text = "Aceptar"
        '
        'CancelarSimpleButton
        '
        Me.CancelarSimpleButton.Location = New System.Drawing.Point(293, 80)
        Me.CancelarSimpleButton.Name = "CancelarSimpleButton"
        Me.CancelarSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelarSimpleButton.TabIndex = 5
        Me.CancelarSimpleButton.Text = "Cancelar"
        '
        'xFEC500212
        '
        Me.AcceptButton = Me.AceptarSimpleButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelarSimpleButton
        Me.ClientSize = New System.Drawing.Size(380, 120)
        Me.Controls.Add(Me.CancelarSimpleButton)
        Me.Controls.Add(Me.AceptarSimpleButton)
        Me.Controls.Add(Me.ImporteSpinEdit)
        Me.Controls.Add(Me.ImporteLabelControl)
        Me.Controls.Add(Me.DescripcionTextEdit)
        Me.Controls.Add(Me.DescripcionLabelControl)
        Me.Name = "xFEC500212"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Avance sobre caja"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DescripcionLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents DescripcionTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ImporteLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ImporteSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents AceptarSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CancelarSimpleButton As DevExpress.XtraEditors.SimpleButton
End Class
