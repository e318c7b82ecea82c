Namespace LORVAVEX.MINETRA.WinForms

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Class WaitForm1
        Inherits DevExpress.XtraWaitForm.WaitForm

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
            Me.ProgressPanel1 = New DevExpress.XtraWaitForm.ProgressPanel()
            Me.SuspendLayout()
            '
            'ProgressPanel1
            '
            Me.ProgressPanel1.Caption = "Por favor espere"
            Me.ProgressPanel1.Description = "Cargando ..."
            Me.ProgressPanel1.Dock = System.Windows.Forms.DockStyle.Fill
            Me.ProgressPanel1.Location = New System.Drawing.Point(0, 0)
            Me.ProgressPanel1.Name = "ProgressPanel1"
            Me.ProgressPanel1.Size = New System.Drawing.Size(246, 66)
            Me.ProgressPanel1.TabIndex = 0
            '
            'WaitForm1
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(246, 66)
            Me.Controls.Add(Me.ProgressPanel1)
            Me.Name = "WaitForm1"
            Me.Text = "Form1"
            Me.ResumeLayout(False)

        End Sub

        Friend WithEvents ProgressPanel1 As DevExpress.XtraWaitForm.ProgressPanel

    End Class

End Namespace
