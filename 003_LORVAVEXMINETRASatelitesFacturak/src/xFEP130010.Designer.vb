<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEP130010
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
        Me.XMLMemoEdit = New DevExpress.XtraEditors.MemoEdit()
        Me.AceptarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.CancelarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.SuspendLayout()
        '
        'XMLMemoEdit
        '
        Me.XMLMemoEdit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.XMLMemoEdit.Location = New System.Drawing.Point(12, 12)
        Me.XMLMemoEdit.Name = "XMLMemoEdit"
        Me.XMLMemoEdit.Size = New System.Drawing.Size(616, 420)
        Me.XMLMemoEdit.TabIndex = 0
        '
        'AceptarSimpleButton
        '
        Me.AceptarSimpleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AceptarSimpleButton.Location = New System.Drawing.Point(472, 445)
        Me.AceptarSimpleButton.Name = "AceptarSimpleButton"
        Me.AceptarSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.AceptarSimpleButton.TabIndex = 1
        Me.AceptarSimpleButton.Text = "Aceptar"
        '
        'CancelarSimpleButton
        '
        Me.CancelarSimpleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelarSimpleButton.Location = New System.Drawing.Point(553, 445)
        Me.CancelarSimpleButton.Name = "CancelarSimpleButton"
        Me.CancelarSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelarSimpleButton.TabIndex = 2
        Me.CancelarSimpleButton.Text = "Cancelar"
        '
        'xFEP130010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelarSimpleButton
        Me.ClientSize = New System.Drawing.Size(640, 480)
        Me.Controls.Add(Me.CancelarSimpleButton)
        Me.Controls.Add(Me.AceptarSimpleButton)
        Me.Controls.Add(Me.XMLMemoEdit)
        Me.Name = "xFEP130010"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edición del XML del comprobante"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents XMLMemoEdit As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents AceptarSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CancelarSimpleButton As DevExpress.XtraEditors.SimpleButton
End Class
