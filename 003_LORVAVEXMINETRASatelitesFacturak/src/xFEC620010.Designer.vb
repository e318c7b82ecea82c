<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC620010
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
        Me.OrdenLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.AddendasGridControl = New DevExpress.XtraGrid.GridControl()
        Me.AddendasGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.AceptarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.CancelarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.AddendasGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AddendasGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OrdenLabelControl
        '
        Me.OrdenLabelControl.Location = New System.Drawing.Point(12, 12)
        Me.OrdenLabelControl.Name = "OrdenLabelControl"
        Me.OrdenLabelControl.Size = New System.Drawing.Size(496, 13)
        Me.OrdenLabelControl.TabIndex = 0
        Me.OrdenLabelControl.Text = ""
        '
        'AddendasGridControl
        '
        Me.AddendasGridControl.MainView = Me.AddendasGridView
        Me.AddendasGridControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddendasGridControl.Location = New System.Drawing.Point(12, 31)
        Me.AddendasGridControl.Name = "AddendasGridControl"
        Me.AddendasGridControl.Size = New System.Drawing.Size(496, 240)
        Me.AddendasGridControl.TabIndex = 1
        '
        'AddendasGridView
        '
        Me.AddendasGridView.GridControl = Me.AddendasGridControl
        Me.AddendasGridView.Name = "AddendasGridView"
        Me.AddendasGridView.OptionsView.ShowGroupPanel = False
        Me.AddendasGridView.OptionsBehavior.Editable = False
        '
        'AceptarSimpleButton
        '
        Me.AceptarSimpleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AceptarSimpleButton.Location = New System.Drawing.Point(352, 285)
        Me.AceptarSimpleButton.Name = "AceptarSimpleButton"
        Me.AceptarSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.AceptarSimpleButton.TabIndex = 2
        Me.AceptarSimpleButton.Text = "Aceptar"
        '
        'CancelarSimpleButton
        '
        Me.CancelarSimpleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelarSimpleButton.Location = New System.Drawing.Point(433, 285)
        Me.CancelarSimpleButton.Name = "CancelarSimpleButton"
        Me.CancelarSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelarSimpleButton.TabIndex = 3
        Me.CancelarSimpleButton.Text = "Cancelar"
        '
        'xFEC620010
        '
        Me.AcceptButton = Me.AceptarSimpleButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelarSimpleButton
        Me.ClientSize = New System.Drawing.Size(520, 320)
        Me.Controls.Add(Me.CancelarSimpleButton)
        Me.Controls.Add(Me.AceptarSimpleButton)
        Me.Controls.Add(Me.AddendasGridControl)
        Me.Controls.Add(Me.OrdenLabelControl)
        Me.Name = "xFEC620010"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Selección de addenda"
        CType(Me.AddendasGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AddendasGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OrdenLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents AddendasGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents AddendasGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents AceptarSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CancelarSimpleButton As DevExpress.XtraEditors.SimpleButton
End Class
