Namespace BusinessLayer

    ''' <summary>Lo que las pantallas de Facturak piden de los comprobantes emitidos: consultas por mes, búsquedas y estatus.</summary>
    Partial Public Class CLS_ComprobanteBAL

        Private Shared m_CanceloDocumento As Boolean

        ''' <summary>Si el último proceso de cancelación canceló algún documento.</summary>
        Public ReadOnly Property CanceloDocumento As Boolean
            Get
                Return m_CanceloDocumento
            End Get
        End Property

        Public Shared Sub SetCanceloDocumento(ByVal Value As Boolean)
            m_CanceloDocumento = Value
        End Sub

#Region "Consultas de los comprobantes emitidos"

        ''' <summary>
        ''' Las claves de cada comprobante también con los nombres que leen las pantallas: Id y ComprobanteId (su NUM_DOC)
        ''' y ComprobanteBookId (su libro, CVE_BLOQ), y sus marcas de cancelado, canceladoSAT y enviado, que la cancelación y el envío cambian; para
        ''' la captura de pagos, Serie y SerieFolio (FolioSeries), NumFolio (FolioNumber), ComprobanteCancelado (isCancelled), IDOperacion y BookIdOperacion (NUM_DOC, CVE_BLOQ) y Saldo
        ''' Anterior (Saldo); para la reconstrucción de la operación (xFEC660010), OperacionId y TipoOperacionId (el libro de la operación y su
        ''' número, en el orden en que los pasa a GetOperacionByComprobante); para la lista de xFEC540111, TipoComprobante (la serie, que compara
        ''' con las series de pagos), IDComprobante (NUM_DOC, decimal como la columna que la relación con sus pagos toma cuando no los hay)
        ''' y statusCobro, que su contabilización de pagos lee ('Pendiente' mientras tiene Saldo, 'Cobrado' sin él);
        ''' para xFEC540112, cxc_FolioPoliza (cxcFolioPoliza) y strEstatusGuardata y strEstatusGuardataSAT, vacías, donde su cancelación escribe lo que Guardata devuelve;
        ''' para xFEC540011, Guardata, vacía, donde su cancelación marca con 1 el comprobante enviado a Guardata; para la lista de xFEC660010, FechaFactura (InvoiceDate), BiblioId (UUID),
        ''' ClienteNombre (ReceptorName), UsuarioCaptura (USUARIO, quien lo capturó) y Total Iva (IVA).
        ''' </summary>
        Friend Shared Function WithKeys(ByVal Table As DataTable) As DataTable
            If Table Is Nothing Then Return Nothing
            For Each Name In {({"Serie", "FolioSeries"}), ({"SerieFolio", "FolioSeries"}), ({"NumFolio", "FolioNumber"}), ({"ComprobanteCancelado", "isCancelled"}), ({"IDOperacion", "NUM_DOC"}), ({"BookIdOperacion", "CVE_BLOQ"}), ({"Saldo Anterior", "Saldo"}),
                              ({"OperacionId", "OperationBookId"}), ({"TipoOperacionId", "OperationId"}), ({"TipoComprobante", "FolioSeries"}), ({"cxc_FolioPoliza", "cxcFolioPoliza"}),
                              ({"FechaFactura", "InvoiceDate"}), ({"BiblioId", "UUID"}), ({"ClienteNombre", "ReceptorName"}), ({"UsuarioCaptura", "USUARIO"}), ({"Total Iva", "IVA"})}
                If Not Table.Columns.Contains(Name(0)) AndAlso Table.Columns.Contains(Name(1)) Then Table.Columns.Add(Name(0), Table.Columns(Name(1)).DataType, "[" & Name(1) & "]")
            Next
            If Not Table.Columns.Contains("Id") AndAlso Table.Columns.Contains("NUM_DOC") Then Table.Columns.Add("Id", GetType(Integer), "NUM_DOC")
            If Not Table.Columns.Contains("ComprobanteId") AndAlso Table.Columns.Contains("NUM_DOC") Then Table.Columns.Add("ComprobanteId", GetType(Integer), "NUM_DOC")
            If Not Table.Columns.Contains("ComprobanteBookId") AndAlso Table.Columns.Contains("CVE_BLOQ") Then Table.Columns.Add("ComprobanteBookId", GetType(Integer), "CVE_BLOQ")
            If Not Table.Columns.Contains("IDComprobante") AndAlso Table.Columns.Contains("NUM_DOC") Then
                Table.Columns.Add("IDComprobante", GetType(Decimal))
                For Each Row As DataRow In Table.Rows
                    Row("IDComprobante") = Row("NUM_DOC")
                Next
            End If
            If Not Table.Columns.Contains("statusCobro") AndAlso Table.Columns.Contains("Saldo") Then Table.Columns.Add("statusCobro", GetType(String), "IIF(Saldo > 0, 'Pendiente', 'Cobrado')")
            For Each Mark In {New With {.Name = "cancelado", .Source = "isCancelled"}, New With {.Name = "canceladoSAT", .Source = "isCancelledSAT"}, New With {.Name = "enviado", .Source = "isSent"}}
                If Table.Columns.Contains(Mark.Name) OrElse Not Table.Columns.Contains(Mark.Source) Then Continue For
                Table.Columns.Add(Mark.Name, GetType(Integer))
                For Each Row As DataRow In Table.Rows
                    Row(Mark.Name) = If(Not IsDBNull(Row(Mark.Source)) AndAlso CBool(Row(Mark.Source)), 1, 0)
                Next
            Next
            For Each Column In {New DataColumn("strEstatusGuardata", GetType(Boolean)), New DataColumn("strEstatusGuardataSAT", GetType(Boolean)), New DataColumn("Guardata", GetType(Integer))}
                If Not Table.Columns.Contains(Column.ColumnName) Then Table.Columns.Add(Column)
            Next
            Return Table
        End Function

        ''' <summary>
        ''' Los comprobantes emitidos en el mes dado (de las series del usuario cuando las tiene asignadas), con lo que la
        ''' consulta de CFDI 3.3 toma también: el folio de la póliza CxC de su operación (cxcFolioPoliza) y su saldo en la
        ''' cuenta contable del cliente, en su serie (Saldo).
        ''' </summary>
        Public Function GetComprobantesEmitidosTable(ByVal Anio As Integer, ByVal Mes As Integer) As DataTable
            Dim Table As DataTable = DAO().GetComprobantesEmitidosTable(Anio, Mes)
            If Table IsNot Nothing AndAlso Not Table.Columns.Contains("cxcFolioPoliza") Then
                Table.Columns.Add("cxcFolioPoliza", GetType(Integer))
                Table.Columns.Add("Saldo", GetType(Decimal))
                Dim Operaciones As New CLS_OperacionBAL With {.ConnectionString = ConnectionString}
                For Each Row As DataRow In Table.Rows
                    Dim Operacion As CLS_OperacionInfo = If(IsDBNull(Row("OperationBookId")) OrElse IsDBNull(Row("OperationId")), Nothing,
                        Operaciones.GetOperacionByComprobante(Nothing, CInt(Row("OperationBookId")), CInt(Row("OperationId"))))
                    Row("cxcFolioPoliza") = CInt(Val(Operacion?.cxcFolioPoliza))
                    Dim Cliente = New Client().GetClient(Row("ReceptorRFC").ToString())
                    Row("Saldo") = If(Cliente Is Nothing, 0D, New CLS_PolizaBAL().GetSaldoFactura(Cliente.CveCtaContable, Row("FolioSeries").ToString(), Row("FolioNumber").ToString()))
                Next
            End If
            Return WithDocumentData(WithKeys(Table))
        End Function

        ''' <summary>
        ''' Lo que la refacturación de xFEC540011 lee de cada comprobante de la lista: SerieId (su libro, con el que lo vuelve a leer),
        ''' NumeroOrden (NoDeOrden), su Version, si es CFDI (timbrado) o CBB, y TotalConceptos, el total de sus conceptos con sus impuestos,
        ''' que compara con su Total; y, cuando la consulta no lo trae, su EstatusCancelacion, que la lista de xFEC540111 muestra.
        ''' </summary>
        Private Function WithDocumentData(ByVal Table As DataTable) As DataTable
            If Table Is Nothing OrElse Table.Columns.Contains("TotalConceptos") OrElse Not Table.Columns.Contains("CVE_BLOQ") Then Return Table
            Dim SinEstatus As Boolean = Not Table.Columns.Contains("EstatusCancelacion")
            If SinEstatus Then Table.Columns.Add("EstatusCancelacion", GetType(Integer))
            If Not Table.Columns.Contains("SerieId") Then Table.Columns.Add("SerieId", GetType(Integer), "CVE_BLOQ")
            If Not Table.Columns.Contains("NumeroOrden") AndAlso Table.Columns.Contains("NoDeOrden") Then Table.Columns.Add("NumeroOrden", GetType(String), "NoDeOrden")
            For Each Name In {"Version", "TotalConceptos", "ComprobanteCFDI", "ComprobanteCBB"}
                If Not Table.Columns.Contains(Name) Then Table.Columns.Add(Name, If(Name = "Version", GetType(String), If(Name = "TotalConceptos", GetType(Decimal), GetType(Boolean))))
            Next
            Dim Importe = Function(e As XElement, Name As String) CDec(Val(If(e.Attribute(Name)?.Value, "0")))
            For Each Row As DataRow In Table.Rows
                Dim Info As CLS_ComprobanteInfo = GetComprobante(New CLS_ComprobanteInfo With {.Id = CInt(Row("NUM_DOC")), .ComprobanteBookId = CInt(Row("CVE_BLOQ"))})
                Dim Xml As XElement = If(String.IsNullOrWhiteSpace(Info?.CFDXML), Nothing, XElement.Parse(Info.CFDXML.Trim()))
                Row("Version") = If(Info?.Version, String.Empty)
                If SinEstatus AndAlso Info IsNot Nothing Then Row("EstatusCancelacion") = CInt(Info.EstatusCancelacion)
                Row("ComprobanteCFDI") = Not String.IsNullOrEmpty(Info?.UUID)
                Row("ComprobanteCBB") = False
                Row("TotalConceptos") = If(Xml Is Nothing, 0D, Xml.Descendants().Where(Function(e) e.Name.LocalName = "Concepto").Sum(
                    Function(c) Importe(c, "Importe") - Importe(c, "Descuento") + c.Descendants().Where(Function(t) t.Name.LocalName = "Traslado").Sum(Function(t) Importe(t, "Importe")) -
                                c.Descendants().Where(Function(r) r.Name.LocalName = "Retencion").Sum(Function(r) Importe(r, "Importe"))))
            Next
            Return Table
        End Function

        ''' <summary>Los comprobantes emitidos de la serie dada, de todos los libros de comprobantes.</summary>
        Public Function GetComprobantesEmitidosTable(ByVal Serie As String) As DataTable
            Dim result As New DataTable()
            For Each table As String In DataLayer.CfdiTables(ConnectionString)
                DataLayer.MergeBook(result, DataLayer.QueryTable(ConnectionString, String.Format("select * from {0} where NUM_DOC > 0 and FolioSeries = @p0", table), Serie))
            Next
            Return WithKeys(result)
        End Function

        ''' <summary>Los comprobantes emitidos del mes dado, tomando las razones sociales de la base de eBook dada.</summary>
        Public Function GetComprobantesEmitidosTable33(ByVal Anio As Integer, ByVal Mes As Integer, ByVal BaseDatos As String) As DataTable
            Return WithDocumentData(WithKeys(DAO().GetComprobantesEmitidosTable33(Anio, Mes, BaseDatos)))
        End Function

        ''' <summary>Los comprobantes emitidos del mes dado con los campos dados de la operación que generó cada uno.</summary>
        Public Function GetComprobantesEmitidosWithOperationTable(ByVal Anio As Integer, ByVal Mes As Integer, ByVal FieldOperation As String) As DataTable
            Return WithKeys(DAO().GetComprobantesEmitidosWithOperationTable(Anio, Mes, FieldOperation))
        End Function

        ''' <summary>
        ''' Los comprobantes emitidos del mes dado con los campos dados de su operación, sólo los del número de orden dado
        ''' cuando se da uno.
        ''' </summary>
        Public Function GetComprobantesEmitidosWithOperationTable33(ByVal Anio As Integer, ByVal Mes As Integer, ByVal FieldOperation As String, ByVal NumeroOrden As String, ByVal BaseDatos As String) As DataTable
            Dim table As DataTable = GetComprobantesEmitidosWithOperationTable(Anio, Mes, FieldOperation)
            If table Is Nothing OrElse String.IsNullOrWhiteSpace(NumeroOrden) OrElse Not table.Columns.Contains("NoDeOrden") Then Return table
            For Each row As DataRow In table.Select().Where(Function(r) r("NoDeOrden").ToString().Trim() <> NumeroOrden.Trim())
                table.Rows.Remove(row)
            Next
            Return table
        End Function

#End Region

#Region "Búsquedas"

        ''' <summary>El comprobante de número de documento dado en el libro de clave dada; Nothing si no existe.</summary>
        Public Function GetComprobanteByBookIdNum_Doc(ByVal Num_Doc As Integer, ByVal BookId As Integer) As CLS_ComprobanteInfo
            Return GetComprobante(New CLS_ComprobanteInfo With {.Id = Num_Doc, .ComprobanteBookId = BookId})
        End Function

        ''' <summary>El comprobante de número de documento dado en el libro del mes de la fecha dada; Nothing si no existe.</summary>
        Public Function GetComprobanteByNum_DocFecha(ByVal Num_Doc As String, ByVal Fecha As Date) As CLS_ComprobanteInfo
            Dim table As String = Book(Fecha).TableName()
            Dim rows As DataTable = DataLayer.QueryTable(ConnectionString, String.Format("select * from {0} where NUM_DOC = @p0", table), CInt(Val(Num_Doc)))
            If rows.Rows.Count = 0 Then Return Nothing
            Dim info As CLS_ComprobanteInfo = DAO().GetComprobante(rows.Rows(0))
            info.ComprobanteBookId = DataLayer.BookId(ConnectionString, Book(Fecha).BookName)
            Return info
        End Function

        ''' <summary>El comprobante de la serie y el folio dados, buscado en los libros de comprobantes del más reciente al más antiguo.</summary>
        Public Function GetComprobanteBySerieFolio(ByVal Serie As String, ByVal Folio As String) As CLS_ComprobanteInfo
            For Each table As String In DataLayer.CfdiTables(ConnectionString)
                Dim rows As DataTable = DataLayer.QueryTable(ConnectionString, String.Format("select * from {0} where NUM_DOC > 0 and FolioSeries = @p0 and FolioNumber = @p1", table), Serie, Folio)
                If rows.Rows.Count > 0 Then Return DAO().GetComprobante(rows.Rows(0))
            Next
            Return Nothing
        End Function

        ''' <summary>El comprobante emitido del UUID dado, de cualquier libro de comprobantes; Nothing si no está.</summary>
        Public Function GetComprobanteByUUID(ByVal UUID As String) As CLS_ComprobanteInfo
            Return DAO().GetComprobante(UUID)
        End Function

        ''' <summary>El nombre (sin extensión) de los archivos XML y PDF del comprobante: su serie y su folio.</summary>
        Public Function GetComprobanteOutputFileName(ByVal Info As CLS_ComprobanteInfo) As String
            Return String.Format("{0}{1}", If(Info.FolioSeries, String.Empty).Trim(), If(Info.FolioNumber, String.Empty).Trim())
        End Function

#End Region

#Region "Estatus"

        ''' <summary>El estado del CFDI ante el SAT ("Vigente", "Cancelado", "No Encontrado"…).</summary>
        Public Function EstatusAnteSAT(ByVal EmisorRfc As String, ByVal ReceptorRfc As String, ByVal Total As Double, ByVal UUID As String) As String
            Dim status As EntityObjects.CLS_CfdiStatusInfo = GetCfdiStatus(EmisorRfc, ReceptorRfc, Total, UUID)
            Return If(status Is Nothing, String.Empty, status.Estado)
        End Function

        ''' <summary>Graba en su libro el estatus (vigente o cancelado, aquí y ante el SAT) que trae el comprobante.</summary>
        Public Function SetComprobanteVigente(ByVal Info As CLS_ComprobanteInfo) As Integer
            Return DAO().UpdateStatusComprobante(Info)
        End Function

        Public Function SetComprobanteEmitidoVigente(ByVal Info As CLS_ComprobanteInfo) As Integer
            Return DAO().UpdateStatusComprobante(Info)
        End Function

        ''' <summary>
        ''' Lleva al comprobante emitido del mismo UUID el estatus de cancelación del dado (el que guarda Guardata) y, cuando
        ''' el dado la trae (el envío a Guardata), su marca de cancelado en Guardata (IsCancelledInGuardata), que ningún otro paso
        ''' borra. Devuelve los renglones cambiados.
        ''' </summary>
        Public Function SetEstatusDeComprobanteRespectoAGuardata(ByVal Info As CLS_ComprobanteInfo) As Integer
            If Info Is Nothing OrElse String.IsNullOrEmpty(Info.UUID) Then Return 0
            Dim emitido As CLS_ComprobanteInfo = DAO().GetComprobante(Info.UUID)
            If emitido Is Nothing Then Return 0
            emitido.IsCancelled = Info.IsCancelled
            emitido.CancelledOn = Info.CancelledOn
            emitido.isCancelledSAT = Info.isCancelledSAT
            emitido.CancelledOnSAT = Info.CancelledOnSAT
            emitido.EstatusCancelacion = Info.EstatusCancelacion
            Dim table As String = New CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(emitido.ComprobanteBookId)
            If Info.IsCancelledInGuardata Then DataLayer.Execute(ConnectionString, String.Format("update {0} set IsCancelledInGuardata = 1 where NUM_DOC = @p0", table), emitido.Id)
            Return DAO().UpdateStatusComprobante(emitido)
        End Function

        ''' <summary>
        ''' Cancela otra vez ante el SAT el comprobante, con el motivo y el UUID que lo sustituye, y lo marca cancelado en su
        ''' libro; CanceloDocumento dice si quedó cancelado. Devuelve los renglones cambiados.
        ''' </summary>
        Public Function CancelaCFDIRetry(ByVal Info As CLS_ComprobanteInfo, ByVal Motivo As String, ByVal FolioSustitucion As String, ByVal EsPago As Boolean) As Integer
            SetCanceloDocumento(Info IsNot Nothing AndAlso Info.IsCancelled)
            If Info Is Nothing Then Return 0
            Dim certificado As CLS_CertificadoInfo = New CLS_CertificadoBAL With {.ConnectionString = ConnectionString}.GetCertificadoActivo(Now)
            If certificado Is Nothing Then Throw New Exception("No existen CERTIFICADOS vigentes para cancelar el comprobante.")
            Dim credenciales As EntityObjects.CLS_Credentials_Info = CLS_PAC_BAL.GetPacCredentials(CLS_GeneralConfigInfo.ePSECFDI.SW)
            Dim respuesta As CFDLib.Bussines.FacturaHandler.CfdiStatusInfo = New CFDLib.Bussines.FacturaHandler().InvoiceOneCancelaCFDI(
                gGeneralConfig IsNot Nothing AndAlso gGeneralConfig.CFDIEnProduccion, credenciales.Username, credenciales.Password, Info.EmisorRFC, Info.UUID,
                If(String.IsNullOrEmpty(Motivo), "02", Motivo), If(String.IsNullOrWhiteSpace(FolioSustitucion), Nothing, FolioSustitucion.Trim()), certificado.KeyFileBytes, certificado.Password)
            If EnProceso(Info, respuesta, credenciales) Then Return DAO().UpdateStatusComprobante(Info)
            Return MarcaCancelado(Info)
        End Function

        ''' <summary>
        ''' Completa con los datos de su XML los valores vacíos del comprobante (emisor, receptor, importes, moneda, UUID).
        ''' Devuelve True cuando faltaba alguno, para que se grabe.
        ''' </summary>
        Public Function FaltanValoresEnComprobante(ByVal Info As CLS_ComprobanteInfo) As Boolean
            If Info Is Nothing OrElse String.IsNullOrWhiteSpace(Info.CFDXML) Then Return False
            Dim xml As XDocument = XDocument.Parse(Info.CFDXML.Trim())
            Dim attr = Function(element As String, name As String) As String
                           Dim e As XElement = xml.Descendants().FirstOrDefault(Function(x) x.Name.LocalName = element)
                           If e Is Nothing Then Return String.Empty
                           Dim a As XAttribute = e.Attributes().FirstOrDefault(Function(x) String.Equals(x.Name.LocalName, name, StringComparison.OrdinalIgnoreCase))
                           Return If(a Is Nothing, String.Empty, a.Value)
                       End Function
            Dim faltan As Boolean = False
            Dim fill = Sub(current As String, value As String, setter As Action(Of String))
                           If String.IsNullOrWhiteSpace(current) AndAlso Not String.IsNullOrEmpty(value) Then setter(value) : faltan = True
                       End Sub
            fill(Info.EmisorRFC, attr("Emisor", "Rfc"), Sub(v) Info.EmisorRFC = v)
            fill(Info.EmisorName, attr("Emisor", "Nombre"), Sub(v) Info.EmisorName = v)
            fill(Info.ReceptorRfc, attr("Receptor", "Rfc"), Sub(v) Info.ReceptorRfc = v)
            fill(Info.ReceptorName, attr("Receptor", "Nombre"), Sub(v) Info.ReceptorName = v)
            fill(Info.Moneda, attr("Comprobante", "Moneda"), Sub(v) Info.Moneda = v)
            fill(Info.UUID, attr("TimbreFiscalDigital", "UUID"), Sub(v) Info.UUID = v)
            fill(If(Info.Total = 0, Nothing, "x"), attr("Comprobante", "Total"), Sub(v) Info.Total = Val(v))
            fill(If(Info.SubTotal = 0, Nothing, "x"), attr("Comprobante", "SubTotal"), Sub(v) Info.SubTotal = Val(v))
            Return faltan
        End Function

#End Region

    End Class

    Partial Public Class CLS_OperacionBAL

        ''' <summary>
        ''' Graba en la operación el folio de la póliza de cuentas por cobrar que la contabilizó (el de su cancelación cuando
        ''' Cancelacion es True).
        ''' </summary>
        Public Function UpdateFolioPolizaCXC(ByVal OperacionInfo As CLS_OperacionInfo, ByVal Cancelacion As Boolean) As Integer
            Dim header As String = New CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(OperacionInfo.BookId)
            If String.IsNullOrEmpty(header) Then Return 0
            Return DataLayer.Execute(ConnectionString, String.Format("update {0} set {1} = @p0 where NUM_DOC = @p1", header, If(Cancelacion, "cxcFolioPolizaCanc", "cxcFolioPoliza")),
                                     If(Cancelacion, OperacionInfo.cxcFolioPolizaCanc, OperacionInfo.cxcFolioPoliza), OperacionInfo.Id)
        End Function

    End Class

End Namespace

''' <summary>Los nombres de la tabla y las columnas de la consulta de comprobantes emitidos del mes.</summary>
Public NotInheritable Class CLS_COMPROBANTE
    Public Const TableName As String = "Comprobantes"
    Public Const OPERATION_ID As String = "OperationId"
    Public Const Book_ID As String = "OperationBookId"
    Public NotInheritable Class Columns
        Public Const ComprobanteSerie As String = "FolioSeries"
        Public Const UUID As String = "UUID"
        Public Const FolioTotal As String = "Total"
        Public Const FolioSubtotal As String = "SubTotal"
        Public Const FolioTotalImpuestos As String = "IVA"
        Public Const EstatusCancelacion As String = "EstatusCancelacion"
    End Class
End Class

''' <summary>Los nombres de las columnas de la tabla de series.</summary>
Public NotInheritable Class CLS_Serie
    Public NotInheritable Class Columns
        Public Const Serie As String = "Series"
    End Class
End Class
