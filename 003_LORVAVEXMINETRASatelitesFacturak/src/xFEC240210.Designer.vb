<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC240210
    Inherits DevExpress.XtraEditors.XtraForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC240210))
        Me.wzcSerie = New DevExpress.XtraWizard.WizardControl()
        Me.wzpBienvenida = New DevExpress.XtraWizard.WelcomeWizardPage()
        Me.wzpArchivo = New DevExpress.XtraWizard.WizardPage()
        Me.lblArchivo = New DevExpress.XtraEditors.LabelControl()
        Me.bedArchivo = New DevExpress.XtraEditors.ButtonEdit()
        Me.wzpFinal = New DevExpress.XtraWizard.CompletionWizardPage()
        Me.wzpTipoSerie = New DevExpress.XtraWizard.WizardPage()
        Me.chkTimbraFactura = New System.Windows.Forms.CheckBox()
        Me.cboTipoComprobante = New System.Windows.Forms.ComboBox()
        Me.lblTipoComprobante = New DevExpress.XtraEditors.LabelControl()
        Me.wzpResumen = New DevExpress.XtraWizard.WizardPage()
        Me.lblResumen = New DevExpress.XtraEditors.LabelControl()
        Me.ofdArchivo = New System.Windows.Forms.OpenFileDialog()
        Me.rptListadoCFDs = New CachedRpt_Fctrk_CFDsListado()
        CType(Me.wzcSerie, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wzcSerie.SuspendLayout()
        Me.wzpArchivo.SuspendLayout()
        CType(Me.bedArchivo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wzpTipoSerie.SuspendLayout()
        Me.wzpResumen.SuspendLayout()
        Me.SuspendLayout()
        '
        'wzcSerie
        '
        Me.wzcSerie.CancelText = p.a(-2138053251)
        Me.wzcSerie.Controls.Add(Me.wzpBienvenida)
        Me.wzcSerie.Controls.Add(Me.wzpArchivo)
        Me.wzcSerie.Controls.Add(Me.wzpFinal)
        Me.wzcSerie.Controls.Add(Me.wzpTipoSerie)
        Me.wzcSerie.Controls.Add(Me.wzpResumen)
        Me.wzcSerie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wzcSerie.FinishText = p.a(-2138137284)
        Me.wzcSerie.HelpText = p.a(-2138137329)
        Me.wzcSerie.Location = New System.Drawing.Point(0, 0)
        Me.wzcSerie.Name = p.a(-2138157457)
        Me.wzcSerie.NextText = p.a(-2138157502)
        Me.wzcSerie.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.wzpBienvenida, Me.wzpArchivo, Me.wzpTipoSerie, Me.wzpResumen, Me.wzpFinal})
        Me.wzcSerie.PreviousText = p.a(-2138157481)
        Me.wzcSerie.Size = New System.Drawing.Size(443, 304)
        Me.wzcSerie.Text = p.a(-2138161028)
        '
        'wzpBienvenida
        '
        Me.wzpBienvenida.IntroductionText = p.a(-2138161063)
        Me.wzpBienvenida.Name = p.a(-2138160907)
        Me.wzpBienvenida.ProceedText = p.a(-2138157431)
        Me.wzpBienvenida.Size = New System.Drawing.Size(226, 171)
        Me.wzpBienvenida.Text = p.a(-2138157198)
        '
        'wzpArchivo
        '
        Me.wzpArchivo.Controls.Add(Me.bedArchivo)
        Me.wzpArchivo.Controls.Add(Me.lblArchivo)
        Me.wzpArchivo.DescriptionText = p.a(-2138160954)
        Me.wzpArchivo.Name = p.a(-2138160964)
        Me.wzpArchivo.Size = New System.Drawing.Size(411, 159)
        Me.wzpArchivo.Text = p.a(-2138161012)
        '
        'lblArchivo
        '
        Me.lblArchivo.Location = New System.Drawing.Point(23, 50)
        Me.lblArchivo.Name = p.a(-2138055560)
        Me.lblArchivo.Size = New System.Drawing.Size(43, 13)
        Me.lblArchivo.TabIndex = 1
        Me.lblArchivo.Text = p.a(-2138074836)
        '
        'bedArchivo
        '
        Me.bedArchivo.Location = New System.Drawing.Point(23, 69)
        Me.bedArchivo.Name = p.a(-2138160792)
        Me.bedArchivo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.bedArchivo.Size = New System.Drawing.Size(365, 20)
        Me.bedArchivo.TabIndex = 0
        '
        'wzpFinal
        '
        Me.wzpFinal.FinishText = p.a(-2138160775)
        Me.wzpFinal.Name = p.a(-2138157160)
        Me.wzpFinal.ProceedText = p.a(-2138160890)
        Me.wzpFinal.Size = New System.Drawing.Size(226, 148)
        Me.wzpFinal.Text = p.a(-2138160643)
        '
        'wzpTipoSerie
        '
        Me.wzpTipoSerie.Controls.Add(Me.chkTimbraFactura)
        Me.wzpTipoSerie.Controls.Add(Me.cboTipoComprobante)
        Me.wzpTipoSerie.Controls.Add(Me.lblTipoComprobante)
        Me.wzpTipoSerie.DescriptionText = p.a(-2138160735)
        Me.wzpTipoSerie.Name = p.a(-2138160749)
        Me.wzpTipoSerie.Size = New System.Drawing.Size(411, 159)
        Me.wzpTipoSerie.Text = p.a(-2138134265)
        '
        'chkTimbraFactura
        '
        Me.chkTimbraFactura.AutoSize = True
        Me.chkTimbraFactura.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTimbraFactura.Checked = True
        Me.chkTimbraFactura.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTimbraFactura.Location = New System.Drawing.Point(90, 96)
        Me.chkTimbraFactura.Name = p.a(-2138160536)
        Me.chkTimbraFactura.Size = New System.Drawing.Size(105, 17)
        Me.chkTimbraFactura.TabIndex = 2
        Me.chkTimbraFactura.Text = p.a(-2138160575)
        Me.chkTimbraFactura.UseVisualStyleBackColor = True
        '
        'cboTipoComprobante
        '
        Me.cboTipoComprobante.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTipoComprobante.FormattingEnabled = True
        Me.cboTipoComprobante.Location = New System.Drawing.Point(181, 69)
        Me.cboTipoComprobante.Name = p.a(-2138160553)
        Me.cboTipoComprobante.Size = New System.Drawing.Size(148, 21)
        Me.cboTipoComprobante.TabIndex = 1
        '
        'lblTipoComprobante
        '
        Me.lblTipoComprobante.Location = New System.Drawing.Point(81, 72)
        Me.lblTipoComprobante.Name = p.a(-2138078680)
        Me.lblTipoComprobante.Size = New System.Drawing.Size(94, 13)
        Me.lblTipoComprobante.TabIndex = 0
        Me.lblTipoComprobante.Text = p.a(-2138074820)
        '
        'wzpResumen
        '
        Me.wzpResumen.Controls.Add(Me.lblResumen)
        Me.wzpResumen.DescriptionText = p.a(-2138160603)
        Me.wzpResumen.Name = p.a(-2138160620)
        Me.wzpResumen.Size = New System.Drawing.Size(411, 159)
        Me.wzpResumen.Text = p.a(-2138160413)
        '
        'lblResumen
        '
        Me.lblResumen.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lblResumen.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblResumen.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.lblResumen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblResumen.Location = New System.Drawing.Point(0, 0)
        Me.lblResumen.Name = p.a(-2138160443)
        Me.lblResumen.Size = New System.Drawing.Size(411, 159)
        Me.lblResumen.TabIndex = 0
        Me.lblResumen.Text = p.a(-2138117194)
        '
        'ofdArchivo
        '
        Me.ofdArchivo.FileName = p.a(-2138054862)
        '
        'xFEC240210
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(443, 304)
        Me.Controls.Add(Me.wzcSerie)
        Me.Icon = CType(resources.GetObject(p.a(-2138135865)), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = p.a(-2138160429)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = p.a(-2138159938)
        CType(Me.wzcSerie, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wzcSerie.ResumeLayout(False)
        Me.wzpArchivo.ResumeLayout(False)
        Me.wzpArchivo.PerformLayout()
        CType(Me.bedArchivo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wzpTipoSerie.ResumeLayout(False)
        Me.wzpTipoSerie.PerformLayout()
        Me.wzpResumen.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents wzcSerie As DevExpress.XtraWizard.WizardControl
    Friend WithEvents wzpBienvenida As DevExpress.XtraWizard.WelcomeWizardPage
    Friend WithEvents wzpArchivo As DevExpress.XtraWizard.WizardPage
    Friend WithEvents wzpFinal As DevExpress.XtraWizard.CompletionWizardPage
    Friend WithEvents bedArchivo As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents lblArchivo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents wzpTipoSerie As DevExpress.XtraWizard.WizardPage
    Friend WithEvents cboTipoComprobante As System.Windows.Forms.ComboBox
    Friend WithEvents lblTipoComprobante As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ofdArchivo As System.Windows.Forms.OpenFileDialog
    Friend WithEvents wzpResumen As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lblResumen As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkTimbraFactura As System.Windows.Forms.CheckBox
    Friend WithEvents rptListadoCFDs As CachedRpt_Fctrk_CFDsListado
End Class
