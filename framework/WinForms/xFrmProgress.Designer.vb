Namespace LORVAVEX.MINETRA.WinForms

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Class xFrmProgress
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
            Me.ProgressBarControl1 = New DevExpress.XtraEditors.ProgressBarControl()
            Me.MessageLabelControl = New DevExpress.XtraEditors.LabelControl()
            CType(Me.ProgressBarControl1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'MessageLabelControl
            '
            Me.MessageLabelControl.Location = New System.Drawing.Point(12, 12)
            Me.MessageLabelControl.Name = "MessageLabelControl"
            Me.MessageLabelControl.Size = New System.Drawing.Size(360, 13)
            Me.MessageLabelControl.Text = "Procesando ..."
            '
            'ProgressBarControl1
            '
            Me.ProgressBarControl1.Location = New System.Drawing.Point(12, 34)
            Me.ProgressBarControl1.Name = "ProgressBarControl1"
            Me.ProgressBarControl1.Size = New System.Drawing.Size(360, 22)
            Me.ProgressBarControl1.TabIndex = 0
            '
            'xFrmProgress
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(384, 70)
            Me.ControlBox = False
            Me.Controls.Add(Me.ProgressBarControl1)
            Me.Controls.Add(Me.MessageLabelControl)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.Name = "xFrmProgress"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "Progreso"
            CType(Me.ProgressBarControl1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)

        End Sub

        Public WithEvents ProgressBarControl1 As DevExpress.XtraEditors.ProgressBarControl
        Friend WithEvents MessageLabelControl As DevExpress.XtraEditors.LabelControl

    End Class

End Namespace
