Namespace DataLayer.Complementos

    ''' <summary>Pago leído de un archivo de interfaz.</summary>
    Public Class CLS_InterphasePago

        ''' <summary>
        ''' Holds one payment exactly as an interface reader assigns it. Every member is a plain
        ''' auto-property, so nothing is validated, trimmed or converted here.
        ''' </summary>
        Public Property CadPago As String
        Public Property CertPago As String
        Public Property CtaBeneficiario As String
        Public Property CtaOrdenante As String
        Public Property CuentaPago As String
        Public Property EmisorRFC As String
        Public Property ERPProcesado As Integer
        Public Property esEditable As Boolean
        Public Property Estatus As String
        ''' <summary>
        ''' Extranumerico through Extranumerico10 and Observaciones through Observaciones10 are ten
        ''' numeric and ten text slots. Members are in alphabetical order, so suffix 10 comes before
        ''' suffix 2.
        ''' </summary>
        Public Property Extranumerico As Integer
        Public Property Extranumerico10 As Integer
        Public Property Extranumerico2 As Integer
        Public Property Extranumerico3 As Integer
        Public Property Extranumerico4 As Integer
        Public Property Extranumerico5 As Integer
        Public Property Extranumerico6 As Integer
        Public Property Extranumerico7 As Integer
        Public Property Extranumerico8 As Integer
        Public Property Extranumerico9 As Integer
        Public Property FacturakFileNameTXT As String
        ''' <summary>
        ''' FechaPago stays as text; no date parsing happens in this class.
        ''' </summary>
        Public Property FechaPago As String
        Public Property Folio As String
        Public Property FolioSustitucion As String
        Public Property FormaDePagoP As String
        Public Property IDCliente As Integer
        Public Property IdDocumento As String
        Public Property IdSucursal As Integer
        ''' <summary>
        ''' The amounts are Decimal, so cents stay exact (for example 1000.00, 250.00 and 750.00).
        ''' Nothing here ties ImpSaldoAnt, ImpPagado and ImpSaldoInsoluto together.
        ''' </summary>
        Public Property ImpPagado As Decimal
        Public Property ImpSaldoAnt As Decimal
        Public Property ImpSaldoInsoluto As Decimal
        Public Property MetodoDePagoDR As String
        Public Property MonedaDR As String
        Public Property MonedaP As String
        ''' <summary>
        ''' Besides the Documentos list, the payment itself also carries document-level fields such
        ''' as IdDocumento, Folio, Serie, MonedaDR and the three Imp amounts.
        ''' </summary>
        Public Property Monto As Decimal
        Public Property MotivoCancelacion As String
        Public Property NoDeControl As String
        Public Property NomBancoOrdExt As String
        Public Property NumOperacion As String
        Public Property NumParcialidad As Integer
        Public Property Observaciones As String
        Public Property Observaciones10 As String
        Public Property Observaciones2 As String
        Public Property Observaciones3 As String
        Public Property Observaciones4 As String
        Public Property Observaciones5 As String
        Public Property Observaciones6 As String
        Public Property Observaciones7 As String
        Public Property Observaciones8 As String
        Public Property Observaciones9 As String
        Public Property RazonSocial As String
        Public Property ReceptorEmail As String
        Public Property RFC As String
        Public Property RfcEmisorCtaBen As String
        Public Property RfcEmisorCtaOrd As String
        Public Property SelloPago As String
        Public Property Serie As String
        Public Property TipoCadPago As String
        ''' <summary>
        ''' Both exchange rates are Decimal and stay 0 until the reader sets them.
        ''' </summary>
        Public Property TipoCambioDR As Decimal
        Public Property TipoCambioP As Decimal
        Public Property TipoRelacionCFDIRelacionado As String
        Public Property UUIDCFDIRelacionado As String
        Public Property Version As String
        ''' <summary>
        ''' Each new instance starts with its own empty list. Readers can Add related documents
        ''' straight away, and the list is only Nothing if something assigns Nothing to it.
        ''' </summary>
        Public Property Documentos As New List(Of CLS_InterphaseDoctoRelacionado)

    End Class

    ''' <summary>Documento relacionado de un pago leído de un archivo de interfaz.</summary>
    Public Class CLS_InterphaseDoctoRelacionado

        ''' <summary>
        ''' Repeats the payment's document-level fields: numeric and text slots, amounts, currency,
        ''' exchange rate, Folio and Serie. Payment-only members such as Monto, FormaDePagoP or the
        ''' account data are left out.
        ''' </summary>
        Public Property Extranumerico As Integer
        Public Property Extranumerico10 As Integer
        Public Property Extranumerico2 As Integer
        Public Property Extranumerico3 As Integer
        Public Property Extranumerico4 As Integer
        Public Property Extranumerico5 As Integer
        Public Property Extranumerico6 As Integer
        Public Property Extranumerico7 As Integer
        Public Property Extranumerico8 As Integer
        Public Property Extranumerico9 As Integer
        Public Property Folio As String
        Public Property IdDocumento As String
        ''' <summary>
        ''' The three amounts are Decimal and default to 0 when unassigned.
        ''' </summary>
        Public Property ImpPagado As Decimal
        Public Property ImpSaldoAnt As Decimal
        Public Property ImpSaldoInsoluto As Decimal
        Public Property MetodoDePagoDR As String
        Public Property MonedaDR As String
        Public Property NoDeControl As String
        ''' <summary>
        ''' NumParcialidad is an Integer here, as it is on the payment.
        ''' </summary>
        Public Property NumParcialidad As Integer
        Public Property Observaciones As String
        Public Property Observaciones10 As String
        Public Property Observaciones2 As String
        Public Property Observaciones3 As String
        Public Property Observaciones4 As String
        Public Property Observaciones5 As String
        Public Property Observaciones6 As String
        Public Property Observaciones7 As String
        Public Property Observaciones8 As String
        Public Property Observaciones9 As String
        Public Property Serie As String
        Public Property TipoCambioDR As Decimal

    End Class

End Namespace
