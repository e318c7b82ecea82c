Namespace BusinessLayer

    ''' <summary>Comprobante (CFDI) emitido o recibido, como lo guarda su libro eFact_Cfds.</summary>
    Public Class CLS_ComprobanteInfo

        Public Const FT_TIPO_COMPROBANTE_EGRESO As String = "egreso"

        ''' <summary>Sentido del comprobante; los nombres de cada grupo son sinónimos, el primero es el que listan las pantallas.</summary>
        Public Enum eCFDDirection
            ''' <summary>
            ''' Values 0 and 1 each have several names, so turning 0 or 1 back into text is not a
            ''' reliable way to get the listed name; DirectionNames picks the first declared field
            ''' of each value instead.
            ''' </summary>
            Emitido = 0
            Emitidos = 0
            FacturasEmitidas = 0
            Issued = 0
            Recibido = 1
            Recibidos = 1
            FacturasRecibidas = 1
            Receive = 1
            Nomina = 2
            Retenciones = 3
            Recibido_DBFiscal = 4
            IMPORT = 5
        End Enum

        ''' <summary>El primer nombre de cada sentido, en el orden de sus valores: la lista de sentidos de las pantallas de importación, cuyo índice es el sentido.</summary>
        Public Shared ReadOnly Property DirectionNames As String()
            Get
                ' Fields are grouped by value, the groups are sorted, and the first field of each
                ' is kept; with declaration order this gives Emitido, Recibido, Nomina,
                ' Retenciones, Recibido_DBFiscal, IMPORT. Index equals value only while values
                ' stay contiguous from 0, so a member with value 7 would land at index 6.
                Return GetType(eCFDDirection).GetFields(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static).GroupBy(Function(f) CInt(f.GetValue(Nothing))).OrderBy(Function(g) g.Key).Select(Function(g) g.First().Name).ToArray()
            End Get
        End Property

        ''' <summary>Estatus de la cancelación ante el SAT; EnProceso y EnProcesoCancelacion son sinónimos.</summary>
        Public Enum eEstatusCancelacion
            Ninguno = 0
            NE = 1
            EnProceso = 2
            EnProcesoCancelacion = 2
            ''' <summary>
            ''' No name has value 3, so a stored 3 converts to this enum without error but matches
            ''' no member.
            ''' </summary>
            Cancelado = 4
            CanceladoSinAceptacion = 5
            CanceladoConAceptacion = 6
            CanceladoHaciaSAT = 7
            AceptacionCancelacion = 8
            PlazoVencido = 9
            RechazoCancelacion = 10
            SolicitudRechazada = 11
            SolicitateCancelar = 12
        End Enum

        ''' <summary>Si el SAT deja cancelar el comprobante, y cómo.</summary>
        Public Enum eEsCancelable
            NINGUNO = 0
            NE = 1
            NO_CANCELABLE = 2
            ''' <summary>
            ''' Each pair of spellings shares one value, so comparisons treat them as the same
            ''' state.
            ''' </summary>
            CANCELABLE_SIN_ACEPTACION = 3
            CancelableSinAceptacion = 3
            CANCELABLE_CON_ACEPTACION = 4
            CancelableConSustitucion = 5
            PorSustitucion = 5
        End Enum

        Public Enum eTipoComprobante
            Factura = 0
            NotaCredito = 1
            ReciboNomina = 2
        End Enum

        Public Property AcuseCancelado As String
        Public Property CancelledOn As DateTime
        Public Property CancelledOnSAT As DateTime
        Public Property CertificadoSAT As String
        Public Property CertificateSerialNumber As String
        ''' <summary>
        ''' GetReportDataSource reads this XML into report tables by inferring its schema. When it
        ''' is empty and Id is positive, the comprobante is reloaded first.
        ''' </summary>
        Public Property CFDXML As String
        ''' <summary>
        ''' SetStatusEnvio looks up this book's header table. If that yields no table, nothing is
        ''' written.
        ''' </summary>
        Public Property ComprobanteBookId As Integer
        Public Property DigitalSeal As String
        Public Property Email As String
        Public Property EstadoPagado As Integer
        Public Property EmisorClave As String
        Public Property Departamento As String
        Public Property codeProject As String
        Public Property EmisorName As String
        Public Property EmisorRFC As String
        Public Property EsCancelable As eEsCancelable
        Public Property EstatusCancelacion As eEstatusCancelacion
        Public Property EstatusSAT As String
        Public Property FechaActualizacionSAT As DateTime
        Public Property FechaTimbrado As DateTime
        Public Property FolioApprovalNumber As Integer
        Public Property FolioApprovalYear As Integer
        Public Property FolioCancelacion As String
        ''' <summary>
        ''' GetReportDataSource finds these and its other listed properties by name through
        ''' reflection, so renaming one breaks building the report tables.
        ''' </summary>
        Public Property FolioNumber As String
        Public Property FolioSeries As String
        ''' <summary>
        ''' A positive Id, or non-empty CFDXML, is what gives the report record tables their single
        ''' row.
        ''' </summary>
        Public Property Id As Integer
        Public Property IDCliente As Integer
        Public Property InvoiceDate As DateTime
        Public Property IsCancelled As Boolean
        Public Property IsCancelledInGuardata As Boolean
        Public Property isCancelledSAT As Boolean
        Public Property IsInGuardata As Boolean
        ''' <summary>
        ''' SetStatusEnvio writes this as 1 or 0, and writes Email and PDFFile as empty strings when
        ''' they are Nothing.
        ''' </summary>
        Public Property IsSent As Boolean
        Public Property Iva As Decimal
        Public Property Moneda As String
        Public Property NumeroControl As String
        Public Property OpearationIdRefacturado As Integer
        ''' <summary>
        ''' The report uses this book unless the given series has a positive BookId. OperationId
        ''' picks the document in that book.
        ''' </summary>
        Public Property OperationBookId As Integer
        Public Property OperationId As Integer
        Public Property OperationType As Integer
        Public Property OriginalString As String
        Public Property Paridad As Decimal
        Public Property PDFFile As String
        Public Property PSECFDICAN As LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.ePSECFDI
        Public Property ReceptorName As String
        Public Property ReceptorResponse As String
        Public Property ReceptorRfc As String
        Public Property SerieId As Integer
        Public Property SubTotal As Decimal
        Public Property Total As Decimal
        ''' <summary>
        ''' CreateNotaByComprobante sets this UUID on the credit note as its related CFDI, with
        ''' relation type 01.
        ''' </summary>
        Public Property UUID As String
        Public Property Version As String

    End Class

End Namespace
