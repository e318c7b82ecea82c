<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC520010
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
        Me.FechaLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.FechaDateEdit = New DevExpress.XtraEditors.DateEdit()
        Me.AceptarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.CancelarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.SuspendLayout()
        '
        'FechaLabelControl
        '
        Me.FechaLabelControl.Location = New System.Drawing.Point(12, 15)
        Me.FechaLabelControl.Name = "FechaLabelControl"
        Me.FechaLabelControl.Size = New System.Drawing.Size(150, 13)
        Me.FechaLabelControl.TabIndex = 0
        Me.FechaLabelControl.Text = "Fecha de los comprobantes:"
        '
        'FechaDateEdit
        '
        Me.FechaDateEdit.Location = New System.Drawing.Point(168, 12)
        Me.FechaDateEdit.Name = "FechaDateEdit"
        Me.FechaDateEdit.Size = New System.Drawing.Size(130, 20)
        Me.FechaDateEdit.TabIndex = 1
        '
        'AceptarSimpleButton
        '
        Me.AceptarSimpleButton.Location = New System.Drawing.Point(142, 48)
        Me.AceptarSimpleButton.Name = "AceptarSimpleButton"
        Me.AceptarSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.AceptarSimpleButton.TabIndex = 2
        Me.AceptarSimpleButton.Text = "Aceptar"
        '
        'CancelarSimpleButton
        '
        Me.CancelarSimpleButton.Location = New System.Drawing.Point(223, 48)
        Me.CancelarSimpleButton.Name = "CancelarSimpleButton"
        Me.CancelarSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelarSimpleButton.TabIndex = 3
        Me.CancelarSimpleButton.Text = "Cancelar"
        '
        'xFEC520010
        '
        Me.AcceptButton = Me.AceptarSimpleButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelarSimpleButton
        Me.ClientSize = New System.Drawing.Size(310, 83)
        Me.Controls.Add(Me.CancelarSimpleButton)
        Me.Controls.Add(Me.AceptarSimpleButton)
        Me.Controls.Add(Me.FechaDateEdit)
        Me.Controls.Add(Me.FechaLabelControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xFEC520010"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Fecha de facturación"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FechaLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents FechaDateEdit As DevExpress.XtraEditors.DateEdit
    Friend WithEvents AceptarSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CancelarSimpleButton As DevExpress.XtraEditors.SimpleButton
End Class
