Namespace EntityObjects.Complementos

    ''' <summary>Pago del complemento de recepción de pagos, con sus documentos relacionados.</summary>
    Public Class CLS_Pago

        ''' <summary>
        ''' The generic DAO's payment tables use CLS_InterphasePago, not this class, so nothing here
        ''' becomes a PagoEncabezado column.
        ''' </summary>
        Public Property Id As Integer
        Public Property ComprobanteId As Integer
        Public Property ComprobanteBookId As Integer
        Public Property OperacionId As Integer
        Public Property OperacionBookId As Integer
        Public Property IsGenerated As Boolean
        Public Property Version As String
        Public Property CuentaPago As String
        ''' <summary>
        ''' Dates, amounts and exchange rates in this class are held as String. Any sum or
        ''' comparison needs a parse first, and an empty value is not the same as zero.
        ''' </summary>
        Public Property FechaPago As String
        Public Property FormaDePagoP As String
        Public Property MonedaP As String
        Public Property TipoCambioP As String
        Public Property Monto As String
        Public Property NumOperacion As String
        Public Property RfcEmisorCtaOrd As String
        Public Property NomBancoOrdExt As String
        Public Property CtaOrdenante As String
        Public Property RfcEmisorCtaBen As String
        Public Property CtaBeneficiario As String
        Public Property TipoCadPago As String
        Public Property CertPago As String
        Public Property CadPago As String
        Public Property SelloPago As String
        Public Property RFC As String
        Public Property TotalPropina As String
        Public Property GranTotalPago As String
        Public Property TotalImporte As String
        Public Property NoDeControl As String
        ''' <summary>
        ''' Both lists start empty, so a new payment can take documents and taxes without a Nothing
        ''' check.
        ''' </summary>
        Public Property Documentos As New List(Of CLS_DoctoRelacionado)
        Public Property Impuestos As New List(Of CFDLib.CLS_Impuestos)

    End Class

    ''' <summary>Documento (CFDI) que un pago liquida total o parcialmente.</summary>
    Public Class CLS_DoctoRelacionado

        ''' <summary>
        ''' The amounts and exchange rates here are also String, so ImpSaldoAnt minus ImpPagado, for
        ''' example, has to be parsed before it can be checked against ImpSaldoInsoluto.
        ''' </summary>
        Public Property Id As Integer
        Public Property OperacionId As Integer
        Public Property IdDocumento As String
        Public Property Serie As String
        Public Property Folio As String
        Public Property MonedaDR As String
        Public Property TipoCambioDR As String
        Public Property TipoCambioFactura As String
        Public Property MetodoDePagoDR As String
        Public Property NumParcialidad As String
        Public Property ImpSaldoAnt As String
        Public Property ImpPagado As String
        Public Property ImpSaldoInsoluto As String
        Public Property PropinaAnt As String
        Public Property PropinaPagada As String
        Public Property PropinaInsoluto As String
        Public Property GranTotal As String

    End Class

    ''' <summary>Complemento de recepción de pagos de una operación.</summary>
    Public Class CLS_RecepcionPagosInfo

        Public Property Id As Integer
        Public Property OperacionId As Integer
        Public Property OperacionBookId As Integer
        Public Property OperacionGenericId As Integer
        Public Property Version As String
        ''' <summary>
        ''' This starts as an empty list, so a new complement can take payments right away.
        ''' </summary>
        Public Property Pagos As New List(Of CLS_Pago)

    End Class

End Namespace
