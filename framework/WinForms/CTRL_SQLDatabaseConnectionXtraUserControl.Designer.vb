Namespace LORVAVEX.MINETRA.WinForms

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Class CTRL_SQLDatabaseConnectionXtraUserControl
        Inherits DevExpress.XtraEditors.XtraUserControl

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
            Me.GeneralInfoGroupControl = New DevExpress.XtraEditors.GroupControl()
            Me.ProgramLabelControl = New DevExpress.XtraEditors.LabelControl()
            Me.ServerLabelControl = New DevExpress.XtraEditors.LabelControl()
            Me.ServerTextEdit = New DevExpress.XtraEditors.TextEdit()
            Me.UserNameLabelControl = New DevExpress.XtraEditors.LabelControl()
            Me.UserNameTextEdit = New DevExpress.XtraEditors.TextEdit()
            Me.PasswordLabelControl = New DevExpress.XtraEditors.LabelControl()
            Me.PasswordTextEdit = New DevExpress.XtraEditors.TextEdit()
            Me.DatabaseLabelControl = New DevExpress.XtraEditors.LabelControl()
            Me.DatabaseTextEdit = New DevExpress.XtraEditors.TextEdit()
            CType(Me.GeneralInfoGroupControl, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.GeneralInfoGroupControl.SuspendLayout()
            Me.SuspendLayout()
            '
            'GeneralInfoGroupControl
            '
            Me.GeneralInfoGroupControl.Controls.Add(Me.ProgramLabelControl)
            Me.GeneralInfoGroupControl.Dock = System.Windows.Forms.DockStyle.Top
            Me.GeneralInfoGroupControl.Name = "GeneralInfoGroupControl"
            Me.GeneralInfoGroupControl.Size = New System.Drawing.Size(420, 48)
            Me.GeneralInfoGroupControl.Text = "Programa"
            '
            'ProgramLabelControl
            '
            Me.ProgramLabelControl.Location = New System.Drawing.Point(8, 26)
            Me.ProgramLabelControl.Name = "ProgramLabelControl"
            '
            'ServerLabelControl
            '
            Me.ServerLabelControl.Location = New System.Drawing.Point(8, 58)
            Me.ServerLabelControl.Name = "ServerLabelControl"
            Me.ServerLabelControl.Text = "Servidor:"
            '
            'ServerTextEdit
            '
            Me.ServerTextEdit.Location = New System.Drawing.Point(110, 55)
            Me.ServerTextEdit.Name = "ServerTextEdit"
            Me.ServerTextEdit.Size = New System.Drawing.Size(300, 20)
            Me.ServerTextEdit.TabIndex = 0
            '
            'UserNameLabelControl
            '
            Me.UserNameLabelControl.Location = New System.Drawing.Point(8, 84)
            Me.UserNameLabelControl.Name = "UserNameLabelControl"
            Me.UserNameLabelControl.Text = "Usuario:"
            '
            'UserNameTextEdit
            '
            Me.UserNameTextEdit.Location = New System.Drawing.Point(110, 81)
            Me.UserNameTextEdit.Name = "UserNameTextEdit"
            Me.UserNameTextEdit.Size = New System.Drawing.Size(300, 20)
            Me.UserNameTextEdit.TabIndex = 1
            '
            'PasswordLabelControl
            '
            Me.PasswordLabelControl.Location = New System.Drawing.Point(8, 110)
            Me.PasswordLabelControl.Name = "PasswordLabelControl"
            Me.PasswordLabelControl.Text = "Contraseña:"
            '
            'PasswordTextEdit
            '
            Me.PasswordTextEdit.Location = New System.Drawing.Point(110, 107)
            Me.PasswordTextEdit.Name = "PasswordTextEdit"
            Me.PasswordTextEdit.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
            Me.PasswordTextEdit.Size = New System.Drawing.Size(300, 20)
            Me.PasswordTextEdit.TabIndex = 2
            '
            'DatabaseLabelControl
            '
            Me.DatabaseLabelControl.Location = New System.Drawing.Point(8, 136)
            Me.DatabaseLabelControl.Name = "DatabaseLabelControl"
            Me.DatabaseLabelControl.Text = "Base de datos:"
            '
            'DatabaseTextEdit
            '
            Me.DatabaseTextEdit.Location = New System.Drawing.Point(110, 133)
            Me.DatabaseTextEdit.Name = "DatabaseTextEdit"
            Me.DatabaseTextEdit.Size = New System.Drawing.Size(300, 20)
            Me.DatabaseTextEdit.TabIndex = 3
            '
            'CTRL_SQLDatabaseConnectionXtraUserControl
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.Controls.Add(Me.DatabaseTextEdit)
            Me.Controls.Add(Me.DatabaseLabelControl)
            Me.Controls.Add(Me.PasswordTextEdit)
            Me.Controls.Add(Me.PasswordLabelControl)
            Me.Controls.Add(Me.UserNameTextEdit)
            Me.Controls.Add(Me.UserNameLabelControl)
            Me.Controls.Add(Me.ServerTextEdit)
            Me.Controls.Add(Me.ServerLabelControl)
            Me.Controls.Add(Me.GeneralInfoGroupControl)
            Me.Name = "CTRL_SQLDatabaseConnectionXtraUserControl"
            Me.Size = New System.Drawing.Size(420, 165)
            CType(Me.GeneralInfoGroupControl, System.ComponentModel.ISupportInitialize).EndInit()
            Me.GeneralInfoGroupControl.ResumeLayout(False)
            Me.ResumeLayout(False)

        End Sub

        Friend WithEvents GeneralInfoGroupControl As DevExpress.XtraEditors.GroupControl
        Friend WithEvents ProgramLabelControl As DevExpress.XtraEditors.LabelControl
        Friend WithEvents ServerLabelControl As DevExpress.XtraEditors.LabelControl
        Public WithEvents ServerTextEdit As DevExpress.XtraEditors.TextEdit
        Friend WithEvents UserNameLabelControl As DevExpress.XtraEditors.LabelControl
        Public WithEvents UserNameTextEdit As DevExpress.XtraEditors.TextEdit
        Friend WithEvents PasswordLabelControl As DevExpress.XtraEditors.LabelControl
        Public WithEvents PasswordTextEdit As DevExpress.XtraEditors.TextEdit
        Friend WithEvents DatabaseLabelControl As DevExpress.XtraEditors.LabelControl
        Public WithEvents DatabaseTextEdit As DevExpress.XtraEditors.TextEdit

    End Class

End Namespace
