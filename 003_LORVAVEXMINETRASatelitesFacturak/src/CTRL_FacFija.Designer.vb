Namespace Forms

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class CTRL_FacFija
        Inherits DevExpress.XtraEditors.XtraUserControl

        'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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
            Me.AnteriorLabelControl = New DevExpress.XtraEditors.LabelControl()
            Me.AnteriorMemoEdit = New DevExpress.XtraEditors.MemoEdit()
            Me.NuevoLabelControl = New DevExpress.XtraEditors.LabelControl()
            Me.NuevoMemoEdit = New DevExpress.XtraEditors.MemoEdit()
            Me.AceptarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
            Me.CancelarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
            Me.SuspendLayout()
            '
            'AnteriorLabelControl
            '
            Me.AnteriorLabelControl.Location = New System.Drawing.Point(8, 8)
            Me.AnteriorLabelControl.Name = "AnteriorLabelControl"
            Me.AnteriorLabelControl.Size = New System.Drawing.Size(354, 13)
            Me.AnteriorLabelControl.TabIndex = 0
            Me.AnteriorLabelControl.Text = "Texto actual:"
            '
            'AnteriorMemoEdit
            '
            Me.AnteriorMemoEdit.Properties.ReadOnly = True
            Me.AnteriorMemoEdit.Location = New System.Drawing.Point(8, 24)
            Me.AnteriorMemoEdit.Name = "AnteriorMemoEdit"
            Me.AnteriorMemoEdit.Size = New System.Drawing.Size(354, 70)
            Me.AnteriorMemoEdit.TabIndex = 1
            '
            'NuevoLabelControl
            '
            Me.NuevoLabelControl.Location = New System.Drawing.Point(8, 100)
            Me.NuevoLabelControl.Name = "NuevoLabelControl"
            Me.NuevoLabelControl.Size = New System.Drawing.Size(354, 13)
            Me.NuevoLabelControl.TabIndex = 2
            Me.NuevoLabelControl.Text = "Texto nuevo:"
            '
            'NuevoMemoEdit
            '
            Me.NuevoMemoEdit.Location = New System.Drawing.Point(8, 116)
            Me.NuevoMemoEdit.Name = "NuevoMemoEdit"
            Me.NuevoMemoEdit.Size = New System.Drawing.Size(354, 90)
            Me.NuevoMemoEdit.TabIndex = 3
            '
            'AceptarSimpleButton
            '
            Me.AceptarSimpleButton.Location = New System.Drawing.Point(206, 216)
            Me.AceptarSimpleButton.Name = "AceptarSimpleButton"
            Me.AceptarSimpleButton.Size = New System.Drawing.Size(75, 23)
            Me.AceptarSimpleButton.TabIndex = 4
            Me.AceptarSimpleButton.Text = "Aceptar"
            '
            'CancelarSimpleButton
            '
            Me.CancelarSimpleButton.Location = New System.Drawing.Point(287, 216)
            Me.CancelarSimpleButton.Name = "CancelarSimpleButton"
            Me.CancelarSimpleButton.Size = New System.Drawing.Size(75, 23)
            Me.CancelarSimpleButton.TabIndex = 5
            Me.CancelarSimpleButton.Text = "Cancelar"
            '
            'CTRL_FacFija
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(370, 250)
            Me.Controls.Add(Me.CancelarSimpleButton)
            Me.Controls.Add(Me.AceptarSimpleButton)
            Me.Controls.Add(Me.NuevoMemoEdit)
            Me.Controls.Add(Me.NuevoLabelControl)
            Me.Controls.Add(Me.AnteriorMemoEdit)
            Me.Controls.Add(Me.AnteriorLabelControl)
            Me.Name = "CTRL_FacFija"
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
        Friend WithEvents AnteriorLabelControl As DevExpress.XtraEditors.LabelControl
        Friend WithEvents AnteriorMemoEdit As DevExpress.XtraEditors.MemoEdit
        Friend WithEvents NuevoLabelControl As DevExpress.XtraEditors.LabelControl
        Friend WithEvents NuevoMemoEdit As DevExpress.XtraEditors.MemoEdit
        Friend WithEvents AceptarSimpleButton As DevExpress.XtraEditors.SimpleButton
        Friend WithEvents CancelarSimpleButton As DevExpress.XtraEditors.SimpleButton
    End Class

End Namespace
