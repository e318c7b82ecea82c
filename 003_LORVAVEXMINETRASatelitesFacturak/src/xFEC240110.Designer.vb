<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC240110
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
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC240110))
        Me.xtrwzrdrqst = New DevExpress.XtraWizard.WizardControl()
        Me.cmplctnwzrdpgIntroQue = New DevExpress.XtraWizard.WelcomeWizardPage()
        Me.wzrdpgEleccionManual = New DevExpress.XtraWizard.WizardPage()
        Me.lbltSe = New DevExpress.XtraEditors.LabelControl()
        Me.cmplctnwzrdIntroResulta = New DevExpress.XtraWizard.CompletionWizardPage()
        Me.wzrdpgPideCertificado = New DevExpress.XtraWizard.WizardPage()
        Me.radgrpMonedaFactura = New DevExpress.XtraEditors.RadioGroup()
        Me.wzrdpgEleccionFoliosSolicitados = New DevExpress.XtraWizard.WizardPage()
        Me.txtApprovalNumber = New DevExpress.XtraEditors.TextEdit()
        Me.txtApprovalYear = New DevExpress.XtraEditors.TextEdit()
        Me.txtFirstFolio = New DevExpress.XtraEditors.TextEdit()
        Me.txtLastFolio = New DevExpress.XtraEditors.TextEdit()
        Me.txtFolioFinal = New DevExpress.XtraEditors.TextEdit()
        Me.cmbxSeries = New System.Windows.Forms.ComboBox()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.wzrdpgAsignacionManualFolios = New DevExpress.XtraWizard.WizardPage()
        Me.txtSerie = New DevExpress.XtraEditors.TextEdit()
        Me.txtRfc = New DevExpress.XtraEditors.TextEdit()
        Me.txtAnoAprobacion = New DevExpress.XtraEditors.TextEdit()
        Me.txtNumeroAprobacion = New DevExpress.XtraEditors.TextEdit()
        Me.txtFinalFolios = New DevExpress.XtraEditors.TextEdit()
        Me.cmbxSeriesEdit = New System.Windows.Forms.ComboBox()
        Me.LabelControl14 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl15 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl16 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl17 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl18 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl19 = New DevExpress.XtraEditors.LabelControl()
        Me.cmplctnwzrdPideInfoPrev = New DevExpress.XtraWizard.WizardPage()
        Me.MprgrsbrctrlProgress = New DevExpress.XtraEditors.MarqueeProgressBarControl()
        Me.lblProgress = New DevExpress.XtraEditors.LabelControl()
        Me.wzrdbr1 = New DevExpress.XtraWizard.WizardPage()
        Me.LblFoliosDisp = New DevExpress.XtraEditors.LabelControl()
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        CType(Me.xtrwzrdrqst, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.xtrwzrdrqst.SuspendLayout()
        Me.wzrdpgEleccionManual.SuspendLayout()
        Me.wzrdpgPideCertificado.SuspendLayout()
        CType(Me.radgrpMonedaFactura.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wzrdpgEleccionFoliosSolicitados.SuspendLayout()
        CType(Me.txtApprovalNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtApprovalYear.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFirstFolio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLastFolio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFolioFinal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wzrdpgAsignacionManualFolios.SuspendLayout()
        CType(Me.txtSerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRfc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnoAprobacion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNumeroAprobacion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFinalFolios.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmplctnwzrdPideInfoPrev.SuspendLayout()
        CType(Me.MprgrsbrctrlProgress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wzrdbr1.SuspendLayout()
        Me.SuspendLayout()
        '
        'xtrwzrdrqst
        '
        Me.xtrwzrdrqst.CancelText = "Cancelar Proceso"
        Me.xtrwzrdrqst.Controls.Add(Me.cmplctnwzrdpgIntroQue)
        Me.xtrwzrdrqst.Controls.Add(Me.wzrdpgEleccionManual)
        Me.xtrwzrdrqst.Controls.Add(Me.cmplctnwzrdIntroResulta)
        Me.xtrwzrdrqst.Controls.Add(Me.wzrdpgPideCertificado)
        Me.xtrwzrdrqst.Controls.Add(Me.wzrdpgEleccionFoliosSolicitados)
        Me.xtrwzrdrqst.Controls.Add(Me.wzrdpgAsignacionManualFolios)
        Me.xtrwzrdrqst.Controls.Add(Me.cmplctnwzrdPideInfoPrev)
        Me.xtrwzrdrqst.Controls.Add(Me.wzrdbr1)
        Me.xtrwzrdrqst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.xtrwzrdrqst.FinishText = "&Cerrar"
        Me.xtrwzrdrqst.HelpText = "Ayuda"
        Me.xtrwzrdrqst.Location = New System.Drawing.Point(0, 0)
        Me.xtrwzrdrqst.Name = "xtrwzrdrqst"
        Me.xtrwzrdrqst.NextText = "Continuar >"
        Me.xtrwzrdrqst.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.cmplctnwzrdpgIntroQue, Me.wzrdpgEleccionManual, Me.wzrdpgPideCertificado, Me.wzrdpgEleccionFoliosSolicitados, Me.wzrdpgAsignacionManualFolios, Me.wzrdbr1, Me.cmplctnwzrdPideInfoPrev, Me.cmplctnwzrdIntroResulta})
        Me.xtrwzrdrqst.PreviousText = "< Atrás"
        Me.xtrwzrdrqst.Size = New System.Drawing.Size(453, 314)
        Me.xtrwzrdrqst.Text = "Asistente de Solicitud de Folios"
        '
        'cmplctnwzrdpgIntroQue
        '
        Me.cmplctnwzrdpgIntroQue.IntroductionText = "Asistente de Solicitud de Folios"
        Me.cmplctnwzrdpgIntroQue.Name = "xfrmProvision"
        Me.cmplctnwzrdpgIntroQue.ProceedText = "&Empezar >"
        Me.cmplctnwzrdpgIntroQue.Size = New System.Drawing.Size(236, 182)
        Me.cmplctnwzrdpgIntroQue.Text = "Asistente de solicitud"
        '
        'wzrdpgEleccionManual
        '
        Me.wzrdpgEleccionManual.Controls.Add(Me.lbltSe)
        Me.wzrdpgEleccionManual.DescriptionText = "Tienes 2 métodos para realizar esta operacion, Puedes hacerlo de manera automátic" &
    "a o manual, escoge el que desees:"
        Me.wzrdpgEleccionManual.Name = "wzrdpgEleccionManual"
        Me.wzrdpgEleccionManual.Size = New System.Drawing.Size(421, 171)
        Me.wzrdpgEleccionManual.Text = "Asistente de Solicitud de Folios para Facturas Electrónicas (CFDi´s)"
        '
        'lbltSe
        '
        Me.lbltSe.Location = New System.Drawing.Point(5, 3)
        Me.lbltSe.Name = "lbltSe"
        Me.lbltSe.Size = New System.Drawing.Size(413, 117)
        Me.lbltSe.TabIndex = 1
        Me.lbltSe.Text = resources.GetString("lbltSe.Text")
        '
        'cmplctnwzrdIntroResulta
        '
        Me.cmplctnwzrdIntroResulta.FinishText = "&Cerrar"
        Me.cmplctnwzrdIntroResulta.Name = "cmplctnwzrdIntroResulta"
        Me.cmplctnwzrdIntroResulta.ProceedText = "&Empezar >"
        Me.cmplctnwzrdIntroResulta.Size = New System.Drawing.Size(236, 159)
        Me.cmplctnwzrdIntroResulta.Text = "Resultado de Solicitud"
        '
        'wzrdpgPideCertificado
        '
        Me.wzrdpgPideCertificado.Controls.Add(Me.radgrpMonedaFactura)
        Me.wzrdpgPideCertificado.DescriptionText = "¿Del Folio del Certificado sobre el cual se van a Solicitar Folios Timbrados?:"
        Me.wzrdpgPideCertificado.Name = "wzrdpgPideCertificado"
        Me.wzrdpgPideCertificado.Size = New System.Drawing.Size(421, 171)
        Me.wzrdpgPideCertificado.Text = "Se solicitan Folios Timbrados"
        '
        'radgrpMonedaFactura
        '
        Me.radgrpMonedaFactura.Location = New System.Drawing.Point(23, 32)
        Me.radgrpMonedaFactura.Name = "radgrpMonedaFactura"
        Me.radgrpMonedaFactura.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "MXN - Pesos"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "USD - Dolares")})
        Me.radgrpMonedaFactura.Size = New System.Drawing.Size(375, 105)
        Me.radgrpMonedaFactura.TabIndex = 0
        '
        'wzrdpgEleccionFoliosSolicitados
        '
        Me.wzrdpgEleccionFoliosSolicitados.Controls.Add(Me.txtApprovalNumber)
        Me.wzrdpgEleccionFoliosSolicitados.Controls.Add(Me.txtApprovalYear)
        Me.wzrdpgEleccionFoliosSolicitados.Controls.Add(Me.txtFirstFolio)
        Me.wzrdpgEleccionFoliosSolicitados.Controls.Add(Me.txtLastFolio)
        Me.wzrdpgEleccionFoliosSolicitados.Controls.Add(Me.txtFolioFinal)
        Me.wzrdpgEleccionFoliosSolicitados.Controls.Add(Me.cmbxSeries)
        Me.wzrdpgEleccionFoliosSolicitados.Controls.Add(Me.LabelControl7)
        Me.wzrdpgEleccionFoliosSolicitados.Controls.Add(Me.LabelControl3)
        Me.wzrdpgEleccionFoliosSolicitados.Controls.Add(Me.LabelControl5)
        Me.wzrdpgEleccionFoliosSolicitados.Controls.Add(Me.LabelControl2)
        Me.wzrdpgEleccionFoliosSolicitados.Controls.Add(Me.LabelControl4)
        Me.wzrdpgEleccionFoliosSolicitados.Controls.Add(Me.LabelControl1)
        Me.wzrdpgEleccionFoliosSolicitados.DescriptionText = "Selecciona la serie y el rango de folios para ser solicitados, recuerda que los f" &
    "olios son generados apartir del ultimo folio que timbraste:"
        Me.wzrdpgEleccionFoliosSolicitados.Name = "wzrdpgEleccionFoliosSolicitados"
        Me.wzrdpgEleccionFoliosSolicitados.Size = New System.Drawing.Size(421, 171)
        Me.wzrdpgEleccionFoliosSolicitados.Text = "Tipo de Folios requeridos"
        '
        'txtApprovalNumber
        '
        Me.txtApprovalNumber.Location = New System.Drawing.Point(175, 35)
        Me.txtApprovalNumber.Name = "txtApprovalNumber"
        Me.txtApprovalNumber.Size = New System.Drawing.Size(112, 20)
        Me.txtApprovalNumber.TabIndex = 2
        '
        'txtApprovalYear
        '
        Me.txtApprovalYear.Location = New System.Drawing.Point(175, 123)
        Me.txtApprovalYear.Name = "txtApprovalYear"
        Me.txtApprovalYear.Size = New System.Drawing.Size(68, 20)
        Me.txtApprovalYear.TabIndex = 6
        '
        'txtFirstFolio
        '
        Me.txtFirstFolio.Location = New System.Drawing.Point(175, 101)
        Me.txtFirstFolio.Name = "txtFirstFolio"
        Me.txtFirstFolio.Size = New System.Drawing.Size(68, 20)
        Me.txtFirstFolio.TabIndex = 5
        '
        'txtLastFolio
        '
        Me.txtLastFolio.Location = New System.Drawing.Point(175, 57)
        Me.txtLastFolio.Name = "txtLastFolio"
        Me.txtLastFolio.Size = New System.Drawing.Size(68, 20)
        Me.txtLastFolio.TabIndex = 3
        '
        'txtFolioFinal
        '
        Me.txtFolioFinal.Location = New System.Drawing.Point(175, 79)
        Me.txtFolioFinal.Name = "txtFolioFinal"
        Me.txtFolioFinal.Size = New System.Drawing.Size(68, 20)
        Me.txtFolioFinal.TabIndex = 4
        '
        'cmbxSeries
        '
        Me.cmbxSeries.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxSeries.FormattingEnabled = True
        Me.cmbxSeries.Location = New System.Drawing.Point(175, 12)
        Me.cmbxSeries.Name = "cmbxSeries"
        Me.cmbxSeries.Size = New System.Drawing.Size(112, 21)
        Me.cmbxSeries.TabIndex = 1
        '
        'LabelControl7
        '
        Me.LabelControl7.Location = New System.Drawing.Point(80, 126)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(54, 13)
        Me.LabelControl7.TabIndex = 5
        Me.LabelControl7.Text = "Año &folio:"
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(80, 104)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(59, 13)
        Me.LabelControl3.TabIndex = 4
        Me.LabelControl3.Text = "&Folio inicial:"
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(80, 82)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(83, 13)
        Me.LabelControl5.TabIndex = 3
        Me.LabelControl5.Text = "Pedir rango &final:"
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(80, 60)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(81, 13)
        Me.LabelControl2.TabIndex = 2
        Me.LabelControl2.Text = "Pedir &Aprobación:"
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(80, 38)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(31, 13)
        Me.LabelControl4.TabIndex = 1
        Me.LabelControl4.Text = "RFC:"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(80, 15)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(27, 13)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "&Serie:"
        '
        'wzrdpgAsignacionManualFolios
        '
        Me.wzrdpgAsignacionManualFolios.Controls.Add(Me.txtSerie)
        Me.wzrdpgAsignacionManualFolios.Controls.Add(Me.txtRfc)
        Me.wzrdpgAsignacionManualFolios.Controls.Add(Me.txtAnoAprobacion)
        Me.wzrdpgAsignacionManualFolios.Controls.Add(Me.txtNumeroAprobacion)
        Me.wzrdpgAsignacionManualFolios.Controls.Add(Me.txtFinalFolios)
        Me.wzrdpgAsignacionManualFolios.Controls.Add(Me.cmbxSeriesEdit)
        Me.wzrdpgAsignacionManualFolios.Controls.Add(Me.LabelControl14)
        Me.wzrdpgAsignacionManualFolios.Controls.Add(Me.LabelControl15)
        Me.wzrdpgAsignacionManualFolios.Controls.Add(Me.LabelControl16)
        Me.wzrdpgAsignacionManualFolios.Controls.Add(Me.LabelControl17)
        Me.wzrdpgAsignacionManualFolios.Controls.Add(Me.LabelControl18)
        Me.wzrdpgAsignacionManualFolios.Controls.Add(Me.LabelControl19)
        Me.wzrdpgAsignacionManualFolios.DescriptionText = "Captura la información del que facturarás posteriormente:"
        Me.wzrdpgAsignacionManualFolios.Name = "wzrdpgAsignacionManualFolios"
        Me.wzrdpgAsignacionManualFolios.Size = New System.Drawing.Size(421, 171)
        Me.wzrdpgAsignacionManualFolios.Text = "Captura el RFC y la Serie"
        '
        'txtSerie
        '
        Me.txtSerie.Location = New System.Drawing.Point(202, 42)
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(112, 20)
        Me.txtSerie.TabIndex = 2
        '
        'txtRfc
        '
        Me.txtRfc.Location = New System.Drawing.Point(202, 130)
        Me.txtRfc.Name = "txtRfc"
        Me.txtRfc.Size = New System.Drawing.Size(68, 20)
        Me.txtRfc.TabIndex = 6
        '
        'txtAnoAprobacion
        '
        Me.txtAnoAprobacion.Location = New System.Drawing.Point(202, 108)
        Me.txtAnoAprobacion.Name = "txtAnoAprobacion"
        Me.txtAnoAprobacion.Size = New System.Drawing.Size(68, 20)
        Me.txtAnoAprobacion.TabIndex = 5
        '
        'txtNumeroAprobacion
        '
        Me.txtNumeroAprobacion.Location = New System.Drawing.Point(202, 64)
        Me.txtNumeroAprobacion.Name = "txtNumeroAprobacion"
        Me.txtNumeroAprobacion.Size = New System.Drawing.Size(68, 20)
        Me.txtNumeroAprobacion.TabIndex = 3
        '
        'txtFinalFolios
        '
        Me.txtFinalFolios.Location = New System.Drawing.Point(202, 86)
        Me.txtFinalFolios.Name = "txtFinalFolios"
        Me.txtFinalFolios.Size = New System.Drawing.Size(68, 20)
        Me.txtFinalFolios.TabIndex = 4
        '
        'cmbxSeriesEdit
        '
        Me.cmbxSeriesEdit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxSeriesEdit.FormattingEnabled = True
        Me.cmbxSeriesEdit.Location = New System.Drawing.Point(202, 19)
        Me.cmbxSeriesEdit.Name = "cmbxSeriesEdit"
        Me.cmbxSeriesEdit.Size = New System.Drawing.Size(112, 21)
        Me.cmbxSeriesEdit.TabIndex = 1
        '
        'LabelControl14
        '
        Me.LabelControl14.Location = New System.Drawing.Point(107, 133)
        Me.LabelControl14.Name = "LabelControl14"
        Me.LabelControl14.Size = New System.Drawing.Size(54, 13)
        Me.LabelControl14.TabIndex = 17
        Me.LabelControl14.Text = "Año &folio:"
        '
        'LabelControl15
        '
        Me.LabelControl15.Location = New System.Drawing.Point(107, 111)
        Me.LabelControl15.Name = "LabelControl15"
        Me.LabelControl15.Size = New System.Drawing.Size(59, 13)
        Me.LabelControl15.TabIndex = 16
        Me.LabelControl15.Text = "&Folio inicial:"
        '
        'LabelControl16
        '
        Me.LabelControl16.Location = New System.Drawing.Point(107, 89)
        Me.LabelControl16.Name = "LabelControl16"
        Me.LabelControl16.Size = New System.Drawing.Size(83, 13)
        Me.LabelControl16.TabIndex = 15
        Me.LabelControl16.Text = "Pedir rango &final:"
        '
        'LabelControl17
        '
        Me.LabelControl17.Location = New System.Drawing.Point(107, 67)
        Me.LabelControl17.Name = "LabelControl17"
        Me.LabelControl17.Size = New System.Drawing.Size(81, 13)
        Me.LabelControl17.TabIndex = 14
        Me.LabelControl17.Text = "Pedir &Aprobación:"
        '
        'LabelControl18
        '
        Me.LabelControl18.Location = New System.Drawing.Point(107, 22)
        Me.LabelControl18.Name = "LabelControl18"
        Me.LabelControl18.Size = New System.Drawing.Size(31, 13)
        Me.LabelControl18.TabIndex = 13
        Me.LabelControl18.Text = "RFC:"
        '
        'LabelControl19
        '
        Me.LabelControl19.Location = New System.Drawing.Point(107, 45)
        Me.LabelControl19.Name = "LabelControl19"
        Me.LabelControl19.Size = New System.Drawing.Size(27, 13)
        Me.LabelControl19.TabIndex = 12
        Me.LabelControl19.Text = "&Serie:"
        '
        'cmplctnwzrdPideInfoPrev
        '
        Me.cmplctnwzrdPideInfoPrev.Controls.Add(Me.MprgrsbrctrlProgress)
        Me.cmplctnwzrdPideInfoPrev.Controls.Add(Me.lblProgress)
        Me.cmplctnwzrdPideInfoPrev.DescriptionText = "Recuperando la información del emisor a partir de su certificado..."
        Me.cmplctnwzrdPideInfoPrev.Name = "wzrdpgPideInfoPrev"
        Me.cmplctnwzrdPideInfoPrev.Size = New System.Drawing.Size(421, 171)
        Me.cmplctnwzrdPideInfoPrev.Text = "Pidiendo Información Previa..."
        '
        'MprgrsbrctrlProgress
        '
        Me.MprgrsbrctrlProgress.EditValue = 0
        Me.MprgrsbrctrlProgress.Location = New System.Drawing.Point(49, 76)
        Me.MprgrsbrctrlProgress.Name = "mprgrsbrctrlProgress"
        Me.MprgrsbrctrlProgress.Properties.ProgressAnimationMode = DevExpress.Utils.Drawing.ProgressAnimationMode.Cycle
        Me.MprgrsbrctrlProgress.Size = New System.Drawing.Size(323, 16)
        Me.MprgrsbrctrlProgress.TabIndex = 1
        '
        'lblProgress
        '
        Me.lblProgress.Location = New System.Drawing.Point(49, 57)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(85, 13)
        Me.lblProgress.TabIndex = 0
        Me.lblProgress.Text = "Cargando estado..."
        '
        'wzrdbr1
        '
        Me.wzrdbr1.Controls.Add(Me.LblFoliosDisp)
        Me.wzrdbr1.DescriptionText = "Informacion del proceso"
        Me.wzrdbr1.Name = "wzrdbr1"
        Me.wzrdbr1.Size = New System.Drawing.Size(421, 171)
        Me.wzrdbr1.Text = "Proceso finalizado"
        '
        'LblFoliosDisp
        '
        Me.LblFoliosDisp.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LblFoliosDisp.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LblFoliosDisp.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        Me.LblFoliosDisp.Location = New System.Drawing.Point(14, 13)
        Me.LblFoliosDisp.Name = "lblFoliosDisp"
        Me.LblFoliosDisp.Size = New System.Drawing.Size(391, 142)
        Me.LblFoliosDisp.TabIndex = 0
        Me.LblFoliosDisp.Text = "Informacion del Proceso"
        '
        'DefaultLookAndFeel1
        '
        Me.DefaultLookAndFeel1.LookAndFeel.SkinName = "Seven"
        '
        'xFEC240110
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(453, 314)
        Me.Controls.Add(Me.xtrwzrdrqst)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xFEC240110"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Asistente de Solicitud de Folios"
        CType(Me.xtrwzrdrqst, System.ComponentModel.ISupportInitialize).EndInit()
        Me.xtrwzrdrqst.ResumeLayout(False)
        Me.wzrdpgEleccionManual.ResumeLayout(False)
        Me.wzrdpgEleccionManual.PerformLayout()
        Me.wzrdpgPideCertificado.ResumeLayout(False)
        CType(Me.radgrpMonedaFactura.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wzrdpgEleccionFoliosSolicitados.ResumeLayout(False)
        Me.wzrdpgEleccionFoliosSolicitados.PerformLayout()
        CType(Me.txtApprovalNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtApprovalYear.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFirstFolio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLastFolio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFolioFinal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wzrdpgAsignacionManualFolios.ResumeLayout(False)
        Me.wzrdpgAsignacionManualFolios.PerformLayout()
        CType(Me.txtSerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRfc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnoAprobacion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNumeroAprobacion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFinalFolios.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmplctnwzrdPideInfoPrev.ResumeLayout(False)
        Me.cmplctnwzrdPideInfoPrev.PerformLayout()
        CType(Me.MprgrsbrctrlProgress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wzrdbr1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents xtrwzrdrqst As DevExpress.XtraWizard.WizardControl
    Friend WithEvents cmplctnwzrdpgIntroQue As DevExpress.XtraWizard.WelcomeWizardPage
    Friend WithEvents wzrdpgEleccionManual As DevExpress.XtraWizard.WizardPage
    Friend WithEvents cmplctnwzrdIntroResulta As DevExpress.XtraWizard.CompletionWizardPage
    Friend WithEvents wzrdpgPideCertificado As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lbltSe As DevExpress.XtraEditors.LabelControl
    Friend WithEvents wzrdpgEleccionFoliosSolicitados As DevExpress.XtraWizard.WizardPage
    Friend WithEvents wzrdpgAsignacionManualFolios As DevExpress.XtraWizard.WizardPage
    Friend WithEvents radgrpMonedaFactura As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtApprovalNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtApprovalYear As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtFirstFolio As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtLastFolio As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtFolioFinal As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cmbxSeries As ComboBox
    Friend WithEvents txtSerie As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtRfc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtAnoAprobacion As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtNumeroAprobacion As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtFinalFolios As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cmbxSeriesEdit As ComboBox
    Friend WithEvents LabelControl14 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl15 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl16 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl17 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl18 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl19 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmplctnwzrdPideInfoPrev As DevExpress.XtraWizard.WizardPage
    Friend WithEvents MprgrsbrctrlProgress As DevExpress.XtraEditors.MarqueeProgressBarControl
    Friend WithEvents lblProgress As DevExpress.XtraEditors.LabelControl
    Friend WithEvents wzrdbr1 As DevExpress.XtraWizard.WizardPage
    Friend WithEvents LblFoliosDisp As DevExpress.XtraEditors.LabelControl
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
End Class
