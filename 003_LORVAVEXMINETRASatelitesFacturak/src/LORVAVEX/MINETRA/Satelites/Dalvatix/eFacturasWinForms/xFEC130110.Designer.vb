Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms
Imports LORVAVEX.PROCNASA.BusinessLayer

Namespace Global.LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC130110
    Inherits LORVAVEX.MINETRA.WinForms.MinetraGeneralXtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.se_Retencion = New DevExpress.XtraEditors.SpinEdit()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAccept = New DevExpress.XtraEditors.SimpleButton()
        Me.med_Detalle = New DevExpress.XtraEditors.MemoEdit()
        Me.btnsel_ArchivoTexto = New DevExpress.XtraEditors.ButtonEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.se_Retencion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.med_Detalle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnsel_ArchivoTexto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusMinetraXtraStatusBar
        '
        Me.StatusMinetraXtraStatusBar.Location = New System.Drawing.Point(0, 406)
        Me.StatusMinetraXtraStatusBar.Size = New System.Drawing.Size(644, 27)
        Me.StatusMinetraXtraStatusBar.Version = ""
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.se_Retencion)
        Me.LayoutControl1.Controls.Add(Me.btnCancel)
        Me.LayoutControl1.Controls.Add(Me.btnAccept)
        Me.LayoutControl1.Controls.Add(Me.med_Detalle)
        Me.LayoutControl1.Controls.Add(Me.btnsel_ArchivoTexto)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(644, 406)
        Me.LayoutControl1.TabIndex = 1
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'se_Retencion
        '
        Me.se_Retencion.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.se_Retencion.Location = New System.Drawing.Point(107, 36)
        Me.se_Retencion.Name = "se_Retencion"
        Me.se_Retencion.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.se_Retencion.Properties.DisplayFormat.FormatString = "p2"
        Me.se_Retencion.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.se_Retencion.Properties.EditFormat.FormatString = "p2"
        Me.se_Retencion.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.se_Retencion.Properties.MaxValue = New Decimal(New Integer() {100, 0, 0, 0})
        Me.se_Retencion.Size = New System.Drawing.Size(525, 20)
        Me.se_Retencion.StyleController = Me.LayoutControl1
        Me.se_Retencion.TabIndex = 8
        '
        'btnCancel
        '
        Me.btnCancel.Image = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.ImageDefaults.BACK_24x24
        Me.btnCancel.Location = New System.Drawing.Point(537, 372)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(95, 22)
        Me.btnCancel.StyleController = Me.LayoutControl1
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancelar"
        '
        'btnAccept
        '
        Me.btnAccept.Image = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.ImageDefaults.OK_24x24
        Me.btnAccept.Location = New System.Drawing.Point(441, 372)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(92, 22)
        Me.btnAccept.StyleController = Me.LayoutControl1
        Me.btnAccept.TabIndex = 6
        Me.btnAccept.Text = "Aceptar"
        '
        'med_Detalle
        '
        Me.med_Detalle.Location = New System.Drawing.Point(107, 60)
        Me.med_Detalle.Name = "med_Detalle"
        Me.med_Detalle.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.med_Detalle.Properties.Appearance.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.med_Detalle.Properties.Appearance.Options.UseBackColor = True
        Me.med_Detalle.Properties.Appearance.Options.UseFont = True
        Me.med_Detalle.Properties.NullValuePrompt = "Ingrese el Detalle"
        Me.med_Detalle.Properties.ReadOnly = True
        Me.med_Detalle.Properties.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.med_Detalle.Properties.WordWrap = False
        Me.med_Detalle.Size = New System.Drawing.Size(525, 308)
        Me.med_Detalle.StyleController = Me.LayoutControl1
        Me.med_Detalle.TabIndex = 5
        '
        'btnsel_ArchivoTexto
        '
        Me.btnsel_ArchivoTexto.Location = New System.Drawing.Point(107, 12)
        Me.btnsel_ArchivoTexto.Name = "btnsel_ArchivoTexto"
        Me.btnsel_ArchivoTexto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.btnsel_ArchivoTexto.Size = New System.Drawing.Size(525, 20)
        Me.btnsel_ArchivoTexto.StyleController = Me.LayoutControl1
        Me.btnsel_ArchivoTexto.TabIndex = 4
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem2, Me.LayoutControlItem3, Me.LayoutControlItem5, Me.LayoutControlItem6, Me.EmptySpaceItem1, Me.LayoutControlItem1})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.OptionsItemText.TextToControlDistance = 2
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(644, 406)
        Me.LayoutControlGroup1.Text = "LayoutControlGroup1"
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.btnsel_ArchivoTexto
        Me.LayoutControlItem2.CustomizationFormText = "Archivo Texto:"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem1"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(624, 24)
        Me.LayoutControlItem2.Text = "Archivo Texto:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(91, 13)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.med_Detalle
        Me.LayoutControlItem3.CustomizationFormText = "Detalle:"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 48)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(624, 312)
        Me.LayoutControlItem3.Text = "Detalle:"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(91, 13)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.btnAccept
        Me.LayoutControlItem5.CustomizationFormText = "LayoutControlItem5"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(429, 360)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(96, 26)
        Me.LayoutControlItem5.Text = "LayoutControlItem5"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextToControlDistance = 0
        Me.LayoutControlItem5.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.btnCancel
        Me.LayoutControlItem6.CustomizationFormText = "LayoutControlItem6"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(525, 360)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(99, 26)
        Me.LayoutControlItem6.Text = "LayoutControlItem6"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextToControlDistance = 0
        Me.LayoutControlItem6.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 360)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(429, 26)
        Me.EmptySpaceItem1.Text = "EmptySpaceItem1"
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.se_Retencion
        Me.LayoutControlItem1.CustomizationFormText = "Retención IVA:"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(624, 24)
        Me.LayoutControlItem1.Text = "Retención IVA:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(91, 13)
        '
        'xFEC130110
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(644, 433)
        Me.Controls.Add(Me.LayoutControl1)
        Me.Name = ""
        Me.Controls.SetChildIndex(Me.StatusMinetraXtraStatusBar, 0)
        Me.Controls.SetChildIndex(Me.LayoutControl1, 0)
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.se_Retencion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.med_Detalle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnsel_ArchivoTexto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents btnsel_ArchivoTexto As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents med_Detalle As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAccept As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents se_Retencion As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
