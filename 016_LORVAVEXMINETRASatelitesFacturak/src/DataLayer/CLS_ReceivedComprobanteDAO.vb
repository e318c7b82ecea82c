Namespace DataLayer

    ''' <summary>Los comprobantes recibidos (libro eFact_ReceivedCFD).</summary>
    Public Class CLS_ReceivedComprobanteDAO

        ''' <summary>
        ''' The header table is resolved by this name through HeaderTableName on each call.
        ''' </summary>
        Public Const BookName As String = "eFact_ReceivedCFD"

        ''' <summary>Qué comprobantes recibidos lleva el reporte.</summary>
        Public Enum TipoReporteRecibidos
            Todos = 0
            Vigentes = 1
            Cancelados = 2
        End Enum

        Public Property ConnectionString As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString

        ''' <summary>El comprobante recibido del UUID dado, o Nothing.</summary>
        Public Function GetComprobante(ByVal UUID As String) As CLS_ComprobanteInfo
            Dim table As String = HeaderTableName(ConnectionString, BookName)
            ' Nothing is returned when the book does not exist, the same as when the UUID is not
            ' found.
            If String.IsNullOrEmpty(table) Then Return Nothing
            ' Only positive NUM_DOC rows count. The first row returned is converted by
            ' CLS_ComprobanteDAO using this object's connection.
            Dim rows As DataTable = QueryTable(ConnectionString, String.Format("select * from {0} where NUM_DOC > 0 and UUID = @p0", table), UUID)
            Return If(rows.Rows.Count = 0, Nothing, New CLS_ComprobanteDAO With {.ConnectionString = ConnectionString}.GetComprobante(rows.Rows(0)))
        End Function

        ''' <summary>Los comprobantes recibidos con fecha en el día dado, del tipo de reporte pedido.</summary>
        Public Function GetComprobantesDelDia(ByVal Fecha As Date, ByVal Tipo As TipoReporteRecibidos) As DataTable
            Dim table As String = HeaderTableName(ConnectionString, BookName)
            If String.IsNullOrEmpty(table) Then Return New DataTable()
            ' A null IsCancelled counts as 0, so an unmarked receipt is vigente.
            Dim filtro As String = If(Tipo = TipoReporteRecibidos.Vigentes, " and isnull(IsCancelled, 0) = 0", If(Tipo = TipoReporteRecibidos.Cancelados, " and isnull(IsCancelled, 0) <> 0", ""))
            ' The time in Fecha is dropped. The range runs from that midnight up to, but not
            ' including, the next midnight, so a receipt at 23:59 is included.
            Return QueryTable(ConnectionString, String.Format("select FolioSeries, FolioNumber, UUID, InvoiceDate, EmisorRFC, EmisorName, Total, IsCancelled from {0} " &
                                                              "where NUM_DOC > 0 and InvoiceDate >= @p0 and InvoiceDate < @p1{1} order by InvoiceDate", table, filtro), Fecha.Date, Fecha.Date.AddDays(1))
        End Function

    End Class

End Namespace
