<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC710010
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
        Me.ReglasGridControl = New DevExpress.XtraGrid.GridControl()
        Me.ReglasGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.NuevaSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.EditarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.ActualizarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.CerrarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.ReglasGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReglasGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ReglasGridControl
        '
        Me.ReglasGridControl.MainView = Me.ReglasGridView
        Me.ReglasGridControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReglasGridControl.Location = New System.Drawing.Point(12, 12)
        Me.ReglasGridControl.Name = "ReglasGridControl"
        Me.ReglasGridControl.Size = New System.Drawing.Size(696, 380)
        Me.ReglasGridControl.TabIndex = 0
        '
        'ReglasGridView
        '
        Me.ReglasGridView.GridControl = Me.ReglasGridControl
        Me.ReglasGridView.Name = "ReglasGridView"
        Me.ReglasGridView.OptionsView.ShowGroupPanel = False
        Me.ReglasGridView.OptionsBehavior.Editable = False
        '
        'NuevaSimpleButton
        '
        Me.NuevaSimpleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NuevaSimpleButton.Location = New System.Drawing.Point(12, 405)
        Me.NuevaSimpleButton.Name = "NuevaSimpleButton"
        Me.NuevaSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.NuevaSimpleButton.TabIndex = 1
        Me.NuevaSimpleButton.Text = "Nueva"
        '
        'EditarSimpleButton
        '
        Me.EditarSimpleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.EditarSimpleButton.Location = New System.Drawing.Point(93, 405)
        Me.EditarSimpleButton.Name = "EditarSimpleButton"
        Me.EditarSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.EditarSimpleButton.TabIndex = 2
        Me.EditarSimpleButton.Text = "Editar"
        '
        'ActualizarSimpleButton
        '
        Me.ActualizarSimpleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ActualizarSimpleButton.Location = New System.Drawing.Point(174, 405)
        Me.ActualizarSimpleButton.Name = "ActualizarSimpleButton"
        Me.ActualizarSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.ActualizarSimpleButton.TabIndex = 3
        Me.ActualizarSimpleButton.Text = "Actualizar"
        '
        'CerrarSimpleButton
        '
        Me.CerrarSimpleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CerrarSimpleButton.Location = New System.Drawing.Point(633, 405)
        Me.CerrarSimpleButton.Name = "CerrarSimpleButton"
        Me.CerrarSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.CerrarSimpleButton.TabIndex = 4
        Me.CerrarSimpleButton.Text = "Cerrar"
        '
        'xFEC710010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CerrarSimpleButton
        Me.ClientSize = New System.Drawing.Size(720, 440)
        Me.Controls.Add(Me.CerrarSimpleButton)
        Me.Controls.Add(Me.ActualizarSimpleButton)
        Me.Controls.Add(Me.EditarSimpleButton)
        Me.Controls.Add(Me.NuevaSimpleButton)
        Me.Controls.Add(Me.ReglasGridControl)
        Me.Name = "xFEC710010"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Reglas de impresión"
        CType(Me.ReglasGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReglasGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ReglasGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents ReglasGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents NuevaSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents EditarSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ActualizarSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CerrarSimpleButton As DevExpress.XtraEditors.SimpleButton
End Class
