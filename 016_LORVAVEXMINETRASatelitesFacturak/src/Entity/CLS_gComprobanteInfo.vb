Namespace Entity

    ''' <summary>El comprobante guardado en Guardata (libro gComprobanteENC): los datos de su XML, ligados a su registro de gMaestra.</summary>
    Public Class CLS_gComprobanteInfo
        Public Property Id As Integer
        Public Property IdgMaestra As Integer
        Public Property Version As String
        Public Property Serie As String
        Public Property Folio As String
        Public Property Fecha As Date
        Public Property TipoDeComprobante As String
        Public Property FormaDePago As String
        Public Property MetodoDePago As String
        Public Property Moneda As String
        Public Property TipoCambio As Decimal
        Public Property SubTotal As Decimal
        Public Property Descuento As Decimal
        Public Property Total As Decimal
        Public Property RFCEmisor As String
        Public Property NombreEmisor As String
        Public Property RFCReceptor As String
        Public Property NombreReceptor As String
        Public Property UUID As String
        Public Property FechaTimbrado As Date
        Public Property Ruta As String
        Public Property Informacion As String
    End Class

    ''' <summary>Un impuesto trasladado de un comprobante guardado en Guardata (libro gTraslados).</summary>
    Public Class CLS_gTrasladosInfo
        Public Property Id As Integer
        Public Property IdgMaestra As Integer
        Public Property Impuesto As String
        Public Property TipoFactor As String
        Public Property Tasa As Decimal
        Public Property Importe As Decimal
    End Class

    ''' <summary>Un impuesto retenido de un comprobante guardado en Guardata (libro gRetenciones).</summary>
    Public Class CLS_gRetencionesInfo
        Public Property Id As Integer
        Public Property IdgMaestra As Integer
        Public Property Impuesto As String
        Public Property Importe As Decimal
    End Class

    ''' <summary>Un impuesto de un concepto (producto) de un comprobante guardado en Guardata (libro gImpuestoProducto).</summary>
    Public Class CLS_ImpuestoProducto_Info
        Public Property Id As Integer
        Public Property IdComprobante As Integer
        Public Property NoIdentificacion As String
        Public Property ClaveProdServ As String
        Public Property Descripcion As String
        Public Property Tipo As String
        Public Property Impuesto As String
        Public Property TipoFactor As String
        Public Property Tasa As Decimal
        Public Property Base As Decimal
        Public Property Importe As Decimal
    End Class

    ''' <summary>Un pago de un complemento de recepción de pagos guardado en Guardata (libro gRecibos).</summary>
    Public Class CLS_gReciboInfo
        Public Property Id As Integer
        Public Property IdgMaestra As Integer
        Public Property UUIDPago As String
        Public Property FechaPago As String
        Public Property FormaDePagoP As String
        Public Property MonedaP As String
        Public Property Monto As String
        Public Property IdDocumento As String
        Public Property NumParcialidad As String
        Public Property ImpPagado As String
        Public Property ImpSaldoInsoluto As String
    End Class

    ''' <summary>Un cliente, proveedor o trabajador (libro gEntidades) o un producto (libro gProductos) leído de un comprobante en Guardata.</summary>
    Public Class CLS_gCatalogoInfo
        Public Property Id As Integer
        Public Property Tipo As String
        Public Property Clave As String
        Public Property Nombre As String
        Public Property RFC As String
        Public Property Unidad As String
    End Class

End Namespace

Namespace Entity

    ''' <summary>El PDF de un comprobante guardado en Guardata (libro gPDF), en base 64.</summary>
    Public Class CLS_gPDFInfo
        Public Property Id As Integer
        Public Property IdgMaestra As Integer
        Public Property FileName As String
        Public Property PDF As String
    End Class

End Namespace
