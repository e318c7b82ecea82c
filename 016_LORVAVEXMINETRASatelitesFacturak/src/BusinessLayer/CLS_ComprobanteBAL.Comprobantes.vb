Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Namespace BusinessLayer

    ''' <summary>El registro de los comprobantes emitidos en su libro del mes (eFact_Cfds&lt;año&gt;&lt;mes&gt;), su consulta y su cancelación.</summary>
    Partial Public Class CLS_ComprobanteBAL

        ''' <summary>Columnas de un libro de comprobantes.</summary>
        Friend Class CLS_ComprobanteRow
            Public Property Id As Integer
            Public Property FolioSeries As String
            Public Property FolioNumber As Integer
            Public Property FolioApprovalNumber As Integer
            Public Property FolioApprovalYear As Integer
            Public Property CertificateSerialNumber As String
            Public Property OriginalString As String
            Public Property DigitalSeal As String
            Public Property CFDXML As String
            Public Property Version As String
            Public Property UUID As String
            Public Property InvoiceDate As Date
            Public Property FechaTimbrado As Date
            Public Property OperationType As Integer
            Public Property SerieId As Integer
            ''' <summary>Nothing (NULL) for a comprobante with no operation, as the month lists' operation books expect.</summary>
            Public Property OperationBookId As Integer?
            Public Property OperationId As Integer
            Public Property IsSent As Integer
            Public Property Email As String
            Public Property IsCancelled As Integer
            Public Property CancelledOn As Date
            Public Property EmisorRFC As String
            Public Property EmisorName As String
            Public Property ReceptorRFC As String
            Public Property ReceptorName As String
            Public Property SubTotal As Double
            Public Property IVA As Double
            Public Property Total As Double
            Public Property Moneda As String
            Public Property Paridad As Double
            Public Property IsCancelledSAT As Integer
            Public Property CancelledOnSAT As Date
            Public Property EstatusCancelacion As Integer
            Public Property AcuseCancelado As String
            Public Property ReceptorResponse As String
            Public Property IDCliente As Integer
            Public Property OpearationIdRefacturado As Integer
        End Class

        Private m_ConnectionString As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString

        Public Property ConnectionString As String
            Get
                Return m_ConnectionString
            End Get
            Set(ByVal value As String)
                m_ConnectionString = value
            End Set
        End Property

        Private Function DAO() As CLS_ComprobanteDAO
            Return New CLS_ComprobanteDAO With {.ConnectionString = ConnectionString}
        End Function

        ''' <summary>El libro de comprobantes del mes de la fecha dada; si aún no existe, se crean los libros de su año (CreateComprobanteBook), todos con las mismas columnas.</summary>
        Friend Function Book(ByVal Fecha As Date) As CLS_EntityBook(Of CLS_ComprobanteRow)
            Dim name As String = String.Format("{0}{1:yyyyMM}", CLS_ComprobanteDAO.m_BookNamePrefix, Fecha)
            Dim entity As New CLS_EntityBook(Of CLS_ComprobanteRow)(name) With {.ConnectionString = ConnectionString}
            If String.IsNullOrEmpty(entity.TableName()) Then CreateComprobanteBook(Fecha.Year)
            Return entity
        End Function

        ''' <summary>Registra el comprobante en el libro del mes de su fecha (o de FechaFacturacion cuando se da). Devuelve su Id.</summary>
        Public Function Save(ByVal Info As CLS_ComprobanteInfo, ByVal FechaFacturacion As Date) As Integer
            Dim fecha As Date = If(FechaFacturacion = Date.MinValue, Info.InvoiceDate, FechaFacturacion)
            Dim entity As CLS_EntityBook(Of CLS_ComprobanteRow) = Book(fecha)
            Info.Id = entity.Save(New CLS_ComprobanteRow With {
                .FolioSeries = Info.FolioSeries, .FolioNumber = CInt(Val(If(Info.FolioNumber, "0"))), .FolioApprovalNumber = Info.FolioApprovalNumber,
                .FolioApprovalYear = Info.FolioApprovalYear, .CertificateSerialNumber = Info.CertificateSerialNumber, .OriginalString = Info.OriginalString,
                .DigitalSeal = Info.DigitalSeal, .CFDXML = Info.CFDXML, .Version = Info.Version, .UUID = Info.UUID, .InvoiceDate = Info.InvoiceDate,
                .FechaTimbrado = Info.FechaTimbrado, .OperationType = Info.OperationType, .SerieId = Info.SerieId, .OperationBookId = If(Info.OperationBookId > 0, Info.OperationBookId, New Integer?()),
                .OperationId = Info.OperationId, .IsSent = If(Info.IsSent, 1, 0), .Email = Info.Email, .IsCancelled = If(Info.IsCancelled, 1, 0),
                .CancelledOn = Info.CancelledOn, .EmisorRFC = Info.EmisorRFC, .EmisorName = Info.EmisorName, .ReceptorRFC = Info.ReceptorRfc,
                .ReceptorName = Info.ReceptorName, .SubTotal = Info.SubTotal, .IVA = Info.Iva, .Total = Info.Total, .Moneda = Info.Moneda, .Paridad = Info.Paridad,
                .IsCancelledSAT = If(Info.isCancelledSAT, 1, 0), .CancelledOnSAT = Info.CancelledOnSAT, .EstatusCancelacion = Info.EstatusCancelacion,
                .AcuseCancelado = Info.AcuseCancelado, .IDCliente = Info.IDCliente, .ReceptorResponse = Info.ReceptorResponse,
                .OpearationIdRefacturado = Info.OpearationIdRefacturado}, Info.Id)
            Info.ComprobanteBookId = DataLayer.BookId(ConnectionString, entity.BookName)
            Return Info.Id
        End Function

        Public Function Save(ByVal Info As CLS_ComprobanteInfo) As Integer
            Return Save(Info, Date.MinValue)
        End Function

        ''' <summary>El comprobante del UUID dado, de cualquiera de los libros de comprobantes.</summary>
        Public Function GetComprobante(ByVal UUID As String) As CLS_ComprobanteInfo
            Return DAO().GetComprobante(UUID)
        End Function

        ''' <summary>El mismo comprobante, leído otra vez de su libro por su UUID.</summary>
        Public Function GetComprobante(ByVal Info As CLS_ComprobanteInfo) As CLS_ComprobanteInfo
            If String.IsNullOrEmpty(Info.UUID) AndAlso Info.ComprobanteBookId > 0 Then
                Dim table As String = New CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(Info.ComprobanteBookId)
                If String.IsNullOrEmpty(table) Then Return Nothing
                Dim rows As DataTable = DataLayer.QueryTable(ConnectionString, String.Format("select * from {0} where NUM_DOC = @p0", table), Info.Id)
                Return If(rows.Rows.Count = 0, Nothing, DAO().GetComprobante(rows.Rows(0)))
            End If
            Return If(DAO().GetComprobante(Info.UUID), Info)
        End Function

        ''' <summary>El comprobante que generó la operación OperationId de la serie dada.</summary>
        Public Function GetComprobante(ByVal Serie As String, ByVal OperationId As Integer) As CLS_ComprobanteInfo
            For Each table As String In DataLayer.CfdiTables(ConnectionString)
                Dim rows As DataTable = DataLayer.QueryTable(ConnectionString, String.Format("select * from {0} where NUM_DOC > 0 and FolioSeries = @p0 and OperationId = @p1", table), Serie, OperationId)
                If rows.Rows.Count > 0 Then Return DAO().GetComprobante(rows.Rows(0))
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Marca el comprobante como cancelado en su libro (y en el SAT cuando ya lo está allí), y deja dicho en CanceloDocumento
        ''' si quedó cancelado. Devuelve los renglones cambiados.
        ''' </summary>
        Public Function CancelaComprobante(ByVal Info As CLS_ComprobanteInfo, ByVal EsPago As Boolean, ByVal Motivo As Object, ByVal EnviarAlSAT As Boolean, Optional ByVal UUIDSustitucion As String = Nothing) As Integer
            SetCanceloDocumento(Info IsNot Nothing AndAlso Info.IsCancelled)
            If Info Is Nothing Then Return 0
            If EnviarAlSAT Then
                Dim certificado As CLS_CertificadoInfo = New CLS_CertificadoBAL With {.ConnectionString = ConnectionString}.GetCertificadoActivo(Now)
                If certificado Is Nothing Then Throw New Exception("No existen CERTIFICADOS vigentes para cancelar el comprobante.")
                Dim credenciales As EntityObjects.CLS_Credentials_Info = CLS_PAC_BAL.GetPacCredentials(CLS_GeneralConfigInfo.ePSECFDI.SW)
                Dim respuesta As CFDLib.Bussines.FacturaHandler.CfdiStatusInfo = New CFDLib.Bussines.FacturaHandler().InvoiceOneCancelaCFDI(
                    gGeneralConfig IsNot Nothing AndAlso gGeneralConfig.CFDIEnProduccion, credenciales.Username, credenciales.Password, Info.EmisorRFC, Info.UUID,
                    If(Motivo Is Nothing, "02", Motivo.ToString()), UUIDSustitucion, certificado.KeyFileBytes, certificado.Password)
                If EnProceso(Info, respuesta, credenciales) Then Return DAO().UpdateStatusComprobante(Info)
            End If
            Return MarcaCancelado(Info)
        End Function

        Public Function CancelaComprobante(ByVal Info As CLS_ComprobanteInfo, ByVal EnviarAlSAT As Boolean) As Integer
            Return CancelaComprobante(Info, False, Nothing, EnviarAlSAT)
        End Function

        ''' <summary>
        ''' La cancelación ante el PAC con el motivo y el UUID que sustituye al comprobante, como la piden las pantallas (EsPago:
        ''' el comprobante es un recibo de pago, como en CancelaCFDIRetry).
        ''' </summary>
        Public Function CancelaComprobante(ByVal Info As CLS_ComprobanteInfo, ByVal Motivo As String, ByVal UUIDSustitucion As String, ByVal EsPago As Boolean) As Integer
            Return CancelaComprobante(Info, EsPago, Motivo, True, If(String.IsNullOrEmpty(UUIDSustitucion), Nothing, UUIDSustitucion))
        End Function

    End Class

End Namespace
