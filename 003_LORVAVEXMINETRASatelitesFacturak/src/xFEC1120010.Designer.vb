<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC1120010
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
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.TxtRazonSocial = New DevExpress.XtraEditors.TextEdit()
        Me.TipoEntidad = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TxtNumRegIdTrib = New DevExpress.XtraEditors.TextEdit()
        Me.TipoEntidad0 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ResidenciaFiscalTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.LciResidenciaFiscal = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FechaPagoDateEdit = New DevExpress.XtraEditors.DateEdit()
        Me.lcFecha_Pago = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FormaPagoTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.LciFormaPago = New DevExpress.XtraLayout.LayoutControlItem()
        Me.MonedaComboBoxEdit = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LciMoneda = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TipoCambioTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.LciTipoCambio = New DevExpress.XtraLayout.LayoutControlItem()
        Me.NumOperacionTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.LciNumOperacion = New DevExpress.XtraLayout.LayoutControlItem()
        Me.RfcEmisorCtaOrdTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.LciRfcEmisorCtaOrd = New DevExpress.XtraLayout.LayoutControlItem()
        Me.txtCuentaOrdenante = New DevExpress.XtraEditors.TextEdit()
        Me.LciCtaOrdenante = New DevExpress.XtraLayout.LayoutControlItem()
        Me.RfcEmisorCtaBenTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.LciRfcEmisorCtaBen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TxtCtaBeneficiario = New DevExpress.XtraEditors.TextEdit()
        Me.LciCtaBeneficiario = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TxtCuentaMasterPago = New DevExpress.XtraEditors.TextEdit()
        Me.LciCuentaPago = New DevExpress.XtraLayout.LayoutControlItem()
        Me.UUIDCFDIRelacionado = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TipoRelCFDIRelacionado = New DevExpress.XtraEditors.TextEdit()
        Me.LciTipoRel = New DevExpress.XtraLayout.LayoutControlItem()
        Me.DocumentosGridControl = New DevExpress.XtraGrid.GridControl()
        Me.gLayoutControl_DocumetosRelacionados = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TxtImporte = New DevExpress.XtraEditors.TextEdit()
        Me.LciImporte = New DevExpress.XtraLayout.LayoutControlItem()
        Me.txtImpuesto = New DevExpress.XtraEditors.TextEdit()
        Me.LciImpuesto = New DevExpress.XtraLayout.LayoutControlItem()
        Me.AceptarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.LciAceptar = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CancelarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.LciCancelar = New DevExpress.XtraLayout.LayoutControlItem()
        Me.DocumentosGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gPanelMensajeBordes = New DevExpress.XtraEditors.PanelControl()
        Me.panelInformation = New DevExpress.XtraEditors.PanelControl()
        Me.panelSearch = New DevExpress.XtraEditors.PanelControl()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.TxtRazonSocial)
        Me.LayoutControl1.Controls.Add(Me.TxtNumRegIdTrib)
        Me.LayoutControl1.Controls.Add(Me.ResidenciaFiscalTextEdit)
        Me.LayoutControl1.Controls.Add(Me.FechaPagoDateEdit)
        Me.LayoutControl1.Controls.Add(Me.FormaPagoTextEdit)
        Me.LayoutControl1.Controls.Add(Me.MonedaComboBoxEdit)
        Me.LayoutControl1.Controls.Add(Me.TipoCambioTextEdit)
        Me.LayoutControl1.Controls.Add(Me.NumOperacionTextEdit)
        Me.LayoutControl1.Controls.Add(Me.RfcEmisorCtaOrdTextEdit)
        Me.LayoutControl1.Controls.Add(Me.txtCuentaOrdenante)
        Me.LayoutControl1.Controls.Add(Me.RfcEmisorCtaBenTextEdit)
        Me.LayoutControl1.Controls.Add(Me.TxtCtaBeneficiario)
        Me.LayoutControl1.Controls.Add(Me.TxtCuentaMasterPago)
        Me.LayoutControl1.Controls.Add(Me.UUIDCFDIRelacionado)
        Me.LayoutControl1.Controls.Add(Me.TipoRelCFDIRelacionado)
        Me.LayoutControl1.Controls.Add(Me.DocumentosGridControl)
        Me.LayoutControl1.Controls.Add(Me.TxtImporte)
        Me.LayoutControl1.Controls.Add(Me.txtImpuesto)
        Me.LayoutControl1.Controls.Add(Me.AceptarSimpleButton)
        Me.LayoutControl1.Controls.Add(Me.CancelarSimpleButton)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(720, 600)
        Me.LayoutControl1.TabIndex = 0
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.TipoEntidad, Me.TipoEntidad0, Me.LciResidenciaFiscal, Me.lcFecha_Pago, Me.LciFormaPago, Me.LciMoneda, Me.LciTipoCambio, Me.LciNumOperacion, Me.LciRfcEmisorCtaOrd, Me.LciCtaOrdenante, Me.LciRfcEmisorCtaBen, Me.LciCtaBeneficiario, Me.LciCuentaPago, Me.GroupControl1, Me.LciTipoRel, Me.gLayoutControl_DocumetosRelacionados, Me.LciImporte, Me.LciImpuesto, Me.LciAceptar, Me.LciCancelar})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.TextVisible = False
        '
        'TxtRazonSocial
        '
        Me.TxtRazonSocial.Properties.ReadOnly = True
        Me.TxtRazonSocial.Location = New System.Drawing.Point(165, 10)
        Me.TxtRazonSocial.Size = New System.Drawing.Size(540, 20)
        Me.TxtRazonSocial.Name = "TxtRazonSocial"
        Me.TxtRazonSocial.TabIndex = 1
        '
        'TipoEntidad
        '
        Me.TipoEntidad.Control = Me.TxtRazonSocial
        Me.TipoEntidad.Name = "TipoEntidad"
        Me.TipoEntidad.TextSize = New System.Drawing.Size(150, 20)
        Me.TipoEntidad.Text = "Cliente"
        '
        'TxtNumRegIdTrib
        '
        Me.TxtNumRegIdTrib.Location = New System.Drawing.Point(165, 166)
        Me.TxtNumRegIdTrib.Size = New System.Drawing.Size(180, 20)
        Me.TxtNumRegIdTrib.Name = "TxtNumRegIdTrib"
        Me.TxtNumRegIdTrib.TabIndex = 2
        '
        'TipoEntidad0
        '
        Me.TipoEntidad0.Control = Me.TxtNumRegIdTrib
        Me.TipoEntidad0.Name = "TipoEntidad0"
        Me.TipoEntidad0.TextSize = New System.Drawing.Size(150, 20)
        Me.TipoEntidad0.Text = "NumRegIdTrib"
        '
        'ResidenciaFiscalTextEdit
        '
        Me.ResidenciaFiscalTextEdit.Location = New System.Drawing.Point(520, 166)
        Me.ResidenciaFiscalTextEdit.Size = New System.Drawing.Size(185, 20)
        Me.ResidenciaFiscalTextEdit.Name = "ResidenciaFiscalTextEdit"
        Me.ResidenciaFiscalTextEdit.TabIndex = 3
        '
        'LciResidenciaFiscal
        '
        Me.LciResidenciaFiscal.Control = Me.ResidenciaFiscalTextEdit
        Me.LciResidenciaFiscal.Name = "LciResidenciaFiscal"
        Me.LciResidenciaFiscal.TextSize = New System.Drawing.Size(150, 20)
        Me.LciResidenciaFiscal.Text = "Residencia fiscal"
        '
        'FechaPagoDateEdit
        '
        Me.FechaPagoDateEdit.Location = New System.Drawing.Point(165, 36)
        Me.FechaPagoDateEdit.Size = New System.Drawing.Size(180, 20)
        Me.FechaPagoDateEdit.Name = "FechaPagoDateEdit"
        Me.FechaPagoDateEdit.TabIndex = 4
        '
        'lcFecha_Pago
        '
        Me.lcFecha_Pago.Control = Me.FechaPagoDateEdit
        Me.lcFecha_Pago.Name = "lcFecha_Pago"
        Me.lcFecha_Pago.TextSize = New System.Drawing.Size(150, 20)
        Me.lcFecha_Pago.Text = "Fecha de pago"
        '
        'FormaPagoTextEdit
        '
        Me.FormaPagoTextEdit.Location = New System.Drawing.Point(520, 36)
        Me.FormaPagoTextEdit.Size = New System.Drawing.Size(185, 20)
        Me.FormaPagoTextEdit.Name = "FormaPagoTextEdit"
        Me.FormaPagoTextEdit.TabIndex = 5
        '
        'LciFormaPago
        '
        Me.LciFormaPago.Control = Me.FormaPagoTextEdit
        Me.LciFormaPago.Name = "LciFormaPago"
        Me.LciFormaPago.TextSize = New System.Drawing.Size(150, 20)
        Me.LciFormaPago.Text = "Forma de pago"
        '
        'MonedaComboBoxEdit
        '
        Me.MonedaComboBoxEdit.Location = New System.Drawing.Point(165, 62)
        Me.MonedaComboBoxEdit.Size = New System.Drawing.Size(180, 20)
        Me.MonedaComboBoxEdit.Name = "MonedaComboBoxEdit"
        Me.MonedaComboBoxEdit.TabIndex = 6
        '
        'LciMoneda
        '
        Me.LciMoneda.Control = Me.MonedaComboBoxEdit
        Me.LciMoneda.Name = "LciMoneda"
        Me.LciMoneda.TextSize = New System.Drawing.Size(150, 20)
        Me.LciMoneda.Text = "Moneda"
        '
        'TipoCambioTextEdit
        '
        Me.TipoCambioTextEdit.Location = New System.Drawing.Point(520, 62)
        Me.TipoCambioTextEdit.Size = New System.Drawing.Size(185, 20)
        Me.TipoCambioTextEdit.Name = "TipoCambioTextEdit"
        Me.TipoCambioTextEdit.TabIndex = 7
        '
        'LciTipoCambio
        '
        Me.LciTipoCambio.Control = Me.TipoCambioTextEdit
        Me.LciTipoCambio.Name = "LciTipoCambio"
        Me.LciTipoCambio.TextSize = New System.Drawing.Size(150, 20)
        Me.LciTipoCambio.Text = "Tipo de cambio"
        '
        'NumOperacionTextEdit
        '
        Me.NumOperacionTextEdit.Location = New System.Drawing.Point(165, 88)
        Me.NumOperacionTextEdit.Size = New System.Drawing.Size(180, 20)
        Me.NumOperacionTextEdit.Name = "NumOperacionTextEdit"
        Me.NumOperacionTextEdit.TabIndex = 8
        '
        'LciNumOperacion
        '
        Me.LciNumOperacion.Control = Me.NumOperacionTextEdit
        Me.LciNumOperacion.Name = "LciNumOperacion"
        Me.LciNumOperacion.TextSize = New System.Drawing.Size(150, 20)
        Me.LciNumOperacion.Text = "Número de operación"
        '
        'RfcEmisorCtaOrdTextEdit
        '
        Me.RfcEmisorCtaOrdTextEdit.Location = New System.Drawing.Point(165, 114)
        Me.RfcEmisorCtaOrdTextEdit.Size = New System.Drawing.Size(180, 20)
        Me.RfcEmisorCtaOrdTextEdit.Name = "RfcEmisorCtaOrdTextEdit"
        Me.RfcEmisorCtaOrdTextEdit.TabIndex = 9
        '
        'LciRfcEmisorCtaOrd
        '
        Me.LciRfcEmisorCtaOrd.Control = Me.RfcEmisorCtaOrdTextEdit
        Me.LciRfcEmisorCtaOrd.Name = "LciRfcEmisorCtaOrd"
        Me.LciRfcEmisorCtaOrd.TextSize = New System.Drawing.Size(150, 20)
        Me.LciRfcEmisorCtaOrd.Text = "RFC del banco ordenante"
        '
        'txtCuentaOrdenante
        '
        Me.txtCuentaOrdenante.Location = New System.Drawing.Point(520, 114)
        Me.txtCuentaOrdenante.Size = New System.Drawing.Size(185, 20)
        Me.txtCuentaOrdenante.Name = "txtCuentaOrdenante"
        Me.txtCuentaOrdenante.TabIndex = 10
        '
        'LciCtaOrdenante
        '
        Me.LciCtaOrdenante.Control = Me.txtCuentaOrdenante
        Me.LciCtaOrdenante.Name = "LciCtaOrdenante"
        Me.LciCtaOrdenante.TextSize = New System.Drawing.Size(150, 20)
        Me.LciCtaOrdenante.Text = "Cuenta ordenante"
        '
        'RfcEmisorCtaBenTextEdit
        '
        Me.RfcEmisorCtaBenTextEdit.Location = New System.Drawing.Point(165, 140)
        Me.RfcEmisorCtaBenTextEdit.Size = New System.Drawing.Size(180, 20)
        Me.RfcEmisorCtaBenTextEdit.Name = "RfcEmisorCtaBenTextEdit"
        Me.RfcEmisorCtaBenTextEdit.TabIndex = 11
        '
        'LciRfcEmisorCtaBen
        '
        Me.LciRfcEmisorCtaBen.Control = Me.RfcEmisorCtaBenTextEdit
        Me.LciRfcEmisorCtaBen.Name = "LciRfcEmisorCtaBen"
        Me.LciRfcEmisorCtaBen.TextSize = New System.Drawing.Size(150, 20)
        Me.LciRfcEmisorCtaBen.Text = "RFC del banco beneficiario"
        '
        'TxtCtaBeneficiario
        '
        Me.TxtCtaBeneficiario.Location = New System.Drawing.Point(520, 140)
        Me.TxtCtaBeneficiario.Size = New System.Drawing.Size(185, 20)
        Me.TxtCtaBeneficiario.Name = "TxtCtaBeneficiario"
        Me.TxtCtaBeneficiario.TabIndex = 12
        '
        'LciCtaBeneficiario
        '
        Me.LciCtaBeneficiario.Control = Me.TxtCtaBeneficiario
        Me.LciCtaBeneficiario.Name = "LciCtaBeneficiario"
        Me.LciCtaBeneficiario.TextSize = New System.Drawing.Size(150, 20)
        Me.LciCtaBeneficiario.Text = "Cuenta beneficiaria"
        '
        'TxtCuentaMasterPago
        '
        Me.TxtCuentaMasterPago.Location = New System.Drawing.Point(520, 88)
        Me.TxtCuentaMasterPago.Size = New System.Drawing.Size(185, 20)
        Me.TxtCuentaMasterPago.Name = "TxtCuentaMasterPago"
        Me.TxtCuentaMasterPago.TabIndex = 13
        '
        'LciCuentaPago
        '
        Me.LciCuentaPago.Control = Me.TxtCuentaMasterPago
        Me.LciCuentaPago.Name = "LciCuentaPago"
        Me.LciCuentaPago.TextSize = New System.Drawing.Size(150, 20)
        Me.LciCuentaPago.Text = "Cuenta contable del pago"
        '
        'UUIDCFDIRelacionado
        '
        Me.UUIDCFDIRelacionado.Location = New System.Drawing.Point(165, 192)
        Me.UUIDCFDIRelacionado.Size = New System.Drawing.Size(180, 20)
        Me.UUIDCFDIRelacionado.Name = "UUIDCFDIRelacionado"
        Me.UUIDCFDIRelacionado.TabIndex = 14
        '
        'GroupControl1
        '
        Me.GroupControl1.Control = Me.UUIDCFDIRelacionado
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.TextSize = New System.Drawing.Size(150, 20)
        Me.GroupControl1.Text = "UUID relacionado"
        '
        'TipoRelCFDIRelacionado
        '
        Me.TipoRelCFDIRelacionado.Location = New System.Drawing.Point(520, 192)
        Me.TipoRelCFDIRelacionado.Size = New System.Drawing.Size(185, 20)
        Me.TipoRelCFDIRelacionado.Name = "TipoRelCFDIRelacionado"
        Me.TipoRelCFDIRelacionado.TabIndex = 15
        '
        'LciTipoRel
        '
        Me.LciTipoRel.Control = Me.TipoRelCFDIRelacionado
        Me.LciTipoRel.Name = "LciTipoRel"
        Me.LciTipoRel.TextSize = New System.Drawing.Size(150, 20)
        Me.LciTipoRel.Text = "Tipo de relación"
        '
        'DocumentosGridControl
        '
        Me.DocumentosGridControl.MainView = Me.DocumentosGridView
        Me.DocumentosGridControl.Location = New System.Drawing.Point(10, 247)
        Me.DocumentosGridControl.Size = New System.Drawing.Size(695, 290)
        Me.DocumentosGridControl.Name = "DocumentosGridControl"
        Me.DocumentosGridControl.TabIndex = 16
        '
        'gLayoutControl_DocumetosRelacionados
        '
        Me.gLayoutControl_DocumetosRelacionados.Control = Me.DocumentosGridControl
        Me.gLayoutControl_DocumetosRelacionados.Name = "gLayoutControl_DocumetosRelacionados"
        Me.gLayoutControl_DocumetosRelacionados.TextSize = New System.Drawing.Size(150, 20)
        Me.gLayoutControl_DocumetosRelacionados.TextLocation = DevExpress.Utils.Locations.Top
        Me.gLayoutControl_DocumetosRelacionados.Text = "Documentos relacionados"
        '
        'TxtImporte
        '
        Me.TxtImporte.Properties.ReadOnly = True
        Me.TxtImporte.Location = New System.Drawing.Point(165, 547)
        Me.TxtImporte.Size = New System.Drawing.Size(180, 20)
        Me.TxtImporte.Name = "TxtImporte"
        Me.TxtImporte.TabIndex = 17
        '
        'LciImporte
        '
        Me.LciImporte.Control = Me.TxtImporte
        Me.LciImporte.Name = "LciImporte"
        Me.LciImporte.TextSize = New System.Drawing.Size(150, 20)
        Me.LciImporte.Text = "Importe pagado"
        '
        'txtImpuesto
        '
        Me.txtImpuesto.Properties.ReadOnly = True
        Me.txtImpuesto.Location = New System.Drawing.Point(520, 547)
        Me.txtImpuesto.Size = New System.Drawing.Size(185, 20)
        Me.txtImpuesto.Name = "txtImpuesto"
        Me.txtImpuesto.TabIndex = 18
        '
        'LciImpuesto
        '
        Me.LciImpuesto.Control = Me.txtImpuesto
        Me.LciImpuesto.Name = "LciImpuesto"
        Me.LciImpuesto.TextSize = New System.Drawing.Size(150, 20)
        Me.LciImpuesto.Text = "Impuestos"
        '
        'AceptarSimpleButton
        '
        Me.AceptarSimpleButton.Text = "Aceptar"
        Me.AceptarSimpleButton.Location = New System.Drawing.Point(520, 580)
        Me.AceptarSimpleButton.Size = New System.Drawing.Size(90, 26)
        Me.AceptarSimpleButton.Name = "AceptarSimpleButton"
        Me.AceptarSimpleButton.TabIndex = 19
        '
        'LciAceptar
        '
        Me.LciAceptar.Control = Me.AceptarSimpleButton
        Me.LciAceptar.Name = "LciAceptar"
        Me.LciAceptar.Text = ""
        Me.LciAceptar.TextVisible = False
        '
        'CancelarSimpleButton
        '
        Me.CancelarSimpleButton.Text = "Cancelar"
        Me.CancelarSimpleButton.Location = New System.Drawing.Point(615, 580)
        Me.CancelarSimpleButton.Size = New System.Drawing.Size(90, 26)
        Me.CancelarSimpleButton.Name = "CancelarSimpleButton"
        Me.CancelarSimpleButton.TabIndex = 20
        '
        'LciCancelar
        '
        Me.LciCancelar.Control = Me.CancelarSimpleButton
        Me.LciCancelar.Name = "LciCancelar"
        Me.LciCancelar.Text = ""
        Me.LciCancelar.TextVisible = False
        '
        'DocumentosGridView
        '
        Me.DocumentosGridView.GridControl = Me.DocumentosGridControl
        Me.DocumentosGridView.Name = "DocumentosGridView"
        Me.DocumentosGridView.OptionsView.ShowGroupPanel = False
        '
        'gPanelMensajeBordes
        '
        Me.gPanelMensajeBordes.Visible = False
        Me.gPanelMensajeBordes.Name = "gPanelMensajeBordes"
        '
        'panelInformation
        '
        Me.panelInformation.Visible = False
        Me.panelInformation.Name = "panelInformation"
        '
        'panelSearch
        '
        Me.panelSearch.Visible = False
        Me.panelSearch.Name = "panelSearch"
        '
        'xFEC1120010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(720, 640)
        Me.Controls.Add(Me.LayoutControl1)
        Me.Controls.Add(Me.gPanelMensajeBordes)
        Me.Controls.Add(Me.panelInformation)
        Me.Controls.Add(Me.panelSearch)
        Me.Name = "xFEC1120010"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Recepción de pago"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents TxtRazonSocial As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TipoEntidad As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TxtNumRegIdTrib As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TipoEntidad0 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ResidenciaFiscalTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LciResidenciaFiscal As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FechaPagoDateEdit As DevExpress.XtraEditors.DateEdit
    Friend WithEvents lcFecha_Pago As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FormaPagoTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LciFormaPago As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents MonedaComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LciMoneda As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TipoCambioTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LciTipoCambio As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents NumOperacionTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LciNumOperacion As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents RfcEmisorCtaOrdTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LciRfcEmisorCtaOrd As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtCuentaOrdenante As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LciCtaOrdenante As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents RfcEmisorCtaBenTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LciRfcEmisorCtaBen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TxtCtaBeneficiario As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LciCtaBeneficiario As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TxtCuentaMasterPago As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LciCuentaPago As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents UUIDCFDIRelacionado As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TipoRelCFDIRelacionado As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LciTipoRel As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents DocumentosGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents gLayoutControl_DocumetosRelacionados As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TxtImporte As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LciImporte As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtImpuesto As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LciImpuesto As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents AceptarSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LciAceptar As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CancelarSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LciCancelar As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents DocumentosGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gPanelMensajeBordes As DevExpress.XtraEditors.PanelControl
    Friend WithEvents panelInformation As DevExpress.XtraEditors.PanelControl
    Friend WithEvents panelSearch As DevExpress.XtraEditors.PanelControl
End Class
