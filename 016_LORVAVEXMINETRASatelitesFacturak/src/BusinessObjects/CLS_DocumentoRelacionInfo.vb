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
        ''' <summary>
        ''' Monto is also read and written through AplicarPago, so a value set through either name
        ''' is the same stored value.
        ''' </summary>
        Public Property Monto As Decimal
        Public Property Saldo As Decimal
        Public Property TipoRelacion As String
        Public Property IsGenerated As Boolean

        ''' <summary>El UUID, la serie, el folio, la paridad, el saldo de CxC y el monto a aplicar bajo los nombres que lee la rejilla de xFEC590010.</summary>
        Public ReadOnly Property Folio As String
            Get
                Return UUID
            End Get
        End Property

        Public ReadOnly Property FolioCFDI As String
            Get
                ' FolioCFDI returns FolioSeries, and Serie below returns FolioNumber. Code that
                ' reads these aliases gets the values mapped this way, not as the alias names
                ' alone might suggest.
                Return FolioSeries
            End Get
        End Property

        Public ReadOnly Property Serie As String
            Get
                Return FolioNumber
            End Get
        End Property

        Public ReadOnly Property tipo_cambio As Decimal
            Get
                Return Paridad
            End Get
        End Property

        ''' <summary>
        ''' cxcFolioPoliza is a Decimal that simply returns Saldo. It carries no folio text.
        ''' </summary>
        Public ReadOnly Property cxcFolioPoliza As Decimal
            Get
                Return Saldo
            End Get
        End Property

        ''' <summary>
        ''' AplicarPago is the only alias with a setter. An edit made through it changes Monto
        ''' directly; the other aliases only read.
        ''' </summary>
        Public Property AplicarPago As Decimal
            Get
                Return Monto
            End Get
            Set(ByVal value As Decimal)
                Monto = value
            End Set
        End Property

        ''' <summary>Los nombres de las columnas de las tablas de relaciones que leen las pantallas.</summary>
        Public Enum Field
            ''' <summary>
            ''' The Field members take the default values 0 to 12 in declaration order, so
            ''' OperationId is 0 and GenNotaAnticipo is 12. Inserting a member in the middle shifts
            ''' every later number.
            ''' </summary>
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
