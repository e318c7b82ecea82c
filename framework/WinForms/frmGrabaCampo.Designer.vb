Namespace LORVAVEX.MINETRA.WinForms

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Class frmGrabaCampo
        Inherits DevExpress.XtraEditors.XtraForm

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        Private components As System.ComponentModel.IContainer

        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            Me.FieldLabelControl = New DevExpress.XtraEditors.LabelControl()
            Me.FieldComboBoxEdit = New DevExpress.XtraEditors.ComboBoxEdit()
            Me.ValueLabelControl = New DevExpress.XtraEditors.LabelControl()
            Me.ValueTextEdit = New DevExpress.XtraEditors.TextEdit()
            Me.SaveSimpleButton = New DevExpress.XtraEditors.SimpleButton()
            Me.CancelSimpleButton = New DevExpress.XtraEditors.SimpleButton()
            Me.SuspendLayout()
            '
            'FieldLabelControl
            '
            Me.FieldLabelControl.Location = New System.Drawing.Point(12, 15)
            Me.FieldLabelControl.Name = "FieldLabelControl"
            Me.FieldLabelControl.Text = "Campo:"
            '
            'FieldComboBoxEdit
            '
            Me.FieldComboBoxEdit.Location = New System.Drawing.Point(80, 12)
            Me.FieldComboBoxEdit.Name = "FieldComboBoxEdit"
            Me.FieldComboBoxEdit.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
            Me.FieldComboBoxEdit.Size = New System.Drawing.Size(260, 20)
            Me.FieldComboBoxEdit.TabIndex = 0
            '
            'ValueLabelControl
            '
            Me.ValueLabelControl.Location = New System.Drawing.Point(12, 41)
            Me.ValueLabelControl.Name = "ValueLabelControl"
            Me.ValueLabelControl.Text = "Valor:"
            '
            'ValueTextEdit
            '
            Me.ValueTextEdit.Location = New System.Drawing.Point(80, 38)
            Me.ValueTextEdit.Name = "ValueTextEdit"
            Me.ValueTextEdit.Size = New System.Drawing.Size(260, 20)
            Me.ValueTextEdit.TabIndex = 1
            '
            'SaveSimpleButton
            '
            Me.SaveSimpleButton.Location = New System.Drawing.Point(184, 70)
            Me.SaveSimpleButton.Name = "SaveSimpleButton"
            Me.SaveSimpleButton.Size = New System.Drawing.Size(75, 23)
            Me.SaveSimpleButton.TabIndex = 2
            Me.SaveSimpleButton.Text = "Grabar"
            '
            'CancelSimpleButton
            '
            Me.CancelSimpleButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.CancelSimpleButton.Location = New System.Drawing.Point(265, 70)
            Me.CancelSimpleButton.Name = "CancelSimpleButton"
            Me.CancelSimpleButton.Size = New System.Drawing.Size(75, 23)
            Me.CancelSimpleButton.TabIndex = 3
            Me.CancelSimpleButton.Text = "Cancelar"
            '
            'frmGrabaCampo
            '
            Me.AcceptButton = Me.SaveSimpleButton
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.CancelButton = Me.CancelSimpleButton
            Me.ClientSize = New System.Drawing.Size(352, 105)
            Me.Controls.Add(Me.FieldLabelControl)
            Me.Controls.Add(Me.FieldComboBoxEdit)
            Me.Controls.Add(Me.ValueLabelControl)
            Me.Controls.Add(Me.ValueTextEdit)
            Me.Controls.Add(Me.SaveSimpleButton)
            Me.Controls.Add(Me.CancelSimpleButton)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "frmGrabaCampo"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Text = "Grabar campo"
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub

        Friend WithEvents FieldLabelControl As DevExpress.XtraEditors.LabelControl
        Friend WithEvents FieldComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
        Friend WithEvents ValueLabelControl As DevExpress.XtraEditors.LabelControl
        Friend WithEvents ValueTextEdit As DevExpress.XtraEditors.TextEdit
        Friend WithEvents SaveSimpleButton As DevExpress.XtraEditors.SimpleButton
        Friend WithEvents CancelSimpleButton As DevExpress.XtraEditors.SimpleButton

    End Class

End Namespace
