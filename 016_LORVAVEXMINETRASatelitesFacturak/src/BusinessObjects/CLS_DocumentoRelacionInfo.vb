Namespace BusinessObjects

    ''' <summary>Comprobante relacionado con una operación (CFDI relacionados, anticipos, notas).</summary>
    Public Class CLS_DocumentoRelacionInfo

        Public Property Id As Integer
        Public Property OperationId As Integer
        Public Property OperationBookId As Integer
        Public Property ComprobanteId As Integer
        Public Property ComprobanteBookId As Integer
        Public Property UUID As String
        Public Property FolioSeries As String
        Public Property FolioNumber As String
        Public Property InvoiceDate As DateTime
        Public Property FechaTimbrado As DateTime
        Public Property ReceptorRFC As String
        Public Property ReceptorName As String
        Public Property Moneda As String
        Public Property Paridad As Decimal
        Public Property SubTotal As Decimal
        Public Property IVA As Decimal
        Public Property Total As Decimal
        Public Property Monto As Decimal
        Public Property Saldo As Decimal
        Public Property TipoRelacion As String
        Public Property IsGenerated As Boolean

        ''' <summary>Los nombres de las columnas de las tablas de relaciones que leen las pantallas.</summary>
        Public Enum Field
            OperationId
            ComprobanteId
            ComprobanteBookId
            UUID
            FolioSeries
            FolioNumber
            Total
            UUIDRelacionado
            FolioNumberRelacionado
            Observaciones2
            ExtraNumerico1
            ExtraNumerico5
            GenNotaAnticipo
        End Enum

    End Class

End Namespace
