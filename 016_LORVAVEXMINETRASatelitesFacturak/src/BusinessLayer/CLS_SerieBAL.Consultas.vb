Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Namespace BusinessLayer

    Partial Public Class CLS_SerieBAL

        ''' <summary>Los folios de cada serie (rango, aprobación, llave y archivo de folios), relacionables con GetSeriesTable por Serie.</summary>
        Public Function GetSeriesDetailsTable() As DataTable
            ' HeaderTableName resolves the physical table of the series book. When it is empty, a
            ' DataTable with no columns and no rows comes back instead of a failed query.
            Dim table As String = HeaderTableName(ConnectionString, CLS_SerieDAO.BookName)
            If String.IsNullOrEmpty(table) Then Return New DataTable()
            ' Columns are aliased to the names the screens read, and Serie is the key for relating
            ' these rows to GetSeriesTable. NUM_DOC > 0 leaves out rows whose document number is
            ' zero or negative.
            Return QueryTable(ConnectionString, String.Format("select Series as Serie, NUM_DOC as IdSerie, FirstFolio as FolioInicio, LastFolio as FolioFinal, ApprovalNumber as NumeroAprobacion, " &
                                                              "ApprovalYear as AnoAprobacion, SerialKey as LlaveSerial, XmlFolios as xmlFolios from {0} where NUM_DOC > 0 order by Series", table))
        End Function


        ''' <summary>Lo que suman (TotalaPagar) las operaciones no canceladas de las series de egreso relacionadas con el UUID dado.</summary>
        Public Function GetMontosNotasByUUIDCFDIRelacional(ByVal UUID As String) As Decimal
            ' These are the ids of the receipt types whose CFD type is Egreso. Only series whose
            ' OperationType is among them are summed.
            Dim egresos As List(Of Integer) = New CLS_TipoComprobanteBAL With {.ConnectionString = ConnectionString}.GetTiposComprobante().Where(Function(t) t.TipoCfd = TypeCFD.Egreso).Select(Function(t) t.Id).ToList()
            Dim total As Decimal = 0
            For Each serie As CLS_SerieInfo In GetSeries().Where(Function(s) egresos.Contains(s.OperationType))
                ' Each series has its own operations book, whose header table is found through
                ' BookId. A series without a table is skipped.
                Dim table As String = New CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(serie.BookId)
                If String.IsNullOrEmpty(table) Then Continue For
                ' The "where 1 = 0" query returns only the schema, so the columns can be checked
                ' before the sum. Books lacking UUIDCFDIRelacionado or TotalaPagar are skipped
                ' instead of making the query fail.
                Dim columns As DataColumnCollection = QueryTable(ConnectionString, String.Format("select * from {0} where 1 = 0", table)).Columns
                If Not columns.Contains("UUIDCFDIRelacionado") OrElse Not columns.Contains("TotalaPagar") Then Continue For
                ' The cancel filter is added only where the column exists, and a null IsCancelled
                ' counts as not cancelled.
                Dim cancelled As String = If(columns.Contains("IsCancelled"), " and isnull(IsCancelled, 0) = 0", "")
                ' The UUID goes in as parameter @p0. A sum with no matching rows is DBNull and
                ' adds nothing; for example, sums of 100.50 and DBNull give 100.50.
                Dim value As Object = Scalar(ConnectionString, String.Format("select sum(TotalaPagar) from {0} where NUM_DOC > 0 and UUIDCFDIRelacionado = @p0{1}", table, cancelled), UUID)
                If value IsNot Nothing AndAlso Not IsDBNull(value) Then total += CDec(value)
            Next
            Return total
        End Function

    End Class

    Partial Public Class CLS_ComprobanteBAL

        ''' <summary>El nombre del archivo del comprobante por su UUID (serie y folio cuando aún no lo tiene).</summary>
        Public Function GetComprobanteOutputFileName2(ByVal Info As CLS_ComprobanteInfo) As String
            ' A blank UUID falls back to GetComprobanteOutputFileName. Otherwise the UUID is
            ' trimmed and upper-cased, so " ab12-cd " becomes "AB12-CD".
            Return If(String.IsNullOrWhiteSpace(Info.UUID), GetComprobanteOutputFileName(Info), Info.UUID.Trim().ToUpperInvariant())
        End Function

    End Class

End Namespace
