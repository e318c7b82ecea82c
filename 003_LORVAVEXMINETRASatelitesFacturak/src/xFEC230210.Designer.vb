<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC230210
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
        Me.ListaGridControl = New DevExpress.XtraGrid.GridControl()
        Me.ListaGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.CerrarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.ListaGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ListaGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ListaGridControl
        '
        Me.ListaGridControl.MainView = Me.ListaGridView
        Me.ListaGridControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListaGridControl.Location = New System.Drawing.Point(12, 12)
        Me.ListaGridControl.Name = "ListaGridControl"
        Me.ListaGridControl.Size = New System.Drawing.Size(736, 400)
        Me.ListaGridControl.TabIndex = 0
        '
        'ListaGridView
        '
        Me.ListaGridView.GridControl = Me.ListaGridControl
        Me.ListaGridView.Name = "ListaGridView"
        Me.ListaGridView.OptionsView.ShowGroupPanel = False
        Me.ListaGridView.OptionsBehavior.Editable = False
        '
        'CerrarSimpleButton
        '
        Me.CerrarSimpleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CerrarSimpleButton.Location = New System.Drawing.Point(673, 425)
        Me.CerrarSimpleButton.Name = "CerrarSimpleButton"
        Me.CerrarSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.CerrarSimpleButton.TabIndex = 1
        Me.CerrarSimpleButton.Text = "Cerrar"
        '
        'xFEC230210
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CerrarSimpleButton
        Me.ClientSize = New System.Drawing.Size(760, 460)
        Me.Controls.Add(Me.CerrarSimpleButton)
        Me.Controls.Add(Me.ListaGridControl)
        Me.Name = "xFEC230210"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Certificados del SAT"
        CType(Me.ListaGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ListaGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListaGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents ListaGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents CerrarSimpleButton As DevExpress.XtraEditors.SimpleButton
End Class
