Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports LORVAVEX.PROCNASAO
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.Shared.GLOBALV3
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer

Partial Public Class CLS_ComprobanteDAO
    Inherits CLS_BaseDataObject

#Region " Consulta a la base de datos "
    ''' <summary>
    ''' Builds and runs the month's issued-invoice listings for the data access class. The work
    ''' spans every invoice book in dbCONF_BLOQ whose description is either the base prefix or the
    ''' prefix plus year and month. Each method first loads those book keys, then turns each key
    ''' into a header table through CLS_MAESTRA. GetComprobantesEmitidosTable unions plain per-book
    ''' selects. The other two methods send one T-SQL batch to the server. In that batch, a cursor
    ''' fills a temp #FE_Operation table from the operation tables, and the per-book selects are
    ''' then joined to it inside a single dynamic exec. Both temp-table methods apply a per-user
    ''' series filter only when series assignments exist.
    ''' </summary>
    Public Function GetComprobantesEmitidosTable33(Anio As Integer, Mes As Integer, BaseDatos As String) As DataTable
        Try
            Dim sSQL As String
            Dim dtBloq As DataTable
            ' CLS_MAESTRA shares this object's connection string, so table-name lookups hit the
            ' same database as the queries built below.
            Dim oWorkMgr As New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
            Dim sHeaderTable As String = oWorkMgr.GetHeaderTableName("ePoliza")
            Dim sHeaderTableCli As String = oWorkMgr.GetHeaderTableName("eClient")
            ' The returned fragment is pasted into the payment-entry join condition, so it must
            ' read as SQL that fits after the SerieReferencia tests.
            Dim QueryPartNCPagadas As String = New BusinessLayer.CLS_SerieBAL().GetSeriesNotasCreditoQueryPart()
            ' This text ends up inside the quoted @sql literal, so each '''' becomes '' in the
            ' executed SQL, an empty string. A blank series is therefore matched against empty
            ' references.
            Dim sFiltroNC As String = $"and ((ep.SerieReferencia is null) or (ep.SerieReferencia=case when tbl.folioseries<>'''' then  tbl.folioseries else '''' end) {QueryPartNCPagadas} )"

            Dim sHeaderTableSucursal As String = oWorkMgr.GetHeaderTableName("eFact_UserSucursal")
            Dim sFiltroSucursal As String = String.Empty
            'sucursal
            Dim sHeaderTableSerie As String = oWorkMgr.GetHeaderTableName("eFact_UserSerie")
            'serie

            If Not String.IsNullOrEmpty(sHeaderTableSerie) Then
                Dim oUserSerieBAL As New BusinessLayer.CLS_UserSerieBAL()
                ' The series filter is added only when the 0=0 lookup returns at least one row.
                ' With no assignments, every series is listed.
                Dim oLstSeries As List(Of EntityObjects.CLS_UserSerieInfo) = oUserSerieBAL.GetUserSerie("0=0")
                If oLstSeries.Count > 0 Then
                    ' Quoting is nested twice because the filter lands inside the @sql literal. A
                    ' login O'Neil becomes O''''Neil here, O''Neil in @sql, and the value O'Neil
                    ' when exec runs.
                    sFiltroSucursal = String.Format(" and tbl.FolioSeries in (select us.serie from {0} us where us.asignadoausuario=''{1}'')", sHeaderTableSerie, Replace(gUsuario.Login, "'", "''''"))
                End If
            End If

            ' The format "0#" pads to two digits, so Anio 2024 and Mes 3 give prefix followed by
            ' 202403.
            Dim sBookName As String = m_BookNamePrefix & Format(Anio, "0#") & Format(Mes, "0#")


            ' Two books are matched: the base book named exactly by the prefix and the monthly
            ' book for the requested period.
            sBookName = String.Format("where (des_bloq='{0}')or(des_bloq='{1}')", m_BookNamePrefix, sBookName)
            sSQL = String.Format("select cve_bloq,des_bloq from dbCONF_BLOQ {0}", sBookName)
            ' Each row's cve_bloq is later turned into a physical header table name through
            ' GetHeaderTableName.
            dtBloq = ExecuteDatatable(sSQL, Nothing, Nothing)
            sSQL = String.Empty
            Dim BookeMax As Integer = dtBloq.Rows.Count
            Dim ContadorBooke As Integer = 1

            'Partial Select operation
            Dim sHeaderTableFacturak As String = oWorkMgr.GetHeaderTableName(m_BookNamePrefix)
            Dim sOperationBookIds = String.Empty
            Dim TableName = String.Empty
            ' Two queries are built in this pass. One is a UNION that lists the distinct
            ' OperationBookId values across all matched books. The other, TableName, is a probe
            ' that only has to return a single row.
            For Each drBookCore As DataRow In dtBloq.Rows
                sBookName = oWorkMgr.GetHeaderTableName(CInt(drBookCore("cve_bloq")))
                If String.IsNullOrEmpty(sOperationBookIds) Then
                    sOperationBookIds = $" select OperationBookId from {sBookName} where operationbookid is not null group by OperationBookId "
                    TableName = $" select top 1 OperationBookId from {sBookName} where operationbookid is not null"

                Else
                    ' For later books, the probe is the full union of earlier books plus a top 1
                    ' from this book. It returns rows whenever any book so far has a non-null
                    ' OperationBookId.
                    TableName = $" {sOperationBookIds} union select top 1 OperationBookId from {sBookName} where operationbookid is not null "
                    sOperationBookIds = $" {sOperationBookIds} union select OperationBookId from {sBookName} where operationbookid is not null group by OperationBookId "
                End If
            Next

            ' A probe with no rows means no matched book refers to any operation book. In that
            ' case the method returns Nothing rather than an empty table.
            If Not String.IsNullOrEmpty(TableName) Then
                Dim setBookOperation = SqlHelper.ExecuteDatatable(TableName, ConnectionString)
                If IsNothing(setBookOperation) OrElse setBookOperation.Rows.Count <= 0 Then
                    Return Nothing
                End If
            End If

            ' The cursor walks every distinct OperationBookId and reads that book's header table
            ' from dbMAESTRA.tab_enc. The first pass creates #FE_Operation with SELECT INTO, and
            ' later passes INSERT into it. The rows are generated operations (NUM_DOC > 0,
            ' IsGenerated = 1) whose InvoiceDate falls in the requested month and year. A null
            ' cancelled folio is stored as 0.
            sSQL = "declare @OperationBookId int" _
            & "  declare @sql as nvarchar(max)" _
            & "  Set @sql = ''" _
            & "  declare @campos as varchar(max)" _
            & "  declare @camposS as varchar(max)" _
            & "  declare @tabla as nvarchar(50)" _
            & "  set @campos = 'cxcFolioPoliza as cxcFolioPoliza, IsNull(cxcFolioPolizaCanc, 0) as cxcFolioPolizaCanc'" _
            & " set @camposS = ',FE_Operation.cxcFolioPoliza, FE_Operation.cxcFolioPolizaCanc'" _
            & "  declare #Cursor cursor local " _
            & " for " & sOperationBookIds & " open #Cursor" _
            & "  fetch #Cursor" _
            & "  into @OperationBookId" _
            & "  while @@fetch_status=0" _
            & "  begin" _
            & " " _
            & " 	select @tabla = tab_enc from  dbMAESTRA where cve_bloq = @OperationBookId" _
            & "  	if @sql = ''" _
            & "      begin" _
            & "  		set @sql = ' SELECT CVE_BLOQ AS OperationBookId, NUM_DOC AS OperationId, ' + @campos + ',FolioNumber into #FE_Operation  from ' + @tabla  + ' WHERE (NUM_DOC > 0) AND (IsGenerated = 1) and month(InvoiceDate) = " & Mes & " and year(InvoiceDate) = " & Anio & "' " _
            & "    End  " _
            & " Else" _
            & " begin" _
            & "     set @sql =  @sql + ' insert into #FE_Operation SELECT CVE_BLOQ AS OperationBookId, NUM_DOC AS OperationId, ' + @campos + ',FolioNumber from ' + @tabla  + ' WHERE (NUM_DOC > 0) AND (IsGenerated = 1) and month(InvoiceDate) =  " & Mes & " and year(InvoiceDate) = " & Anio & "' " _
            & "End" _
            & " " _
            & "fetch #Cursor" _
            & "  into @OperationBookId" _
            & "  End" _
            & " close #Cursor" _
            & "  deallocate #Cursor "

            'left join BY PASS
            Dim sBaseRelations As String = " LEFT OUTER JOIN #FE_Operation FE_Operation ON tbl.OperationBookId = FE_Operation.OperationBookId AND tbl.OperationId = FE_Operation.OperationId "

            ' Each remaining book adds a grouped select to the same @sql text. This works because
            ' a temp table created inside exec exists only for that exec, so its create, use and
            ' drop must share one dynamic batch.
            For Each drBookCore As DataRow In dtBloq.Rows
                sBookName = oWorkMgr.GetHeaderTableName(CInt(drBookCore("cve_bloq")))
                ' The book whose header table matches the base prefix's table is skipped. Case is
                ' ignored in that comparison.
                If String.Compare(sBookName, sHeaderTableFacturak, True) <> 0 Then
                    ' The client join picks one client row per invoice: with no IDCliente, the RFC
                    ' match with the highest cvectacontable, otherwise that IDCliente. Payments
                    ' come from the ePoliza header table in the BaseDatos database, whose name has
                    ' ] and ' escaped for the bracket and the literal. Saldo is charges minus
                    ' credits; for example, 1500 charged and 500 credited gives Saldo 1000 and
                    ' Liquidado 0. The inner join keeps only invoices whose operation landed in
                    ' #FE_Operation.
                    sSQL = sSQL & String.Format("set @sql = @sql + ' select tbl.CVE_BLOQ,tbl.NUM_DOC,tbl.USUARIO,tbl.ULTIMOUSR,tbl.Email,tbl.Email,isnull(tbl.FolioSeries,'''') as FolioSeries,tbl.FolioNumber, ISNULL( tbl.UUID,'''') AS UUID,tbl.InvoiceDate, tbl.FechaTimbrado,tbl.ReceptorRFC,tbl.ReceptorName,tbl.SubTotal,tbl.Descuento,tbl.IVA,tbl.Total,tbl.isSent, tbl.NoControl,tbl.NoDeOrden,tbl.NoRemision,tbl.isCancelled,tbl.CancelledOn,tbl.EstatusCancelacion,tbl.isCancelledSAT,tbl.CancelledOnSAT,tbl.IsProgramado,tbl.isPaid,tbl.PaidOn, tbl.CVE_BLOQ as BookId, tbl.OperationBookId, tbl.OperationId, tbl.Moneda, tbl.Paridad,tbl.Departamento,tbl.IsInGuardata,tbl.IsCancelledInGuardata,FE_Operation.*,isnull(sum(isnull(Ep.cargo, 0)) - sum(isnull(Ep.credito, 0)), 0) as Saldo,cast((case when isnull(sum(isnull(Ep.cargo, 0)) - sum(isnull(Ep.credito, 0)), 0)=0 then 1 else 0 end) as bit) as Liquidado from {0} tbl " _
                    & " left outer join {1} cli on tbl.ReceptorRFC=cli.RFC and cli.num_doc in ( case when isnull(tbl.IDCliente,0)=0 then (select top 1 c.num_doc from {1} c where c.rfc = tbl.receptorrfc and c.num_doc > 0 order by c.cvectacontable desc) 
                                            else (select top 1 c.num_doc from {1} c where c.rfc = tbl.receptorrfc and c.num_doc > 0 and c.num_doc=tbl.IDCliente order by c.cvectacontable desc) end )                                             
                                            LEFT OUTER JOIN [" & Replace(Replace(BaseDatos, "]", "]]"), "'", "''") & "].[dbo].{2} Ep ON cli.cvectacontable=ep.cvectacontable and  tbl.FolioNumber=convert(nvarchar(50),ep.numreferencia) and  ep.num_doc > 0 " & sFiltroNC & "" _
                       & "INNER JOIN #FE_Operation FE_Operation ON tbl.OperationBookId = FE_Operation.OperationBookId AND (tbl.OperationId = FE_Operation.OperationId) where (tbl.num_doc>0) {3} group by  tbl.CVE_BLOQ,tbl.NUM_DOC,tbl.USUARIO,tbl.ULTIMOUSR,tbl.Email,tbl.FolioSeries,tbl.FolioNumber, tbl.UUID,tbl.InvoiceDate, tbl.FechaTimbrado,tbl.ReceptorRFC,tbl.ReceptorName,tbl.SubTotal,tbl.Descuento,tbl.IVA,tbl.Total,tbl.isSent, tbl.NoControl,tbl.NoDeOrden,tbl.NoRemision,tbl.isCancelled,tbl.CancelledOn,tbl.EstatusCancelacion,tbl.isCancelledSAT,tbl.CancelledOnSAT,tbl.IsProgramado,tbl.isPaid,tbl.PaidOn, tbl.CVE_BLOQ, tbl.OperationBookId, tbl.OperationId, tbl.Moneda, tbl.Paridad,tbl.Departamento,tbl.IsInGuardata,tbl.IsCancelledInGuardata,FE_Operation.OperationBookId,FE_Operation.OperationId'+@CamposS + ' ,FE_Operation.FolioNumber'", sBookName, sHeaderTableCli, sHeaderTable, sFiltroSucursal)

                    ContadorBooke += 1
                End If
            Next

            ' Dropping the temp table at the end of @sql removes it within the same exec scope
            ' that created it.
            sSQL = sSQL & " set @sql = @sql + ' Drop Table #FE_Operation' "

            sSQL = sSQL & " exec(@sql)"
            ' The whole script (cursor, dynamic build and exec) runs as one command, and the
            ' result comes from the statements inside exec.
            Return Me.ExecuteDatatable(sSQL, Nothing, Nothing)


        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Lists the month's invoices straight from each matched book header table, with no operation
    ''' or payment data.
    ''' </summary>
    Public Function GetComprobantesEmitidosTable(Anio As Integer, Mes As Integer) As DataTable

        Try
            Dim sSQL As String
            Dim dtBloq As DataTable
            Dim oWorkMgr As New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}

            Dim sHeaderTableSerie As String = oWorkMgr.GetHeaderTableName("eFact_UserSerie")
            Dim sFiltroSerie As String = String.Empty

            If Not String.IsNullOrEmpty(sHeaderTableSerie) Then
                Dim oUserSerieBAL As New BusinessLayer.CLS_UserSerieBAL()
                Dim oLstSeries As List(Of EntityObjects.CLS_UserSerieInfo) = oUserSerieBAL.GetUserSerie("0=0")
                If oLstSeries.Count > 0 Then
                    ' Here the filter is plain SQL and not nested in a literal, so a single quote
                    ' is doubled only once.
                    sFiltroSerie = String.Format(" and FolioSeries in (select us.serie from {0} us where us.asignadoausuario='{1}') ", sHeaderTableSerie, Replace(gUsuario.Login, "'", "''"))
                End If
            End If

            ' This uses the same padding as the other methods, so 2024 and 7 give the prefix plus
            ' 202407. Both the base book and the monthly book are matched.
            Dim sBookName As String = m_BookNamePrefix & Format(Anio, "0#") & Format(Mes, "0#")
            sBookName = String.Format("where (des_bloq='{0}')or(des_bloq='{1}')", m_BookNamePrefix, sBookName)
            sSQL = String.Format("select cve_bloq,des_bloq from dbCONF_BLOQ {0}", sBookName)
            ' Each book's rows are filtered by InvoiceDate year and month and by num_doc > 0
            ' directly in its own header table.
            dtBloq = ExecuteDatatable(sSQL, Nothing, Nothing)
            sSQL = ""
            Dim BookeMax As Integer = dtBloq.Rows.Count
            Dim ContadorBooke As Integer = 1

            'Partial Select operation
            Dim sHeaderTableFacturak As String = oWorkMgr.GetHeaderTableName(m_BookNamePrefix)

            For Each drBookCore As DataRow In dtBloq.Rows
                sBookName = oWorkMgr.GetHeaderTableName(CInt(drBookCore("cve_bloq")))
                ' Anio and Mes are inlined as numbers. sFiltroSerie is either empty or an AND
                ' clause on FolioSeries.
                sSQL = sSQL & String.Format("select CVE_BLOQ,NUM_DOC,USUARIO,ULTIMOUSR,Email,FolioSeries,FolioNumber, isnull (UUID,'') as UUID,InvoiceDate, FechaTimbrado,ReceptorRFC,ReceptorName,SubTotal,Descuento,IVA,Total,isSent, NoControl,NoDeOrden,NoRemision,isCancelled,CancelledOn,isCancelledSAT,CancelledOnSAT,IsProgramado,isPaid,PaidOn, CVE_BLOQ as BookId, OperationBookId, OperationId, Moneda, Paridad, Departamento,IsInGuardata,IsCancelledInGuardata from {0} where (num_doc>0)and(year(InvoiceDate)={1} and month(InvoiceDate)={2}) {3}", sBookName, Anio.ToString, Mes.ToString, sFiltroSerie)
                ' UNION ALL is appended only between selects. With three books, the counter values
                ' 1 and 2 add it and 3 does not. Duplicate rows across books are kept.
                sSQL = sSQL & IIf(BookeMax > ContadorBooke, String.Format("{0} UNION ALL {0}", vbCrLf), String.Empty)
                ContadorBooke += 1
            Next
            ' All per-book selects go out as one statement, so they must share identical column
            ' lists for the union.
            Return Me.ExecuteDatatable(sSQL, Nothing, Nothing)


        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Like the first temp-table method, but the caller chooses the operation columns and there is
    ''' no client or payment join. Every matched book is included, with no base-book exclusion.
    ''' </summary>
    Public Function GetComprobantesEmitidosWithOperationTable(Anio As Integer, Mes As Integer, FieldOperation As String) As DataTable

        Try

            Dim sSQL As String
            Dim dtBloq As DataTable
            Dim oWorkMgr As New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
            Dim sHeaderTableSucursal As String = oWorkMgr.GetHeaderTableName("eFact_UserSucursal")
            Dim sFiltroSucursal As String = String.Empty
            'sucursal
            If Not String.IsNullOrEmpty(sHeaderTableSucursal) Then
                Dim oUserSucursalBAL As New BusinessLayer.CLS_UserSucursalBAL()
                ' The branch filter uses the same rule as series: any row from the 0=0 lookup
                ' turns it on.
                Dim oLstSucursales As List(Of EntityObjects.CLS_UserSucursalInfo) = oUserSucursalBAL.GetUserSucursal("0=0")
                If oLstSucursales.Count > 0 Then
                    ' ExpedidoEn is tested on the operation tables inside the cursor's dynamic
                    ' SQL, hence the doubled quoting ('' around the login and '''' for an
                    ' apostrophe in it).
                    sFiltroSucursal = String.Format(" and ExpedidoEn in (select sucursal from {0} where AsignadoAUsuario=''{1}'') ", sHeaderTableSucursal, Replace(gUsuario.Login, "'", "''''"))
                End If
            End If

            Dim sHeaderTableSerie As String = oWorkMgr.GetHeaderTableName("eFact_UserSerie")
            Dim sFiltroSerie As String = String.Empty

            If Not String.IsNullOrEmpty(sHeaderTableSerie) Then
                Dim oUserSerieBAL As New BusinessLayer.CLS_UserSerieBAL()
                Dim oLstSeries As List(Of EntityObjects.CLS_UserSerieInfo) = oUserSerieBAL.GetUserSerie("0=0")
                If oLstSeries.Count > 0 Then
                    ' The series filter applies to invoice rows (tbl) in the per-book selects,
                    ' whereas the branch filter applies to operation rows.
                    sFiltroSerie = String.Format(" and tbl.FolioSeries in (select us.serie from {0} us where us.asignadoausuario=''{1}'')", sHeaderTableSerie, Replace(gUsuario.Login, "'", "''''"))
                End If
            End If

            ' The book lookup is identical to the other methods: base prefix plus padded year and
            ' month.
            Dim sBookName As String = m_BookNamePrefix & Format(Anio, "0#") & Format(Mes, "0#")
            sBookName = String.Format("where (des_bloq='{0}')or(des_bloq='{1}')", m_BookNamePrefix, sBookName)
            sSQL = String.Format("select cve_bloq,des_bloq from dbCONF_BLOQ {0}", sBookName)
            dtBloq = ExecuteDatatable(sSQL, Nothing, Nothing)
            sSQL = String.Empty
            Dim BookeMax As Integer = dtBloq.Rows.Count
            Dim ContadorBooke As Integer = 1

            'Partial Select op
            Dim sOperationBookIds = String.Empty
            For Each drBookCore As DataRow In dtBloq.Rows
                sBookName = oWorkMgr.GetHeaderTableName(CInt(drBookCore("cve_bloq")))
                ' The union lists distinct non-null OperationBookId values across books. It feeds
                ' the cursor below, and there is no probe and no early Nothing return here.
                If String.IsNullOrEmpty(sOperationBookIds) Then sOperationBookIds = $" select OperationBookId from {sBookName} where operationbookid is not null group by OperationBookId " Else sOperationBookIds = $" {sOperationBookIds} union select OperationBookId from {sBookName} where operationbookid is not null group by OperationBookId "
            Next

            ' FieldOperation is spliced into a T-SQL literal as the column list, so any quote it
            ' contains must already be doubled. Its columns go into #FE_Operation next to
            ' OperationBookId and OperationId.
            sSQL = "declare @OperationBookId int" _
            & "  declare @sql as nvarchar(max)" _
            & "  Set @sql = ''" _
            & "  declare @campos as varchar(max)" _
            & "  declare @tabla as nvarchar(50)" _
            & "  set @campos = '" + FieldOperation + "'" _
            & "  declare #Cursor cursor local " _
            & " for " & sOperationBookIds & " open #Cursor" _
            & "  fetch #Cursor" _
            & "  into @OperationBookId" _
            & "  while @@fetch_status=0" _
            & "  begin" _
            & " " _
            & " 	select @tabla = tab_enc from  dbMAESTRA where cve_bloq = @OperationBookId" _
            & "  	if @sql = ''" _
            & "      begin" _
            & "  		set @sql = ' SELECT CVE_BLOQ AS OperationBookId, NUM_DOC AS OperationId, ' + @campos + ' into #FE_Operation  from ' + @tabla  + ' WHERE (NUM_DOC > 0) AND (IsGenerated = 1) and month(InvoiceDate) = " & Mes & " and year(InvoiceDate) = " & Anio & sFiltroSucursal & "' " _
            & "    End  " _
            & " Else" _
            & " begin" _
            & "     set @sql =  @sql + ' insert into #FE_Operation SELECT CVE_BLOQ AS OperationBookId, NUM_DOC AS OperationId, ' + @campos + ' from ' + @tabla  + ' WHERE (NUM_DOC > 0) AND (IsGenerated = 1) and month(InvoiceDate) =  " & Mes & " and year(InvoiceDate) = " & Anio & sFiltroSucursal & "' " _
            & "End" _
            & " " _
            & "fetch #Cursor" _
            & "  into @OperationBookId" _
            & "  End" _
            & " close #Cursor" _
            & "  deallocate #Cursor "

            'left join BY PASS
            Dim sBaseRelations As String = " INNER JOIN #FE_Operation FE_Operation ON tbl.OperationBookId = FE_Operation.OperationBookId AND tbl.OperationId = FE_Operation.OperationId "

            ' Every matched book adds a select joined by INNER JOIN to #FE_Operation. Only
            ' invoices whose operation was generated in the month, and that pass the branch
            ' filter, come back.
            For Each drBookCore As DataRow In dtBloq.Rows
                sBookName = oWorkMgr.GetHeaderTableName(CInt(drBookCore("cve_bloq")))
                ' FE_Operation.* appends the caller's columns plus the two key columns after the
                ' fixed invoice columns.
                sSQL = sSQL & String.Format("set @sql = @sql + ' select tbl.CVE_BLOQ,tbl.NUM_DOC,tbl.USUARIO,tbl.ULTIMOUSR,tbl.Email,tbl.FolioSeries,tbl.FolioNumber, ISNULL(tbl.UUID,'''') AS UUID,tbl.InvoiceDate, tbl.FechaTimbrado,tbl.ReceptorRFC,tbl.ReceptorName,tbl.SubTotal,tbl.Descuento,tbl.IVA,tbl.Total,tbl.isSent, tbl.NoControl,tbl.NoDeOrden,tbl.NoRemision,tbl.isCancelled,tbl.CancelledOn,tbl.isCancelledSAT,tbl.CancelledOnSAT,tbl.IsProgramado,tbl.isPaid,tbl.PaidOn, tbl.CVE_BLOQ as BookId, tbl.OperationBookId, tbl.OperationId, tbl.Moneda, tbl.Paridad, tbl.Departamento,tbl.IsInGuardata,tbl.IsCancelledInGuardata,FE_Operation.* from {0} tbl {1} where (tbl.num_doc>0) {2}' ", sBookName, sBaseRelations, sFiltroSerie)
                ' The UNION ALL separator is itself appended inside @sql, between books only. The
                ' counter logic matches GetComprobantesEmitidosTable.
                sSQL = sSQL & IIf(BookeMax > ContadorBooke, String.Format("set @sql = @sql + '{0} UNION ALL {0}' ", vbCrLf), String.Empty)
                ContadorBooke += 1
            Next

            ' The drop follows the union inside the same exec, so the temp table is released
            ' before the batch ends.
            sSQL = sSQL & " set @sql = @sql + ' Drop Table #FE_Operation' "

            ' The dynamic batch carries the cursor-built inserts, the unioned selects and the
            ' drop. Its select returns the table.
            sSQL = sSQL & " exec(@sql)"
            Return Me.ExecuteDatatable(sSQL, Nothing, Nothing)

        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

End Class
