Namespace LORVAVEX.MINETRA.WinForms

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Class xEBC740011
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
            Me.ConnectionControl = New LORVAVEX.MINETRA.WinForms.CTRL_SQLDatabaseConnectionXtraUserControl()
            Me.ButtonsPanel = New System.Windows.Forms.FlowLayoutPanel()
            Me.CloseSimpleButton = New DevExpress.XtraEditors.SimpleButton()
            Me.SaveSimpleButton = New DevExpress.XtraEditors.SimpleButton()
            Me.TestSimpleButton = New DevExpress.XtraEditors.SimpleButton()
            Me.ButtonsPanel.SuspendLayout()
            Me.SuspendLayout()
            '
            'ConnectionControl
            '
            Me.ConnectionControl.Dock = System.Windows.Forms.DockStyle.Fill
            Me.ConnectionControl.Name = "ConnectionControl"
            '
            'ButtonsPanel
            '
            Me.ButtonsPanel.Controls.Add(Me.CloseSimpleButton)
            Me.ButtonsPanel.Controls.Add(Me.SaveSimpleButton)
            Me.ButtonsPanel.Controls.Add(Me.TestSimpleButton)
            Me.ButtonsPanel.Dock = System.Windows.Forms.DockStyle.Bottom
            Me.ButtonsPanel.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
            Me.ButtonsPanel.Name = "ButtonsPanel"
            Me.ButtonsPanel.Size = New System.Drawing.Size(424, 34)
            '
            'CloseSimpleButton
            '
            Me.CloseSimpleButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.CloseSimpleButton.Name = "CloseSimpleButton"
            Me.CloseSimpleButton.Text = "Cerrar"
            '
            'SaveSimpleButton
            '
            Me.SaveSimpleButton.Name = "SaveSimpleButton"
            Me.SaveSimpleButton.Text = "Guardar"
            '
            'TestSimpleButton
            '
            Me.TestSimpleButton.Name = "TestSimpleButton"
            Me.TestSimpleButton.Size = New System.Drawing.Size(110, 23)
            Me.TestSimpleButton.Text = "Probar conexión"
            '
            'xEBC740011
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.CancelButton = Me.CloseSimpleButton
            Me.ClientSize = New System.Drawing.Size(424, 210)
            Me.Controls.Add(Me.ConnectionControl)
            Me.Controls.Add(Me.ButtonsPanel)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "xEBC740011"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Text = "Conexión a base de datos"
            Me.ButtonsPanel.ResumeLayout(False)
            Me.ResumeLayout(False)

        End Sub

        Friend WithEvents ConnectionControl As LORVAVEX.MINETRA.WinForms.CTRL_SQLDatabaseConnectionXtraUserControl
        Friend WithEvents ButtonsPanel As System.Windows.Forms.FlowLayoutPanel
        Friend WithEvents CloseSimpleButton As DevExpress.XtraEditors.SimpleButton
        Friend WithEvents SaveSimpleButton As DevExpress.XtraEditors.SimpleButton
        Friend WithEvents TestSimpleButton As DevExpress.XtraEditors.SimpleButton

    End Class

End Namespace
