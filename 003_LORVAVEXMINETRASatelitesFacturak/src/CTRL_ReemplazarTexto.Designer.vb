Namespace Forms

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class CTRL_ReemplazarTexto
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
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.CampoLabelControl = New DevExpress.XtraEditors.LabelControl()
            Me.CampoComboBoxEdit = New DevExpress.XtraEditors.ComboBoxEdit()
            Me.TextoLabelControl = New DevExpress.XtraEditors.LabelControl()
            Me.TextoTextEdit = New DevExpress.XtraEditors.TextEdit()
            Me.AceptarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
            Me.CancelarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
            Me.SuspendLayout()
            '
            'CampoLabelControl
            '
            Me.CampoLabelControl.Location = New System.Drawing.Point(8, 11)
            Me.CampoLabelControl.Name = "CampoLabelControl"
            Me.CampoLabelControl.Size = New System.Drawing.Size(80, 13)
            Me.CampoLabelControl.TabIndex = 0
            Me.CampoLabelControl.Text = "Campo:"
            '
            'CampoComboBoxEdit
            '
            Me.CampoComboBoxEdit.Location = New System.Drawing.Point(94, 8)
            Me.CampoComboBoxEdit.Name = "CampoComboBoxEdit"
            Me.CampoComboBoxEdit.Size = New System.Drawing.Size(198, 20)
            Me.CampoComboBoxEdit.TabIndex = 1
            '
            'TextoLabelControl
            '
            Me.TextoLabelControl.Location = New System.Drawing.Point(8, 37)
            Me.TextoLabelControl.Name = "TextoLabelControl"
            Me.TextoLabelControl.Size = New System.Drawing.Size(80, 13)
            Me.TextoLabelControl.TabIndex = 2
            Me.TextoLabelControl.Text = "Texto nuevo:"
            '
            'TextoTextEdit
            '
            Me.TextoTextEdit.Location = New System.Drawing.Point(94, 34)
            Me.TextoTextEdit.Name = "TextoTextEdit"
            Me.TextoTextEdit.Size = New System.Drawing.Size(198, 20)
            Me.TextoTextEdit.TabIndex = 3
            '
            'AceptarSimpleButton
            '
            Me.AceptarSimpleButton.Location = New System.Drawing.Point(136, 116)
            Me.AceptarSimpleButton.Name = "AceptarSimpleButton"
            Me.AceptarSimpleButton.Size = New System.Drawing.Size(75, 23)
            Me.AceptarSimpleButton.TabIndex = 4
            Me.AceptarSimpleButton.Text = "Aceptar"
            '
            'CancelarSimpleButton
            '
            Me.CancelarSimpleButton.Location = New System.Drawing.Point(217, 116)
            Me.CancelarSimpleButton.Name = "CancelarSimpleButton"
            Me.CancelarSimpleButton.Size = New System.Drawing.Size(75, 23)
            Me.CancelarSimpleButton.TabIndex = 5
            Me.CancelarSimpleButton.Text = "Cancelar"
            '
            'CTRL_ReemplazarTexto
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(300, 150)
            Me.Controls.Add(Me.CancelarSimpleButton)
            Me.Controls.Add(Me.AceptarSimpleButton)
            Me.Controls.Add(Me.TextoTextEdit)
            Me.Controls.Add(Me.TextoLabelControl)
            Me.Controls.Add(Me.CampoComboBoxEdit)
            Me.Controls.Add(Me.CampoLabelControl)
            Me.Name = "CTRL_ReemplazarTexto"
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
        Friend WithEvents CampoLabelControl As DevExpress.XtraEditors.LabelControl
        Friend WithEvents CampoComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
        Friend WithEvents TextoLabelControl As DevExpress.XtraEditors.LabelControl
        Friend WithEvents TextoTextEdit As DevExpress.XtraEditors.TextEdit
        Friend WithEvents AceptarSimpleButton As DevExpress.XtraEditors.SimpleButton
        Friend WithEvents CancelarSimpleButton As DevExpress.XtraEditors.SimpleButton
    End Class

End Namespace
