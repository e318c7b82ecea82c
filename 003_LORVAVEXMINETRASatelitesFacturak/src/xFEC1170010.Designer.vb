<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC1170010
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
        Me.DirectorioLabel = New System.Windows.Forms.Label()
        Me.DirectorioTextBox = New System.Windows.Forms.TextBox()
        Me.PrimeraFilaLabel = New System.Windows.Forms.Label()
        Me.PrimeraFilaNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.CodigoLabel = New System.Windows.Forms.Label()
        Me.CodigoComboBox = New System.Windows.Forms.ComboBox()
        Me.CamposDataGridView = New System.Windows.Forms.DataGridView()
        Me.CampoColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnaColumn = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.AceptarButton = New System.Windows.Forms.Button()
        Me.CancelarButton = New System.Windows.Forms.Button()
        CType(Me.PrimeraFilaNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CamposDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DirectorioLabel
        '
        Me.DirectorioLabel.Location = New System.Drawing.Point(12, 15)
        Me.DirectorioLabel.Size = New System.Drawing.Size(130, 13)
        Me.DirectorioLabel.Text = "Carpeta de entrada:"
        '
        'DirectorioTextBox
        '
        Me.DirectorioTextBox.Location = New System.Drawing.Point(148, 12)
        Me.DirectorioTextBox.Size = New System.Drawing.Size(360, 20)
        Me.DirectorioTextBox.TabIndex = 0
        '
        'PrimeraFilaLabel
        '
        Me.PrimeraFilaLabel.Location = New System.Drawing.Point(12, 41)
        Me.PrimeraFilaLabel.Size = New System.Drawing.Size(130, 13)
        Me.PrimeraFilaLabel.Text = "Primera fila de datos:"
        '
        'PrimeraFilaNumericUpDown
        '
        Me.PrimeraFilaNumericUpDown.Location = New System.Drawing.Point(148, 38)
        Me.PrimeraFilaNumericUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.PrimeraFilaNumericUpDown.Maximum = New Decimal(New Integer() {65536, 0, 0, 0})
        Me.PrimeraFilaNumericUpDown.Size = New System.Drawing.Size(80, 20)
        Me.PrimeraFilaNumericUpDown.TabIndex = 1
        Me.PrimeraFilaNumericUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CodigoLabel
        '
        Me.CodigoLabel.Location = New System.Drawing.Point(12, 67)
        Me.CodigoLabel.Size = New System.Drawing.Size(130, 13)
        Me.CodigoLabel.Text = "Columna del código:"
        '
        'CodigoComboBox
        '
        Me.CodigoComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CodigoComboBox.Location = New System.Drawing.Point(148, 64)
        Me.CodigoComboBox.Size = New System.Drawing.Size(200, 21)
        Me.CodigoComboBox.TabIndex = 2
        '
        'CamposDataGridView
        '
        Me.CamposDataGridView.AllowUserToAddRows = False
        Me.CamposDataGridView.AllowUserToDeleteRows = False
        Me.CamposDataGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CamposDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CampoColumn, Me.ColumnaColumn})
        Me.CamposDataGridView.Location = New System.Drawing.Point(12, 94)
        Me.CamposDataGridView.Size = New System.Drawing.Size(496, 280)
        Me.CamposDataGridView.TabIndex = 3
        '
        'CampoColumn
        '
        Me.CampoColumn.HeaderText = "Campo del proveedor"
        Me.CampoColumn.ReadOnly = True
        Me.CampoColumn.Width = 220
        '
        'ColumnaColumn
        '
        Me.ColumnaColumn.HeaderText = "Columna de la hoja"
        Me.ColumnaColumn.Width = 220
        '
        'AceptarButton
        '
        Me.AceptarButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AceptarButton.Location = New System.Drawing.Point(352, 384)
        Me.AceptarButton.Size = New System.Drawing.Size(75, 23)
        Me.AceptarButton.TabIndex = 4
        Me.AceptarButton.Text = "Aceptar"
        '
        'CancelarButton
        '
        Me.CancelarButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelarButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelarButton.Location = New System.Drawing.Point(433, 384)
        Me.CancelarButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelarButton.TabIndex = 5
        Me.CancelarButton.Text = "Cancelar"
        '
        'xFEC1170010
        '
        Me.AcceptButton = Me.AceptarButton
        Me.CancelButton = Me.CancelarButton
        Me.ClientSize = New System.Drawing.Size(520, 419)
        Me.Controls.Add(Me.DirectorioLabel)
        Me.Controls.Add(Me.DirectorioTextBox)
        Me.Controls.Add(Me.PrimeraFilaLabel)
        Me.Controls.Add(Me.PrimeraFilaNumericUpDown)
        Me.Controls.Add(Me.CodigoLabel)
        Me.Controls.Add(Me.CodigoComboBox)
        Me.Controls.Add(Me.CamposDataGridView)
        Me.Controls.Add(Me.AceptarButton)
        Me.Controls.Add(Me.CancelarButton)
        Me.Name = "xFEC1170010"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Columnas de la carga de proveedores"
        CType(Me.PrimeraFilaNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CamposDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DirectorioLabel As System.Windows.Forms.Label
    Friend WithEvents DirectorioTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PrimeraFilaLabel As System.Windows.Forms.Label
    Friend WithEvents PrimeraFilaNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents CodigoLabel As System.Windows.Forms.Label
    Friend WithEvents CodigoComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents CamposDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents CampoColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnaColumn As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents AceptarButton As System.Windows.Forms.Button
    Friend WithEvents CancelarButton As System.Windows.Forms.Button
End Class
