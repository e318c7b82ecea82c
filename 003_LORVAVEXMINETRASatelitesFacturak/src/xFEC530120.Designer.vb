<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC530120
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
        Me.TipoLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.TipoLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.ArchivoLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.ArchivoButtonEdit = New DevExpress.XtraEditors.ButtonEdit()
        Me.GuardarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.CancelarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.SuspendLayout()
        '
        'TipoLabelControl
        '
        Me.TipoLabelControl.Location = New System.Drawing.Point(12, 15)
        Me.TipoLabelControl.Name = "TipoLabelControl"
        Me.TipoLabelControl.Size = New System.Drawing.Size(110, 13)
        Me.TipoLabelControl.TabIndex = 0
        Me.TipoLabelControl.Text = "Tipo de comprobante:"
        '
        'TipoLookUpEdit
        '
        Me.TipoLookUpEdit.Location = New System.Drawing.Point(128, 12)
        Me.TipoLookUpEdit.Name = "TipoLookUpEdit"
        Me.TipoLookUpEdit.Size = New System.Drawing.Size(320, 20)
        Me.TipoLookUpEdit.TabIndex = 1
        '
        'ArchivoLabelControl
        '
        Me.ArchivoLabelControl.Location = New System.Drawing.Point(12, 41)
        Me.ArchivoLabelControl.Name = "ArchivoLabelControl"
        Me.ArchivoLabelControl.Size = New System.Drawing.Size(110, 13)
        Me.ArchivoLabelControl.TabIndex = 2
        Me.ArchivoLabelControl.Text = "Archivo del formato:"
        '
        'ArchivoButtonEdit
        '
        Me.ArchivoButtonEdit.Location = New System.Drawing.Point(128, 38)
        Me.ArchivoButtonEdit.Name = "ArchivoButtonEdit"
        Me.ArchivoButtonEdit.Size = New System.Drawing.Size(320, 20)
        Me.ArchivoButtonEdit.TabIndex = 3
        '
        'GuardarSimpleButton
        '
        Me.GuardarSimpleButton.Location = New System.Drawing.Point(292, 95)
        Me.GuardarSimpleButton.Name = "GuardarSimpleButton"
        Me.GuardarSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.GuardarSimpleButton.TabIndex = 4
        Me.GuardarSimpleButton.Text = "Guardar"
        '
        'CancelarSimpleButton
        '
        Me.CancelarSimpleButton.Location = New System.Drawing.Point(373, 95)
        Me.CancelarSimpleButton.Name = "CancelarSimpleButton"
        Me.CancelarSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelarSimpleButton.TabIndex = 5
        Me.CancelarSimpleButton.Text = "Cancelar"
        '
        'xFEC530120
        '
        Me.AcceptButton = Me.GuardarSimpleButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelarSimpleButton
        Me.ClientSize = New System.Drawing.Size(460, 130)
        Me.Controls.Add(Me.CancelarSimpleButton)
        Me.Controls.Add(Me.GuardarSimpleButton)
        Me.Controls.Add(Me.ArchivoButtonEdit)
        Me.Controls.Add(Me.ArchivoLabelControl)
        Me.Controls.Add(Me.TipoLookUpEdit)
        Me.Controls.Add(Me.TipoLabelControl)
        Me.Name = "xFEC530120"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Nuevo formato de impresión"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TipoLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TipoLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents ArchivoLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ArchivoButtonEdit As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents GuardarSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CancelarSimpleButton As DevExpress.XtraEditors.SimpleButton
End Class
