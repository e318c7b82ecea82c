Namespace Forms

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class AcuseViewerForm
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
            Me.XmlMemoEdit = New DevExpress.XtraEditors.MemoEdit()
            Me.GuardarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
            Me.CerrarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
            Me.SuspendLayout()
            '
            'XmlMemoEdit
            '
            Me.XmlMemoEdit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.XmlMemoEdit.Properties.ReadOnly = True
            Me.XmlMemoEdit.Location = New System.Drawing.Point(12, 12)
            Me.XmlMemoEdit.Name = "XmlMemoEdit"
            Me.XmlMemoEdit.Size = New System.Drawing.Size(696, 460)
            Me.XmlMemoEdit.TabIndex = 0
            '
            'GuardarSimpleButton
            '
            Me.GuardarSimpleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.GuardarSimpleButton.Location = New System.Drawing.Point(552, 485)
            Me.GuardarSimpleButton.Name = "GuardarSimpleButton"
            Me.GuardarSimpleButton.Size = New System.Drawing.Size(75, 23)
            Me.GuardarSimpleButton.TabIndex = 1
            Me.GuardarSimpleButton.Text = "Guardar..."
            '
            'CerrarSimpleButton
            '
            Me.CerrarSimpleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.CerrarSimpleButton.Location = New System.Drawing.Point(633, 485)
            Me.CerrarSimpleButton.Name = "CerrarSimpleButton"
            Me.CerrarSimpleButton.Size = New System.Drawing.Size(75, 23)
            Me.CerrarSimpleButton.TabIndex = 2
            Me.CerrarSimpleButton.Text = "Cerrar"
            '
            'AcuseViewerForm
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.CancelButton = Me.CerrarSimpleButton
            Me.ClientSize = New System.Drawing.Size(720, 520)
            Me.Controls.Add(Me.CerrarSimpleButton)
            Me.Controls.Add(Me.GuardarSimpleButton)
            Me.Controls.Add(Me.XmlMemoEdit)
            Me.Name = "AcuseViewerForm"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Text = "Acuse de cancelación"
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
        Friend WithEvents XmlMemoEdit As DevExpress.XtraEditors.MemoEdit
        Friend WithEvents GuardarSimpleButton As DevExpress.XtraEditors.SimpleButton
        Friend WithEvents CerrarSimpleButton As DevExpress.XtraEditors.SimpleButton
    End Class

End Namespace
