Namespace BusinessLayer

    ''' <summary>Operación (prefactura) de una serie: encabezado de su libro, con su detalle e impuestos.</summary>
    Public Class CLS_OperacionInfo

        Public Property AgenteClave As String
        Public Property AgenteNombre As String
        Public Property AnioSAT As String
        Public Property BookId As Integer
        Public Property BookName As String
        ''' <summary>
        ''' A non-nullable DateTime, so an operation never cancelled holds DateTime.MinValue unless
        ''' it is set; IsCancelled is the flag that tells, and CancelledOnSAT works the same way
        ''' with IsCancelledonSAT.
        ''' </summary>
        Public Property CancelledOn As DateTime
        Public Property CancelledOnSAT As DateTime
        Public Property CastigoImporte As Decimal
        Public Property CastigoPorciento As Decimal
        Public Property CfdBookId As Integer
        Public Property CfdId As Integer
        Public Property CondicionesPago As String
        Public Property CveCtaContablePago As String
        Public Property cxcFolioPoliza As String
        Public Property cxcFolioPolizaCanc As String
        Public Property DescuentoEspecialImporte As Decimal
        Public Property DescuentoEspecialPorciento As Decimal
        Public Property DescuentoImporte As Decimal
        Public Property DescuentoPorciento As Decimal
        ''' <summary>
        ''' Starts as an empty list on each new instance, so callers can add detail lines without
        ''' creating it first; instances never share the list.
        ''' </summary>
        Public Property Detalle As New List(Of EntityObjects.CLS_OperacionDetalleInfo)
        ''' <summary>
        ''' EntregarA, ExpedidoEn and Receptor each start as a fresh empty object per instance, so
        ''' their members can be set directly. Serie, Sucursal and TipoComprobante have no
        ''' initializer and stay Nothing until assigned.
        ''' </summary>
        Public Property EntregarA As New CLS_ClienteInfo
        Public Property ExpedidoEn As New CLS_SurcursalInfo
        Public Property ExportacionSAT As String
        Public Property ExtraNumerico1 As Decimal
        Public Property ExtraNumerico10 As Decimal
        Public Property ExtraNumerico2 As Decimal
        Public Property ExtraNumerico3 As Decimal
        Public Property ExtraNumerico4 As Decimal
        Public Property ExtraNumerico5 As Decimal
        Public Property ExtraNumerico6 As Decimal
        Public Property ExtraNumerico7 As Decimal
        Public Property ExtraNumerico8 As Decimal
        Public Property ExtraNumerico9 As Decimal
        Public Property FalsoManejoImporte As Decimal
        Public Property FalsoManejoPorciento As Decimal
        Public Property FechaFactura As DateTime
        Public Property FolioNumber As String
        Public Property FolioSerie As String
        Public Property FormaPago As String
        Public Property GenNotaAnticipo As Boolean
        Public Property GenPago As Boolean
        Public Property GranTotal As Decimal
        Public Property Id As Integer
        Public Property IDCliente As Integer
        Public Property IDFacturaFija As Integer
        Public Property IepsImporte As Decimal
        Public Property IepsPorciento As Decimal
        Public Property ImpLocRetenidoDescripcion As String
        Public Property ImpLocRetenidoImporte As Decimal
        Public Property ImpLocRetenidoTasa As Decimal
        Public Property ImpLocTrasladoDescripcion As String
        Public Property ImpLocTrasladoImporte As Decimal
        Public Property ImpLocTrasladoTasa As Decimal
        Public Property Impresiones As Integer
        ''' <summary>
        ''' Starts empty on each new instance, like Detalle, so taxes can be appended without a null
        ''' check.
        ''' </summary>
        Public Property Impuestos As New List(Of CLS_ImpuestoInfo)
        Public Property InvoiceDate As DateTime
        Public Property IsCancelled As Boolean
        Public Property IsCancelledonSAT As Boolean
        Public Property IsEspecial As Boolean
        Public Property IsGenerated As Boolean
        Public Property ISHImporte As Decimal
        Public Property ISHPorciento As Decimal
        Public Property IsPaid As Boolean
        ''' <summary>
        ''' Only a flag: this class holds no ISR amount, unlike IvaRetenido beside it, which is a
        ''' Decimal amount.
        ''' </summary>
        Public Property IsrRetenido As Boolean
        Public Property IvaRetenido As Decimal
        Public Property MesesSAT As String
        Public Property MetodoPago As String
        Public Property Moneda As String
        Public Property MotivoDescuento As String
        Public Property NumCtaPago As String
        Public Property NumeroControl As String
        Public Property NumeroOrden As String
        Public Property NumeroRemision As String
        Public Property NumRegIdTrib As String
        Public Property Observaciones1 As String
        Public Property Observaciones10 As String
        Public Property Observaciones2 As String
        Public Property Observaciones25 As String
        Public Property Observaciones3 As String
        Public Property Observaciones4 As String
        Public Property Observaciones5 As String
        Public Property Observaciones6 As String
        Public Property Observaciones7 As String
        Public Property Observaciones8 As String
        Public Property Observaciones9 As String
        Public Property OperacionId As Integer
        Public Property Paridad As Decimal
        Public Property PeriodicidadSAT As String
        Public Property Propina As Decimal
        Public Property Receptor As New CLS_ClienteInfo
        Public Property ResidenciaFiscal As String
        Public Property Ruta As String
        ''' <summary>
        ''' Nothing on a new operation, so code that reads Serie's members must assign it first; the
        ''' same holds for Sucursal and TipoComprobante.
        ''' </summary>
        Public Property Serie As CLS_SerieInfo
        Public Property Subtotal As Decimal
        Public Property Sucursal As CLS_SurcursalInfo
        Public Property SumaHoja As Decimal
        Public Property SumaOfertas As Decimal
        Public Property TasaIva As Decimal
        Public Property TipoComprobante As CLS_TipoComprobanteInfo
        Public Property TipoRelacionCFDIRelacionado As String
        Public Property TotalGravado0 As Decimal
        Public Property TotalGravado10 As Decimal
        Public Property TotalGravado15 As Decimal
        Public Property TotalImporte As Decimal
        Public Property TotalIva As Decimal
        Public Property TotalIva10 As Decimal
        Public Property TotalIva15 As Decimal
        Public Property UsoCFDI As String
        Public Property UUID As String
        Public Property UUIDCFDIRelacionado As String
        Public Property Version As String

        ''' <summary>La operación leída como texto (como la leen quienes la buscan por folio): su número; "0" cuando no hay.</summary>
        Public Shared Widening Operator CType(ByVal Operacion As CLS_OperacionInfo) As String
            ' Because the operator is Widening, VB applies it implicitly wherever an operation is
            ' used as a String, even under Option Strict On. The text is the Id, not FolioSerie or
            ' FolioNumber: an operation with Id 1532 gives "1532". Nothing and an operation whose
            ' Id is still 0 both give "0", so the text alone cannot tell them apart.
            Return If(Operacion Is Nothing, "0", CStr(Operacion.Id))
        End Operator

    End Class

End Namespace
