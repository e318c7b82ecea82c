<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC500215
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
        Me.InstruccionesLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.DetalleGridControl = New DevExpress.XtraGrid.GridControl()
        Me.DetalleGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.DividirSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.CerrarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.DetalleGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DetalleGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'InstruccionesLabelControl
        '
        Me.InstruccionesLabelControl.Location = New System.Drawing.Point(12, 12)
        Me.InstruccionesLabelControl.Name = "InstruccionesLabelControl"
        Me.InstruccionesLabelControl.Size = New System.Drawing.Size(616, 13)
        Me.InstruccionesLabelControl.TabIndex = 0
        Me.InstruccionesLabelControl.Text = "Seleccione los conceptos que pasarán a la nueva Pre-factura."
        '
        'DetalleGridControl
        '
        Me.DetalleGridControl.MainView = Me.DetalleGridView
        Me.DetalleGridControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DetalleGridControl.Location = New System.Drawing.Point(12, 31)
        Me.DetalleGridControl.Name = "DetalleGridControl"
        Me.DetalleGridControl.Size = New System.Drawing.Size(616, 320)
        Me.DetalleGridControl.TabIndex = 1
        '
        'DetalleGridView
        '
        Me.DetalleGridView.GridControl = Me.DetalleGridControl
        Me.DetalleGridView.Name = "DetalleGridView"
        Me.DetalleGridView.OptionsView.ShowGroupPanel = False
        Me.DetalleGridView.OptionsBehavior.Editable = False
        Me.DetalleGridView.OptionsSelection.MultiSelect = True
        '
        'DividirSimpleButton
        '
        Me.DividirSimpleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DividirSimpleButton.Location = New System.Drawing.Point(472, 365)
        Me.DividirSimpleButton.Name = "DividirSimpleButton"
        Me.DividirSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.DividirSimpleButton.TabIndex = 2
        Me.DividirSimpleButton.Text = "Dividir"
        '
        'CerrarSimpleButton
        '
        Me.CerrarSimpleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CerrarSimpleButton.Location = New System.Drawing.Point(553, 365)
        Me.CerrarSimpleButton.Name = "CerrarSimpleButton"
        Me.CerrarSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.CerrarSimpleButton.TabIndex = 3
        Me.CerrarSimpleButton.Text = "Cerrar"
        '
        'xFEC500215
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CerrarSimpleButton
        Me.ClientSize = New System.Drawing.Size(640, 400)
        Me.Controls.Add(Me.CerrarSimpleButton)
        Me.Controls.Add(Me.DividirSimpleButton)
        Me.Controls.Add(Me.DetalleGridControl)
        Me.Controls.Add(Me.InstruccionesLabelControl)
        Me.Name = "xFEC500215"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Dividir Pre-factura"
        CType(Me.DetalleGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DetalleGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents InstruccionesLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents DetalleGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents DetalleGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents DividirSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CerrarSimpleButton As DevExpress.XtraEditors.SimpleButton
End Class
