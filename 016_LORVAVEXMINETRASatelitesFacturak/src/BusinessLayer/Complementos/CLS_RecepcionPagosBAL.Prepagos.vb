Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.Complementos
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos

Namespace BusinessLayer.Complementos

    ''' <summary>
    ''' Prepayments: payments captured for an operation (libro RecepcionPagos, by the operation's book and number) before
    ''' the operation's payment CFDI is issued.
    ''' </summary>
    Partial Public Class CLS_RecepcionPagosBAL

        ''' <summary>The payments of the operation Folio of the book BookId that have no CFDI yet (a complement's keep their operation's number in the same column), with their documents.</summary>
        Public Function GetComplementoByPrepago(ByVal BookId As Integer, ByVal Folio As Integer) As List(Of CLS_Pago)
            Return If(m_RecepcionPagosDAO.GetComplementoByOperationId(BookId, Folio)?.Pagos, New List(Of CLS_Pago)).FindAll(Function(p) p.ComprobanteId = 0)
        End Function

        ''' <summary>Marks deleted the prepayment of the operation Folio of the book BookId: its payments with no CFDI yet, their documents and itself.</summary>
        Public Sub DeletePagosPagoPrepago(ByVal BookId As Integer, ByVal Folio As Integer)
            Dim Connection As String = m_RecepcionPagosDAO.ConnectionString
            Dim Header As String = HeaderTableName(Connection, CLS_RecepcionPagosDAO.BookName)
            If String.IsNullOrEmpty(Header) Then Exit Sub
            Dim Prepago As DataTable = QueryTable(Connection, String.Format("select NUM_DOC from {0} where NUM_DOC > 0 and OperacionId = @p0 and OperacionBookId = @p1", Header), Folio, BookId)
            Dim Pagos As String = HeaderTableName(Connection, CLS_RecepcionPagosDAO.BookName2)
            Dim Documentos As String = HeaderTableName(Connection, CLS_RecepcionPagosDAO.BookName3)
            For Each Row As DataRow In Prepago.Rows
                For Each Pago As DataRow In QueryTable(Connection, String.Format("select NUM_DOC from {0} where NUM_DOC > 0 and OperacionId = @p0 and isnull(ComprobanteId, '0') = '0'", Pagos), Row("NUM_DOC")).Rows
                    If Not String.IsNullOrEmpty(Documentos) Then Execute(Connection, String.Format("update {0} set NUM_DOC = NUM_DOC * -1 where NUM_DOC > 0 and OperacionId = @p0", Documentos), Pago("NUM_DOC"))
                    Execute(Connection, String.Format("update {0} set NUM_DOC = NUM_DOC * -1 where NUM_DOC = @p0", Pagos), Pago("NUM_DOC"))
                Next
                Execute(Connection, String.Format("update {0} set NUM_DOC = NUM_DOC * -1 where NUM_DOC = @p0", Header), Row("NUM_DOC"))
            Next
        End Sub

        ''' <summary>
        ''' The prepayments whose payments have no CFDI yet: each with its operation (number, series, folio, date, client,
        ''' RFC, type, book, reference), the total of its payments and whether the operation is generated.
        ''' </summary>
        Public Function GetPrepagosXEmitir() As DataTable
            Dim Result As New DataTable()
            For Each ColumnName As String In {"OperationId", "ComprobanteSerie", "ComprobanteFolio", "ComprobanteFecha", "ClientName", "RFC", "ComprobanteTipo", "OperationBookId", "Referencia", "TotalDelPago", "Generado"}
                Result.Columns.Add(ColumnName, If(ColumnName = "TotalDelPago", GetType(Decimal), If(ColumnName = "Generado", GetType(Boolean), If(ColumnName = "ComprobanteFecha", GetType(Date), GetType(Object)))))
            Next
            Dim Connection As String = m_RecepcionPagosDAO.ConnectionString
            Dim Header As String = HeaderTableName(Connection, CLS_RecepcionPagosDAO.BookName)
            Dim Pagos As String = HeaderTableName(Connection, CLS_RecepcionPagosDAO.BookName2)
            If String.IsNullOrEmpty(Header) OrElse String.IsNullOrEmpty(Pagos) Then Return Result
            Dim Pendientes = From Pago As DataRow In QueryTable(Connection, String.Format("select h.OperacionId, h.OperacionBookId, p.Monto, p.ComprobanteId from {0} h inner join {1} p on p.OperacionId = h.NUM_DOC " &
                                                                                   "where h.NUM_DOC > 0 and p.NUM_DOC > 0", Header, Pagos)).Rows
                             Where Val(If(IsDBNull(Pago("ComprobanteId")), 0, Pago("ComprobanteId"))) = 0
                             Group By OperacionId = CInt(Pago("OperacionId")), OperacionBookId = CInt(Pago("OperacionBookId")) Into Total = Sum(CDec(Val(If(IsDBNull(Pago("Monto")), 0, Pago("Monto")))))
            Dim Series As List(Of CLS_SerieInfo) = New CLS_SerieBAL().GetSeriesComprobantes()
            For Each Prepago In Pendientes
                Dim BookId As Integer = Prepago.OperacionBookId
                Dim Operaciones As String = New CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA() With {.ConnectionString = Connection}.GetHeaderTableName(BookId)
                If String.IsNullOrEmpty(Operaciones) Then Continue For
                Dim Operacion As DataTable = QueryTable(Connection, String.Format("select * from {0} where NUM_DOC = @p0", Operaciones), Prepago.OperacionId)
                If Operacion.Rows.Count = 0 Then Continue For
                Dim Row As DataRow = Operacion.Rows(0)
                Dim Serie As CLS_SerieInfo = Series.FirstOrDefault(Function(s) s.BookId = BookId)
                Dim Value = Function(Name As String) If(Row.Table.Columns.Contains(Name) AndAlso Not IsDBNull(Row(Name)), Row(Name), Nothing)
                Result.Rows.Add(Row("NUM_DOC"), Serie?.Serie, Value("FolioNumber"), Value("FHA_ALTA"), Value("RazonSocial"), Value("RFC"), Serie?.OperationType, BookId,
                                Value("NodeOrden"), Prepago.Total, Val(If(Value("IsGenerated"), 0)) <> 0)
            Next
            Return Result
        End Function

    End Class

End Namespace
