Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

''' <summary>Lectura de los comprobantes de los libros eFact_Cfds&lt;año&gt;&lt;mes&gt;: sus columnas y su paso a CLS_ComprobanteInfo.</summary>
Partial Public Class CLS_ComprobanteDAO

    ''' <summary>El prefijo de los libros de comprobantes.</summary>
    Public Shared ReadOnly Property BookName As String
        Get
            Return m_BookNamePrefix
        End Get
    End Property

    ''' <summary>Las columnas que se leen de un libro de comprobantes: todas (con el XML del comprobante cuando se pide, que siempre va).</summary>
    Public Function GetComprobanteFieldList(ByVal IncludeXml As Boolean) As String
        Return "*"
    End Function

    Private Shared Function Value(ByVal Row As DataRow, ByVal Name As String) As Object
        Return Column(Row, Name)
    End Function

    Private Shared Function Text(ByVal Row As DataRow, ByVal Name As String) As String
        Return If(Value(Row, Name), "").ToString().Trim()
    End Function

    Private Shared Function Number(ByVal Row As DataRow, ByVal Name As String) As Decimal
        Dim v As Object = Value(Row, Name)
        Return If(v Is Nothing, 0D, CDec(Val(v.ToString())))
    End Function

    Private Shared Function Flag(ByVal Row As DataRow, ByVal Name As String) As Boolean
        Dim v As Object = Value(Row, Name)
        Return v IsNot Nothing AndAlso (Val(v.ToString()) <> 0 OrElse String.Equals(v.ToString(), "True", StringComparison.OrdinalIgnoreCase))
    End Function

    Private Shared Function Fecha(ByVal Row As DataRow, ByVal Name As String) As Date
        Dim v As Object = Value(Row, Name)
        Return If(v Is Nothing OrElse Not IsDate(v), Date.MinValue, CDate(v))
    End Function

    ''' <summary>El comprobante de un renglón de su libro.</summary>
    Public Function GetComprobante(ByVal Row As DataRow) As CLS_ComprobanteInfo
        Dim info As New CLS_ComprobanteInfo
        With info
            .Id = CInt(Number(Row, "NUM_DOC")) : .ComprobanteBookId = CInt(Number(Row, "CVE_BLOQ"))
            .FolioSeries = Text(Row, "FolioSeries") : .FolioNumber = Text(Row, "FolioNumber")
            .FolioApprovalNumber = CInt(Number(Row, "FolioApprovalNumber")) : .FolioApprovalYear = CInt(Number(Row, "FolioApprovalYear"))
            .CertificateSerialNumber = Text(Row, "CertificateSerialNumber") : .DigitalSeal = Text(Row, "DigitalSeal") : .OriginalString = Text(Row, "OriginalString")
            .CFDXML = Text(Row, "CFDXML") : .InvoiceDate = Fecha(Row, "InvoiceDate") : .FechaTimbrado = Fecha(Row, "FechaTimbrado") : .UUID = Text(Row, "UUID")
            .Version = Text(Row, "Version") : .OperationType = CInt(Number(Row, "OperationType")) : .SerieId = CInt(Number(Row, "SerieId"))
            .OperationBookId = CInt(Number(Row, "OperationBookId")) : .OperationId = CInt(Number(Row, "OperationId"))
            .IsSent = Flag(Row, "IsSent") : .Email = Text(Row, "Email") : .IsCancelled = Flag(Row, "IsCancelled") : .CancelledOn = Fecha(Row, "CancelledOn")
            .ReceptorRfc = Text(Row, "ReceptorRFC") : .ReceptorName = Text(Row, "ReceptorName") : .ReceptorResponse = Text(Row, "ReceptorResponse")
            .EmisorRFC = Text(Row, "EmisorRFC") : .EmisorName = Text(Row, "EmisorName") : .EmisorClave = Text(Row, "EmisorClave")
            .SubTotal = Number(Row, "SubTotal") : .Iva = Number(Row, "IVA") : .Total = Number(Row, "Total")
            .Moneda = Text(Row, "Moneda") : .Paridad = Number(Row, "Paridad") : .NumeroControl = Text(Row, "NoControl")
            .codeProject = Text(Row, "codeProject") : .isCancelledSAT = Flag(Row, "IsCancelledSAT") : .CancelledOnSAT = Fecha(Row, "CancelledOnSAT")
            .IsInGuardata = Flag(Row, "IsInGuardata") : .IsCancelledInGuardata = Flag(Row, "IsCancelledInGuardata")
            .Departamento = Text(Row, "Departamento") : .PDFFile = Text(Row, "PDFFile")
            ' A comprobante with no cancellation acuse stored has none (Nothing), as the acuse viewers check it.
            .AcuseCancelado = If(Text(Row, "AcuseCancelado") = "", Nothing, Text(Row, "AcuseCancelado"))
            .EstadoPagado = CInt(Number(Row, "EstadoPagado")) : .EstatusCancelacion = CType(CInt(Number(Row, "EstatusCancelacion")), CLS_ComprobanteInfo.eEstatusCancelacion)
            .PSECFDICAN = CInt(Number(Row, "PSECFDICAN")) : .FolioCancelacion = CStr(CLng(Number(Row, "FolioCancelacion"))) : .IDCliente = CInt(Number(Row, "IDCliente"))
            .OpearationIdRefacturado = CInt(Number(Row, "OpearationIdRefacturado"))
        End With
        Return info
    End Function

    ''' <summary>El XML del comprobante del UUID dado, de cualquiera de los libros de comprobantes.</summary>
    Public Function GetXml(ByVal UUID As String) As String
        Dim info As CLS_ComprobanteInfo = GetComprobante(UUID)
        Return If(info Is Nothing, String.Empty, info.CFDXML)
    End Function

    ''' <summary>Las columnas del libro de comprobantes del mes en curso, sin renglones.</summary>
    Public Function GetComprobanteTableSchema() As DataTable
        Dim table As String = HeaderTableName(ConnectionString, String.Format("{0}{1:yyyyMM}", m_BookNamePrefix, Now))
        If String.IsNullOrEmpty(table) Then Return New DataTable()
        Return QueryTable(ConnectionString, String.Format("select * from {0} where 1 = 0", table))
    End Function

    ''' <summary>
    ''' Graba en el libro del comprobante su estado: enviado, cancelado (y cuándo), su estatus de cancelación y su acuse, y su
    ''' estatus ante el SAT cuando el que llama lo dio (con la fecha dada, o la de ahora).
    ''' </summary>
    Public Function UpdateStatusComprobante(ByVal Info As CLS_ComprobanteInfo) As Integer
        Dim table As String = New CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(Info.ComprobanteBookId)
        If String.IsNullOrEmpty(table) Then Return 0
        If Not String.IsNullOrEmpty(Info.EstatusSAT) Then Execute(ConnectionString, String.Format("update {0} set EstatusSAT = @p0, FechaActualizacionSAT = @p1 where NUM_DOC = @p2", table),
                                                                  Info.EstatusSAT, If(Info.FechaActualizacionSAT = Date.MinValue, Now, Info.FechaActualizacionSAT), Info.Id)
        Return Execute(ConnectionString, String.Format("update {0} set IsSent = @p0, IsCancelled = @p1, CancelledOn = @p2, IsCancelledSAT = @p3, CancelledOnSAT = @p4, EstatusCancelacion = @p5, AcuseCancelado = @p6, FolioCancelacion = @p7 where NUM_DOC = @p8", table),
                       If(Info.IsSent, 1, 0), If(Info.IsCancelled, 1, 0), If(Info.CancelledOn = Date.MinValue, Nothing, CObj(Info.CancelledOn)), If(Info.isCancelledSAT, 1, 0),
                       If(Info.CancelledOnSAT = Date.MinValue, Nothing, CObj(Info.CancelledOnSAT)), CInt(Info.EstatusCancelacion), If(Info.AcuseCancelado, ""), CInt(Val(If(Info.FolioCancelacion, "0"))), Info.Id)
    End Function

    ''' <summary>Los comprobantes del mes dado que aún no se envían.</summary>
    Public Function GetComprobantesNoEnviadosConcentradorTable(ByVal Anio As Integer, ByVal Mes As Integer) As DataTable
        Dim table As String = HeaderTableName(ConnectionString, String.Format("{0}{1:0000}{2:00}", m_BookNamePrefix, Anio, Mes))
        If String.IsNullOrEmpty(table) Then Return New DataTable()
        Return QueryTable(ConnectionString, String.Format("select * from {0} where NUM_DOC > 0 and isnull(IsSent, 0) = 0", table))
    End Function

End Class
