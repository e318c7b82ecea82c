Imports System.Globalization
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos

''' <summary>
''' Capture of a payment (complemento de recepción de pagos): the caller gives the payment (Pago) with its defaults,
''' the currencies (Monedas) and the documents it pays (SetDocuments); the user sets the date, form, currency, bank
''' data and the amount paid of each document; after an OK, Pago holds what was captured, its documents with their
''' new balances and its total.
''' </summary>
Public Class xFEC1120010

    ''' <summary>
    ''' The grid's data source; SetDocuments refills it, cell edits change its items' ImpPagado, and
    ''' an OK hands Pago a copy of it.
    ''' </summary>
    Private ReadOnly Documentos As New List(Of CLS_DoctoRelacionado)

    ''' <summary>
    ''' The caller's defaults are read into the fields on Load, and an OK overwrites those same
    ''' fields with what was captured.
    ''' </summary>
    Public Property Pago As New CLS_Pago

    ''' <summary>Currency catalogue: code in the first column, decimal places in "Decimales".</summary>
    Public Property Monedas As DataTable

    Public Property OperacionListPropina As List(Of CLS_OperacionInfo)
    Public Property ImpSaldoAntList As List(Of String)
    Public Property CodigoPostalSucursal As String
    Public Property NombreSucursal As String
    Public Property SucursalIDAux As String
    Public Property SplashScreenManager3 As DevExpress.XtraSplashScreen.SplashScreenManager

    ' The receiver, account and document list under the names the callers use.
    Friend ReadOnly Property txt_nombrerec As DevExpress.XtraEditors.TextEdit
        Get
            ' All four aliases return the one control, so a caller writing through any of them
            ' changes the same text.
            Return TxtRazonSocial
        End Get
    End Property
    Friend ReadOnly Property txtRFC As DevExpress.XtraEditors.TextEdit
        Get
            Return TxtRazonSocial
        End Get
    End Property
    Friend ReadOnly Property RazonSocIRep As DevExpress.XtraEditors.TextEdit
        Get
            Return TxtRazonSocial
        End Get
    End Property
    Friend ReadOnly Property gLabel_RazonSocial As DevExpress.XtraEditors.TextEdit
        Get
            Return TxtRazonSocial
        End Get
    End Property
    Friend ReadOnly Property txtCuentaPago As DevExpress.XtraEditors.TextEdit
        Get
            ' These three aliases share TxtCuentaMasterPago, whose trimmed text an OK copies into
            ' Pago.CuentaPago.
            Return TxtCuentaMasterPago
        End Get
    End Property
    Friend ReadOnly Property gTextEdit_Pago_CuentaPago As DevExpress.XtraEditors.TextEdit
        Get
            Return TxtCuentaMasterPago
        End Get
    End Property
    Friend ReadOnly Property CtaReceptor As DevExpress.XtraEditors.TextEdit
        Get
            Return TxtCuentaMasterPago
        End Get
    End Property
    Friend ReadOnly Property gTextEdit_Factura_NumRegIdTrib As DevExpress.XtraEditors.TextEdit
        Get
            Return TxtNumRegIdTrib
        End Get
    End Property
    Friend ReadOnly Property gTextEdit_Pago_ResidenciaFiscal As DevExpress.XtraEditors.TextEdit
        Get
            Return ResidenciaFiscalTextEdit
        End Get
    End Property
    Friend ReadOnly Property ViewOperaciones As DevExpress.XtraGrid.Views.Grid.GridView
        Get
            ' Both aliases reach DocumentosGridView, so edits made through either raise
            ' CellValueChanged and refresh the total.
            Return DocumentosGridView
        End Get
    End Property
    Friend ReadOnly Property grvCFDI As DevExpress.XtraGrid.Views.Grid.GridView
        Get
            Return DocumentosGridView
        End Get
    End Property

    ''' <summary>Branch that issues the payment, from the postal code, name and id the caller gave.</summary>
    Public ReadOnly Property S_SucursalInfo As CLS_SurcursalInfo
        Get
            Dim Id As Integer
            ' TryParse leaves Id at 0 when SucursalIDAux is Nothing, empty or not a whole number,
            ' such as "12a".
            Integer.TryParse(SucursalIDAux, Id)
            Return New CLS_SurcursalInfo With {.Id = Id, .Nombre = NombreSucursal, .CodigoPostal = CodigoPostalSucursal}
        End Get
    End Property

    Public ReadOnly Property UUIDRelacionado As String
        Get
            ' Read from the control on each access, so it reflects the text at the moment the
            ' caller asks.
            Return UUIDCFDIRelacionado.Text.Trim()
        End Get
    End Property

    ''' <summary>Decimal places of the currency in the catalogue; 2 when it is not there.</summary>
    Public Function Decimales(ByVal Moneda As String) As Integer
        ' Without a catalogue or its "Decimales" column the default of 2 applies; a matching row
        ' whose value doesn't parse lets the loop try later rows.
        If Monedas IsNot Nothing AndAlso Monedas.Columns.Contains("Decimales") Then
            For Each Row As DataRow In Monedas.Rows
                ' The match ignores case and surrounding spaces, so "usd " matches a row whose
                ' first column holds "USD"; a Nothing currency compares as empty.
                If String.Equals(Convert.ToString(Row(0)).Trim(), If(Moneda, String.Empty).Trim(), StringComparison.OrdinalIgnoreCase) Then
                    Dim Value As Integer
                    If Integer.TryParse(Convert.ToString(Row("Decimales")), Value) Then Return Value
                End If
            Next
        End If
        Return 2
    End Function

    ''' <summary>The documents that the payment pays, each with its previous balance and the amount paid.</summary>
    Public Sub SetDocuments(ByVal Documents As List(Of CLS_DoctoRelacionado))
        ' The incoming list is copied, so later changes to the caller's list don't reach the grid;
        ' Nothing leaves the grid empty.
        Documentos.Clear()
        If Documents IsNot Nothing Then Documentos.AddRange(Documents)
        ' Clearing the source before binding makes the grid read the refilled list again, even
        ' though it is the same instance.
        DocumentosGridControl.DataSource = Nothing
        DocumentosGridControl.DataSource = Documentos
        UpdateTotal()
    End Sub

    Private Sub xFEC1120010_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The caller's wait form, which it shows again once the payment is captured.
        If SplashScreenManager3 IsNot Nothing AndAlso SplashScreenManager3.IsSplashFormVisible Then SplashScreenManager3.CloseWaitForm()
        If Monedas IsNot Nothing Then
            For Each Row As DataRow In Monedas.Rows
                MonedaComboBoxEdit.Properties.Items.Add(Convert.ToString(Row(0)).Trim())
            Next
        End If
        Dim Fecha As Date
        ' An empty or unparsable FechaPago shows the current date and time instead.
        FechaPagoDateEdit.DateTime = If(Date.TryParse(Pago.FechaPago, Fecha), Fecha, Date.Now)
        FormaPagoTextEdit.Text = Pago.FormaDePagoP
        MonedaComboBoxEdit.Text = Pago.MonedaP
        TipoCambioTextEdit.Text = Pago.TipoCambioP
        NumOperacionTextEdit.Text = Pago.NumOperacion
        RfcEmisorCtaOrdTextEdit.Text = Pago.RfcEmisorCtaOrd
        ' A value already in the field is kept, and the payment's account fills it only when it is
        ' empty.
        If String.IsNullOrEmpty(txtCuentaOrdenante.Text) Then txtCuentaOrdenante.Text = Pago.CtaOrdenante
        RfcEmisorCtaBenTextEdit.Text = Pago.RfcEmisorCtaBen
        TxtCtaBeneficiario.Text = Pago.CtaBeneficiario
        UpdateTotal()
    End Sub

    Private Sub DocumentosGridView_CellValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DocumentosGridView.CellValueChanged
        UpdateTotal()
    End Sub

    Private Sub UpdateTotal()
        ' The total shown always has two decimals in the current culture, while Monto is rounded
        ' to the currency's places on OK.
        TxtImporte.Text = TotalPagado().ToString("N2")
    End Sub

    Private Function TotalPagado() As Decimal
        Dim Total As Decimal
        For Each Documento As CLS_DoctoRelacionado In Documentos
            ' Amounts that don't parse count as 0, so one bad cell lowers the total without
            ' stopping the sum.
            Total += ToDecimal(Documento.ImpPagado)
        Next
        Return Total
    End Function

    Private Shared Function ToDecimal(ByVal Value As String) As Decimal
        Dim Result As Decimal
        ' Parsing uses the invariant culture with thousands separators allowed, so "1,234.50"
        ' gives 1234.50; on failure Result stays 0.
        Decimal.TryParse(Value, NumberStyles.Number, CultureInfo.InvariantCulture, Result)
        Return Result
    End Function

    Private Sub AceptarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AceptarSimpleButton.Click
        ' Both checks return before Pago is touched, so a rejected OK changes nothing the caller
        ' sees.
        If String.IsNullOrWhiteSpace(FormaPagoTextEdit.Text) OrElse String.IsNullOrWhiteSpace(MonedaComboBoxEdit.Text) Then
            MessageBox.Show("Indique la forma de pago y la moneda.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        ' A payment with no documents may have a zero total; once documents exist, their paid
        ' amounts must add up to more than 0.
        If Documentos.Count > 0 AndAlso TotalPagado() <= 0 Then
            MessageBox.Show("Indique el importe pagado de los documentos.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        ' Stored as local time in this fixed pattern, with no zone, using the same text Load
        ' parses back.
        Pago.FechaPago = FechaPagoDateEdit.DateTime.ToString("yyyy-MM-ddTHH:mm:ss")
        Pago.FormaDePagoP = FormaPagoTextEdit.Text.Trim()
        Pago.MonedaP = MonedaComboBoxEdit.Text.Trim()
        Pago.TipoCambioP = TipoCambioTextEdit.Text.Trim()
        Pago.NumOperacion = NumOperacionTextEdit.Text.Trim()
        Pago.RfcEmisorCtaOrd = RfcEmisorCtaOrdTextEdit.Text.Trim()
        Pago.CtaOrdenante = txtCuentaOrdenante.Text.Trim()
        Pago.RfcEmisorCtaBen = RfcEmisorCtaBenTextEdit.Text.Trim()
        Pago.CtaBeneficiario = TxtCtaBeneficiario.Text.Trim()
        Pago.CuentaPago = TxtCuentaMasterPago.Text.Trim()
        Dim Places As Integer = Decimales(Pago.MonedaP)
        For Each Documento As CLS_DoctoRelacionado In Documentos
            ' New balance is previous balance minus paid, rounded to the currency's places: a
            ' previous "1000.00" and a paid "250.5" with 2 places give "749.50".
            Documento.ImpSaldoInsoluto = Math.Round(ToDecimal(Documento.ImpSaldoAnt) - ToDecimal(Documento.ImpPagado), Places).ToString(CultureInfo.InvariantCulture)
        Next
        ' A new list, so a later SetDocuments on this form does not empty Pago.Documentos.
        Pago.Documentos = New List(Of CLS_DoctoRelacionado)(Documentos)
        ' Rounded like the balances: with 0 places, a total of 1250.6 becomes "1251".
        Pago.Monto = Math.Round(TotalPagado(), Places).ToString(CultureInfo.InvariantCulture)
        ' Setting the result before closing lets the caller's ShowDialog return OK and then read
        ' Pago.
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub CancelarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CancelarSimpleButton.Click
        ' Cancel returns before any field of Pago is written, so the caller's defaults stay as
        ' given.
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

End Class
