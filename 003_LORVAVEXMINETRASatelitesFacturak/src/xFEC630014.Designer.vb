<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC630014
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
        Me.RecibidasGridControl = New DevExpress.XtraGrid.GridControl()
        Me.RecibidasGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.VerXmlSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.ActualizarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.CerrarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.RecibidasGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RecibidasGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RecibidasGridControl
        '
        Me.RecibidasGridControl.MainView = Me.RecibidasGridView
        Me.RecibidasGridControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RecibidasGridControl.Location = New System.Drawing.Point(12, 12)
        Me.RecibidasGridControl.Name = "RecibidasGridControl"
        Me.RecibidasGridControl.Size = New System.Drawing.Size(876, 500)
        Me.RecibidasGridControl.TabIndex = 0
        '
        'RecibidasGridView
        '
        Me.RecibidasGridView.GridControl = Me.RecibidasGridControl
        Me.RecibidasGridView.Name = "RecibidasGridView"
        Me.RecibidasGridView.OptionsView.ShowGroupPanel = False
        Me.RecibidasGridView.OptionsBehavior.Editable = False
        '
        'VerXmlSimpleButton
        '
        Me.VerXmlSimpleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.VerXmlSimpleButton.Location = New System.Drawing.Point(12, 525)
        Me.VerXmlSimpleButton.Name = "VerXmlSimpleButton"
        Me.VerXmlSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.VerXmlSimpleButton.TabIndex = 1
        Me.VerXmlSimpleButton.Text = "Ver XML"
        '
        'ActualizarSimpleButton
        '
        Me.ActualizarSimpleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ActualizarSimpleButton.Location = New System.Drawing.Point(93, 525)
        Me.ActualizarSimpleButton.Name = "ActualizarSimpleButton"
        Me.ActualizarSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.ActualizarSimpleButton.TabIndex = 2
        Me.ActualizarSimpleButton.Text = "Actualizar"
        '
        'CerrarSimpleButton
        '
        Me.CerrarSimpleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CerrarSimpleButton.Location = New System.Drawing.Point(813, 525)
        Me.CerrarSimpleButton.Name = "CerrarSimpleButton"
        Me.CerrarSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.CerrarSimpleButton.TabIndex = 3
        Me.CerrarSimpleButton.Text = "Cerrar"
        '
        'xFEC630014
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CerrarSimpleButton
        Me.ClientSize = New System.Drawing.Size(900, 560)
        Me.Controls.Add(Me.CerrarSimpleButton)
        Me.Controls.Add(Me.ActualizarSimpleButton)
        Me.Controls.Add(Me.VerXmlSimpleButton)
        Me.Controls.Add(Me.RecibidasGridControl)
        Me.Name = "xFEC630014"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Facturas Recibidas"
        CType(Me.RecibidasGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RecibidasGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RecibidasGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents RecibidasGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents VerXmlSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ActualizarSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CerrarSimpleButton As DevExpress.XtraEditors.SimpleButton
End Class
