Namespace LORVAVEX.MINETRA.WinForms

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Class xEBR230013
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
            Me.QuestionsPanel = New System.Windows.Forms.FlowLayoutPanel()
            Me.ButtonsPanel = New System.Windows.Forms.FlowLayoutPanel()
            Me.CancelSimpleButton = New DevExpress.XtraEditors.SimpleButton()
            Me.AcceptSimpleButton = New DevExpress.XtraEditors.SimpleButton()
            Me.ButtonsPanel.SuspendLayout()
            Me.SuspendLayout()
            '
            'QuestionsPanel
            '
            Me.QuestionsPanel.AutoScroll = True
            Me.QuestionsPanel.Dock = System.Windows.Forms.DockStyle.Fill
            Me.QuestionsPanel.Name = "QuestionsPanel"
            Me.QuestionsPanel.Padding = New System.Windows.Forms.Padding(8)
            '
            'ButtonsPanel
            '
            Me.ButtonsPanel.Controls.Add(Me.CancelSimpleButton)
            Me.ButtonsPanel.Controls.Add(Me.AcceptSimpleButton)
            Me.ButtonsPanel.Dock = System.Windows.Forms.DockStyle.Bottom
            Me.ButtonsPanel.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
            Me.ButtonsPanel.Name = "ButtonsPanel"
            Me.ButtonsPanel.Size = New System.Drawing.Size(434, 34)
            '
            'CancelSimpleButton
            '
            Me.CancelSimpleButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.CancelSimpleButton.Name = "CancelSimpleButton"
            Me.CancelSimpleButton.Text = "Cancelar"
            '
            'AcceptSimpleButton
            '
            Me.AcceptSimpleButton.Name = "AcceptSimpleButton"
            Me.AcceptSimpleButton.Text = "Aceptar"
            '
            'xEBR230013
            '
            Me.AcceptButton = Me.AcceptSimpleButton
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.CancelButton = Me.CancelSimpleButton
            Me.ClientSize = New System.Drawing.Size(434, 200)
            Me.Controls.Add(Me.QuestionsPanel)
            Me.Controls.Add(Me.ButtonsPanel)
            Me.MinimizeBox = False
            Me.Name = "xEBR230013"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Text = "Parámetros"
            Me.ButtonsPanel.ResumeLayout(False)
            Me.ResumeLayout(False)

        End Sub

        Friend WithEvents QuestionsPanel As System.Windows.Forms.FlowLayoutPanel
        Friend WithEvents ButtonsPanel As System.Windows.Forms.FlowLayoutPanel
        Friend WithEvents CancelSimpleButton As DevExpress.XtraEditors.SimpleButton
        Friend WithEvents AcceptSimpleButton As DevExpress.XtraEditors.SimpleButton

    End Class

End Namespace
