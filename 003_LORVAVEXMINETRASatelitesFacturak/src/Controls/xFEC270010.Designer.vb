Namespace Controls

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class xFEC270010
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
            Me.AgregarSerieFolios = New AgregarSerie_Folios()
            Me.GuardarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
            Me.CerrarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
            Me.SuspendLayout()
            '
            'AgregarSerieFolios
            '
            Me.AgregarSerieFolios.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.AgregarSerieFolios.Location = New System.Drawing.Point(12, 12)
            Me.AgregarSerieFolios.Name = "AgregarSerieFolios"
            Me.AgregarSerieFolios.Size = New System.Drawing.Size(536, 340)
            Me.AgregarSerieFolios.TabIndex = 0
            '
            'GuardarSimpleButton
            '
            Me.GuardarSimpleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.GuardarSimpleButton.Location = New System.Drawing.Point(392, 365)
            Me.GuardarSimpleButton.Name = "GuardarSimpleButton"
            Me.GuardarSimpleButton.Size = New System.Drawing.Size(75, 23)
            Me.GuardarSimpleButton.TabIndex = 1
            Me.GuardarSimpleButton.Text = "Guardar"
            '
            'CerrarSimpleButton
            '
            Me.CerrarSimpleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.CerrarSimpleButton.Location = New System.Drawing.Point(473, 365)
            Me.CerrarSimpleButton.Name = "CerrarSimpleButton"
            Me.CerrarSimpleButton.Size = New System.Drawing.Size(75, 23)
            Me.CerrarSimpleButton.TabIndex = 2
            Me.CerrarSimpleButton.Text = "Cerrar"
            '
            'xFEC270010
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.CancelButton = Me.CerrarSimpleButton
            Me.ClientSize = New System.Drawing.Size(560, 400)
            Me.Controls.Add(Me.CerrarSimpleButton)
            Me.Controls.Add(Me.GuardarSimpleButton)
            Me.Controls.Add(Me.AgregarSerieFolios)
            Me.Name = "xFEC270010"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Text = "Agregar serie y folios"
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
        Friend WithEvents AgregarSerieFolios As AgregarSerie_Folios
        Friend WithEvents GuardarSimpleButton As DevExpress.XtraEditors.SimpleButton
        Friend WithEvents CerrarSimpleButton As DevExpress.XtraEditors.SimpleButton
    End Class

End Namespace
