Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess

Partial Public Class CLS_ComprobanteDAO
    Inherits CLS_BaseDataObject

#Region "Busqueda"
    ''' <summary>
    ''' Builds a query-by-example search. A fresh default CLS_ComprobanteInfo is the baseline, and
    ''' each property of the argument that differs from it adds one equality condition to a WHERE
    ''' clause that starts with (num_doc &gt; 0). The header table searched is chosen from the
    ''' argument's InvoiceDate, so each call reads a single monthly book. The result is an empty
    ''' list when nothing matches. Any failure comes back as a new Exception whose message has the
    ''' method name prefixed.
    ''' </summary>
    Public Function FindBy(ComprobanteInfo As CLS_ComprobanteInfo) As List(Of CLS_ComprobanteInfo)
        Try
            ' Declared before the null check so that both throwing branches below can put it into
            ' their message.
            Dim BookName As String = String.Empty
            If Not (ComprobanteInfo Is Nothing) Then
                ' deftInfo supplies the default value of every searchable property. A property
                ' adds a condition only when it differs from this default, so a search for a value
                ' equal to the default can't be expressed through this method.
                Dim deftInfo As New CLS_ComprobanteInfo()
                Dim where As New System.Text.StringBuilder("(num_doc > 0)")
                With ComprobanteInfo
                    ' Text properties are compared with ignoreCase True, so a value that differs
                    ' from the default only in letter case adds no condition. Text values are
                    ' quoted after passing through sqlEscape, while numeric ones are written
                    ' unquoted.
                    If String.Compare(.Email, deftInfo.Email, True) <> 0 Then where.Append(String.Format(" AND {0} = '{1}'", "Email", PROCNASA.Funciones.sqlEscape(.Email)))
                    ' FolioNumber is compared with <> rather than String.Compare, yet it is quoted
                    ' in the SQL like the text properties.
                    If .FolioNumber <> deftInfo.FolioNumber Then where.Append(String.Format(" AND {0} = '{1}'", "FolioNumber", PROCNASA.Funciones.sqlEscape(.FolioNumber)))
                    If String.Compare(.FolioSeries, deftInfo.FolioSeries, True) <> 0 Then where.Append(String.Format(" AND {0} = '{1}'", "FolioSeries", PROCNASA.Funciones.sqlEscape(.FolioSeries)))
                    ' OperationBookId, OperationId, OperationType and SerieId are formatted
                    ' straight into the clause without quotes.
                    If .OperationBookId <> deftInfo.OperationBookId Then where.Append(String.Format(" AND {0} = {1}", "OperationBookId", .OperationBookId))
                    If .OperationId <> deftInfo.OperationId Then where.Append(String.Format(" AND {0} = {1}", "OperationId", .OperationId))
                    If .OperationType <> deftInfo.OperationType Then where.Append(String.Format(" AND {0} = {1}", "OperationType", .OperationType))
                    If String.Compare(.ReceptorName, deftInfo.ReceptorName, True) <> 0 Then where.Append(String.Format(" AND {0} = '{1}'", "ReceptorName", PROCNASA.Funciones.sqlEscape(.ReceptorName)))
                    ' The SQL column is written ReceptorRFC, with the property name ReceptorRfc.
                    If String.Compare(.ReceptorRfc, deftInfo.ReceptorRfc, True) <> 0 Then where.Append(String.Format(" AND {0} = '{1}'", "ReceptorRFC", PROCNASA.Funciones.sqlEscape(.ReceptorRfc)))
                    If .SerieId <> deftInfo.SerieId Then where.Append(String.Format(" AND {0} = {1}", "SerieId", .SerieId))
                    If String.Compare(.UUID, deftInfo.UUID, True) <> 0 Then where.Append(String.Format(" AND {0} = '{1}'", "UUID", PROCNASA.Funciones.sqlEscape(.UUID)))
                    If String.Compare(.EmisorClave, deftInfo.EmisorClave, True) <> 0 Then where.Append(String.Format(" AND {0} = '{1}'", "EmisorClave", PROCNASA.Funciones.sqlEscape(.EmisorClave)))
                    If String.Compare(.EmisorRFC, deftInfo.EmisorRFC, True) <> 0 Then where.Append(String.Format(" AND {0} = '{1}'", "EmisorRFC", PROCNASA.Funciones.sqlEscape(.EmisorRFC)))
                    If String.Compare(.EmisorName, deftInfo.EmisorName, True) <> 0 Then where.Append(String.Format(" AND {0} = '{1}'", "EmisorName", PROCNASA.Funciones.sqlEscape(.EmisorName)))
                    If String.Compare(.Moneda, deftInfo.Moneda, True) <> 0 Then where.Append(String.Format(" AND {0} = '{1}'", "Moneda", PROCNASA.Funciones.sqlEscape(.Moneda)))
                    If String.Compare(.Departamento, deftInfo.Departamento, True) <> 0 Then where.Append(String.Format(" AND {0} = '{1}'", "Departamento", PROCNASA.Funciones.sqlEscape(.Departamento)))

                    ' Format with "0#" keeps every digit of the year, so 2024 stays "2024".
                    Dim yyyy As String = Format(ComprobanteInfo.InvoiceDate.Year, "0#")
                    ' Pads the month to two digits: March gives "03" and November gives "11". With
                    ' an InvoiceDate in March 2024, BookName becomes m_BookNamePrefix followed by
                    ' "202403".
                    Dim mm As String = IIf(ComprobanteInfo.InvoiceDate.Month < 10, String.Format("0{0}", ComprobanteInfo.InvoiceDate.Month), ComprobanteInfo.InvoiceDate.Month.ToString())
                    BookName = String.Format("{0}{1}{2}", m_BookNamePrefix, yyyy, mm)

                    ' The lookup object gets this DAO's ConnectionString, so the table-name lookup
                    ' and the select run against the same database.
                    Dim BOOK As New CLS_MAESTRA() With {.ConnectionString = Me.ConnectionString}
                    Dim TABLE_ENC As String = BOOK.GetHeaderTableName(BookName)

                    ' An empty result means no header table is registered for that month's book.
                    ' The method then throws rather than returning an empty list.
                    If Not String.IsNullOrEmpty(TABLE_ENC) Then
                        Dim q As String = String.Format("select * from {0} where {1}", TABLE_ENC, where.ToString)
                        Dim oTable As DataTable = ExecuteDatatable(q, Nothing, Nothing)
                        Dim oComprobante As New List(Of CLS_ComprobanteInfo)
                        ' A null or empty table leaves the list empty. Otherwise each row is
                        ' converted by GetComprobante in the order the rows were returned.
                        If oTable IsNot Nothing AndAlso oTable.Rows.Count > 0 Then
                            For Each oRow As DataRow In oTable.Rows
                                oComprobante.Add(GetComprobante(oRow))
                            Next
                        End If
                        Return oComprobante
                    Else
                        Throw New Exception(String.Format("No pude encontrar la tabla de encabezado del book {0}", BookName))
                    End If
                End With
            Else
                ' A null argument raises the same message, with no book name in it.
                Throw New Exception(String.Format("No pude encontrar la tabla de encabezado del book {0}", BookName))
            End If
        Catch ex As Exception
            ' Every failure, including the two thrown above, is logged to the console and rethrown
            ' under the "CLS_ComprobanteDAO.FindBy:" prefix. Only the message is carried into the
            ' new exception.
            Dim msg As String = String.Format("CLS_ComprobanteDAO.FindBy: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Returns the raw header rows of the book identified by ComprobanteBookId, with no conversion
    ''' to CLS_ComprobanteInfo. A non-empty UUID takes precedence and Id is then ignored; otherwise
    ''' num_doc must equal Id. Both paths also require num_doc &gt; 0 and a SerieID that is neither
    ''' null nor 0.
    ''' </summary>
    Public Function GetComprobanteAsTable(ComprobanteInfo As CLS_ComprobanteInfo) As DataTable
        Try
            Dim BOOK As New CLS_MAESTRA() With {.ConnectionString = Me.ConnectionString}
            Dim TABLE_ENC As String = BOOK.GetHeaderTableName(ComprobanteInfo.ComprobanteBookId)
            Dim q As String
            Dim oTable As DataTable
            ' In Visual Basic, <> treats Nothing as equal to "", so a null UUID also falls through
            ' to the Id branch.
            If (ComprobanteInfo.UUID <> "") Then
                q = String.Format("select * from {0} where (num_doc>0)and(uuid='{1}') and isnull(SerieID,0)<>0;", TABLE_ENC, PROCNASA.Funciones.sqlEscape(ComprobanteInfo.UUID))
                oTable = ExecuteDatatable(q, Nothing, Nothing)
            Else
                q = String.Format("select * from {0} where (num_doc>0)and(num_doc={1}) and isnull(SerieID,0)<>0;", TABLE_ENC, ComprobanteInfo.Id)
                oTable = ExecuteDatatable(q, Nothing, Nothing)
            End If

            Return oTable
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Looks up a received document by folio across every active book whose des_bloq starts with
    ''' eFact_Received, regardless of month. The query has one select per header table, joined with
    ''' UNION ALL, and the first returned row is converted by GetComprobante. When no table is
    ''' registered or no row matches, the function reaches its end without a Return and gives
    ''' Nothing. A null folio throws.
    ''' </summary>
    Public Function GetComprobanteRecibido(FolioNumber As String) As CLS_ComprobanteInfo
        Try
            If Not (FolioNumber Is Nothing) Then
                ' The left outer join keeps books that have no dbmaestra row. Their tab_enc comes
                ' back null and is skipped below.
                Dim query As String = "select b.des_bloq, m.tab_enc from dbconf_bloq b left outer join dbmaestra m on (b.cve_bloq = m.cve_bloq) where b.des_bloq like 'eFact_Received%' and b.estatus = 'A' order by b.cve_bloq desc"
                Dim oTable As DataTable = SqlHelper.ExecuteDatatable(query, Me.ConnectionString)
                Dim oQuery As New Text.StringBuilder
                If Not (oTable Is Nothing) AndAlso (oTable.Rows.Count > 0) Then
                    For Each Row As DataRow In oTable.Rows
                        ' ToString on a DBNull value gives an empty string, which is why
                        ' IsNullOrEmpty is enough to skip unmapped books.
                        Dim TABLE_ENC As String = Row.Item("tab_enc").ToString()
                        If Not (String.IsNullOrEmpty(TABLE_ENC)) Then
                            ' "union all" is inserted only before the second and later selects, so
                            ' an empty builder marks the first table.
                            If Not (String.IsNullOrEmpty(oQuery.ToString.Trim)) Then
                                oQuery.AppendLine("union all ")
                            End If
                            ' The column is converted to nvarchar(50), with null read as 0, so it
                            ' can be compared with the quoted folio text whatever its stored type.
                            ' GetComprobanteFieldList(False) supplies the column list, and every
                            ' branch of the UNION ALL must produce the same columns.
                            oQuery.AppendLine(String.Format("select {0} from {1} where convert(nvarchar(50),isnull({2},0)) = '{3}' and num_doc > 0",
                                                            GetComprobanteFieldList(False), TABLE_ENC.Trim, "FolioNumber", PROCNASA.Funciones.sqlEscape(FolioNumber)))
                        End If
                    Next
                End If
                If Not (String.IsNullOrEmpty(oQuery.ToString.Trim)) Then
                    Dim oFinal As DataTable = SqlHelper.ExecuteDatatable(oQuery.ToString, Me.ConnectionString, 600)
                    If Not (oFinal Is Nothing OrElse oFinal.Rows.Count = 0) Then
                        ' Only the first row is used. If the same folio exists in several books,
                        ' the other matches are dropped.
                        Return GetComprobante(oFinal.Rows(0))
                    End If
                End If
            Else
                Throw New Exception("No recibí los parámetros necesarios para ejecutar esta función")
            End If
        Catch ex As Exception
            ' The logged prefix names GetComprobante. Both GetComprobanteRecibido overloads log
            ' under that name.
            Dim msg As String = String.Format("CLS_ComprobanteDAO.GetComprobante: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function

    ''' <summary>
    ''' Same cross-book UNION ALL search as the folio overload, but it matches num_doc against
    ''' ComprobanteId and asks GetComprobanteFieldList for its True variant. An id of zero or less
    ''' throws before any query runs.
    ''' </summary>
    Public Function GetComprobanteRecibido(ComprobanteId As Integer) As CLS_ComprobanteInfo
        Try
            If ComprobanteId > 0 Then
                Dim query As String = String.Format("select b.des_bloq, m.tab_enc from dbconf_bloq b left outer join dbmaestra m on (b.cve_bloq = m.cve_bloq) where b.des_bloq like 'eFact_Received%' and b.estatus = 'A' order by b.cve_bloq desc")
                Dim oTable As DataTable = SqlHelper.ExecuteDatatable(query, Me.ConnectionString)
                Dim oQuery As New Text.StringBuilder
                If Not (oTable Is Nothing) AndAlso (oTable.Rows.Count > 0) Then
                    For Each Row As DataRow In oTable.Rows
                        Dim TABLE_ENC As String = Row.Item("tab_enc").ToString()
                        If Not (String.IsNullOrEmpty(TABLE_ENC)) Then
                            If Not (String.IsNullOrEmpty(oQuery.ToString.Trim)) Then
                                oQuery.AppendLine("union all ")
                            End If
                            ' num_doc is converted to text and compared with the id as a string,
                            ' so id 42 is matched as '42'.
                            oQuery.AppendLine(String.Format("select {0} from {1} where convert(nvarchar(50),isnull({2},0)) = '{3}' and num_doc > 0",
                                                            GetComprobanteFieldList(True), TABLE_ENC.Trim, "num_doc", ComprobanteId))
                        End If
                    Next
                End If
                If Not (String.IsNullOrEmpty(oQuery.ToString.Trim)) Then
                    Dim oFinal As DataTable = SqlHelper.ExecuteDatatable(oQuery.ToString, Me.ConnectionString, 600)
                    If Not (oFinal Is Nothing OrElse oFinal.Rows.Count = 0) Then
                        Return GetComprobante(oFinal.Rows(0))
                    End If
                End If
            Else
                Throw New Exception("No recibí los parámetros necesarios para ejecutar esta función")
            End If
        Catch ex As Exception
            Dim msg As String = String.Format("CLS_ComprobanteDAO.GetComprobante: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function

#Region "GetComprobantesPendientesEnvioTable - Reporte de Pendientes"
    ''' <summary>
    ''' Builds the report of unsent documents. There is one select for each active book whose
    ''' des_bloq starts with m_BookNamePrefix, keeping rows with num_doc &gt; 0 and isSent not equal
    ''' to 1 or null. The selects are combined with UNION. The rows can also be narrowed to the
    ''' series and/or sucursales assigned to the current login.
    ''' </summary>
    Public Function GetComprobantesPendientesEnvioTable() As DataTable
        Try
            Dim QUERY As String
            Dim strUNION As String
            Dim oTable As DataTable
            Dim TABLE_ENC As String
            Dim cve_bloq As Integer
            Dim cnt As Integer
            Dim cntMax As Integer
            Dim oFE_CFDI As DataTable

            Dim BOOK As New CLS_MAESTRA() With {.ConnectionString = Me.ConnectionString}
            ' A null login becomes empty. Single quotes are doubled because the login is placed
            ' inside one quoted SQL literal.
            Dim userLogin As String = If([GLOBAL].gUsuario.Login, String.Empty).Replace("'", "''")

            ' The sucursal filter switches on as soon as GetUserSucursal("0=0") returns any row at
            ' all, not only rows for this user. A user with no assignment then gets an empty IN
            ' list and sees no documents.
            Dim bShowBySucursal As Boolean = False
            Dim OPERACIONES_BOOK As String = BOOK.GetHeaderTableName("eFact_UserSucursal")
            If Not String.IsNullOrEmpty(OPERACIONES_BOOK) Then
                Dim SucBAL As New BusinessLayer.CLS_UserSucursalBAL()
                Dim suc As List(Of EntityObjects.CLS_UserSucursalInfo) = SucBAL.GetUserSucursal("0=0")
                If suc.Count > 0 Then
                    bShowBySucursal = True
                End If
            End If

            ' The series filter follows the same rule: the eFact_UserSerie book must exist and
            ' hold at least one assignment.
            Dim bShowBySerie As Boolean = False
            Dim SERIE_BOOK As String = BOOK.GetHeaderTableName("eFact_UserSerie")
            If Not String.IsNullOrEmpty(SERIE_BOOK) Then
                Dim serBAL As New BusinessLayer.CLS_UserSerieBAL()
                Dim ser As List(Of EntityObjects.CLS_UserSerieInfo) = serBAL.GetUserSerie("0=0")
                If ser.Count > 0 Then
                    bShowBySerie = True
                End If
            End If

            QUERY = String.Format("select cve_bloq,des_bloq from dbCONF_BLOQ where (des_bloq like '{0}%') and estatus = 'A'", m_BookNamePrefix)
            oFE_CFDI = ExecuteDatatable(QUERY, Nothing, Nothing)

            QUERY = ""
            strUNION = "UNION"

            ' cnt and cntMax put UNION after every select except the last. With three books it is
            ' appended after the first (3 > 1) and the second (3 > 2) but not after the third.
            cntMax = oFE_CFDI.Rows.Count
            cnt = 1


            For Each row As DataRow In oFE_CFDI.Rows
                cve_bloq = row.Item("cve_bloq")
                TABLE_ENC = BOOK.GetHeaderTableName(cve_bloq)
                ' The four branches share one column list. The series flag restricts FolioSeries
                ' and the sucursal flag restricts EmisorName, each through the tables resolved
                ' above.
                If bShowBySerie Then
                    If bShowBySucursal Then
                        ' userLogin fills both subqueries through the same {2} placeholder.
                        QUERY += String.Format("select CVE_BLOQ,NUM_DOC,FHA_ALTA,USUARIO,ULTIMOUSR,Email,FolioSeries,FolioNumber, UUID,InvoiceDate, FechaTimbrado,ReceptorRFC,ReceptorName,SubTotal,Descuento,IVA,Total,isSent, NoControl,CVE_BLOQ as BookId,Moneda,Paridad from {0} where (num_doc>0)and(isSent<>1 or isSent is null) and FolioSeries in (select us.serie from {1} us where us.asignadoausuario='{2}') and EmisorName in (select Sucursal from {3} where AsignadoAUsuario='{2}')", TABLE_ENC, SERIE_BOOK, userLogin, OPERACIONES_BOOK)
                    Else
                        QUERY += String.Format("select CVE_BLOQ,NUM_DOC,FHA_ALTA,USUARIO,ULTIMOUSR,Email,FolioSeries,FolioNumber, UUID,InvoiceDate, FechaTimbrado,ReceptorRFC,ReceptorName,SubTotal,Descuento,IVA,Total,isSent, NoControl,CVE_BLOQ as BookId,Moneda,Paridad from {0} where (num_doc>0)and(isSent<>1 or isSent is null) and FolioSeries in (select us.serie from {1} us where us.asignadoausuario='{2}')", TABLE_ENC, SERIE_BOOK, userLogin)
                    End If
                Else
                    If bShowBySucursal Then
                        QUERY += String.Format("select CVE_BLOQ,NUM_DOC,FHA_ALTA,USUARIO,ULTIMOUSR,Email,FolioSeries,FolioNumber, UUID,InvoiceDate, FechaTimbrado,ReceptorRFC,ReceptorName,SubTotal,Descuento,IVA,Total,isSent, NoControl,CVE_BLOQ as BookId,Moneda,Paridad from {0} where (num_doc>0)and(isSent<>1 or isSent is null) and EmisorName in (select Sucursal from {1} where AsignadoAUsuario='{2}')", TABLE_ENC, OPERACIONES_BOOK, userLogin)
                    Else
                        QUERY += String.Format("select CVE_BLOQ,NUM_DOC,FHA_ALTA,USUARIO,ULTIMOUSR,Email,FolioSeries,FolioNumber, UUID,InvoiceDate, FechaTimbrado,ReceptorRFC,ReceptorName,SubTotal,Descuento,IVA,Total,isSent, NoControl,CVE_BLOQ as BookId,Moneda,Paridad from {0} where (num_doc>0)and(isSent<>1 or isSent is null)", TABLE_ENC)
                    End If
                End If
                QUERY &= IIf((cntMax > cnt), vbNewLine & " " & strUNION & " " & vbNewLine, "")

                cnt += 1
            Next

            ' UNION removes duplicate rows. Rows from different books differ in CVE_BLOQ, so in
            ' practice they are kept.
            oTable = ExecuteDatatable(QUERY, Nothing, Nothing)

            Return oTable
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetComprobantesPendientesEnvioTableSS() As DataTable
        Dim query, strUNION As String
        Dim oTable As DataTable = Nothing
        Dim TABLE_ENC As String = ""
        Dim cve_bloq As Integer
        Dim cnt As Integer
        Dim cntMax As Integer
        Dim oFE_CFDI As DataTable
        Try
            Dim BOOK As New CLS_MAESTRA() With {.ConnectionString = Me.ConnectionString}
            ' Quotes are quadrupled because the login sits two literals deep, inside ''{1}''
            ' within the @sql string. O'Brien becomes O''''Brien here, O''Brien once the outer
            ' literal is parsed, and O'Brien when the dynamic SQL runs.
            Dim userLogin As String = If([GLOBAL].gUsuario.Login, String.Empty).Replace("'", "''''")
            Dim bShowBySucursal As Boolean = False
            Dim OPERACIONES_BOOK As String = BOOK.GetHeaderTableName("eFact_UserSucursal")
            If Not String.IsNullOrEmpty(OPERACIONES_BOOK) Then
                Dim SucBAL As New BusinessLayer.CLS_UserSucursalBAL()
                Dim suc As List(Of EntityObjects.CLS_UserSucursalInfo) = SucBAL.GetUserSucursal("0=0")
                If suc.Count > 0 Then
                    bShowBySucursal = True
                End If
            End If

            Dim bShowBySerie As Boolean = False
            Dim SERIE_BOOK As String = BOOK.GetHeaderTableName("eFact_UserSerie")
            If Not String.IsNullOrEmpty(SERIE_BOOK) Then
                Dim serBAL As New BusinessLayer.CLS_UserSerieBAL()
                Dim ser As List(Of EntityObjects.CLS_UserSerieInfo) = serBAL.GetUserSerie("0=0")
                If ser.Count > 0 Then
                    bShowBySerie = True
                End If
            End If

            query = String.Format("select cve_bloq,des_bloq from dbCONF_BLOQ where (des_bloq like '{0}%') and estatus = 'A'", Me.m_BookNamePrefix)
            oFE_CFDI = ExecuteDatatable(query, Nothing, Nothing)
            query = ""
            strUNION = "UNION"
            cntMax = oFE_CFDI.Rows.Count
            cnt = 1

            ' When the eFact_SPAG09 book exists, documents whose OperationBookId equals its Id are
            ' excluded. Under SQL comparison rules, this <> test also drops rows whose
            ' OperationBookId is null.
            Dim oOperationBook As CoreFoundation.eBook.EntityObjects.CLS_BookInfo = New CoreFoundation.eBook.BusinessLayer.CLS_Book().GetBook("eFact_SPAG09")
            Dim sqlOperationBook As String = String.Empty
            If (oOperationBook IsNot Nothing) Then
                sqlOperationBook = $" AND tbl.OperationBookId <> {oOperationBook.Id} "
            End If
            ' sql becomes the cursor's source: the distinct positive OperationBookId values of
            ' each prefix book, combined with union.
            Dim sql As String = ""
            For Each row As DataRow In oFE_CFDI.Rows
                cve_bloq = row.Item("cve_bloq")
                TABLE_ENC = BOOK.GetHeaderTableName(cve_bloq)
                If sql = "" Then
                    sql = String.Format(" select OperationBookId from {0} where operationbookid is not null AND operationbookid > 0 group by OperationBookId ", TABLE_ENC)
                Else
                    sql = String.Format(" {0} union select OperationBookId from {1} where operationbookid is not null AND operationbookid > 0 group by OperationBookId ", sql, TABLE_ENC)
                End If
            Next
            query = "declare @OperationBookId int "
            query += " declare @sql as nvarchar(max) "
            query += " Set @sql = '' "
            query += " declare @campos as varchar(max) "
            query += " declare @tabla as nvarchar(50) "
            ' @campos fixes the single extra column copied into #FE_Operation, which is
            ' ExpedidoEn.
            query += " set @campos = ' ExpedidoEn ' "
            query += " declare #Cursor cursor local "
            query += " for "
            query += sql
            query += " open #Cursor "
            query += " fetch #Cursor "
            query += " into @OperationBookId "
            query += " while @@fetch_status=0 "
            query += " begin "
            ' For each OperationBookId, @tabla becomes the header table that dbMAESTRA maps to
            ' that cve_bloq.
            query += " " & vbTab & "select @tabla = tab_enc from  dbMAESTRA where cve_bloq = @OperationBookId "
            ' The order matters here. The first cursor row emits SELECT ... INTO, which creates
            ' #FE_Operation, and later rows emit INSERT INTO. If the cursor yields no rows,
            ' nothing creates the table, the joins below cannot resolve it, and the batch fails,
            ' so the method returns Nothing.
            query += " " & vbTab & "if @sql = '' "
            query += "     begin "
            If bShowBySucursal Then
                ' The sucursal filter is applied to ExpedidoEn of the operation rows. The ''{1}''
                ' turns into ordinary quotes inside @sql.
                query += " " & vbTab & vbTab & "set @sql = ' SELECT CVE_BLOQ AS OperationBookId, NUM_DOC AS OperationId, ' + @campos + ' into #FE_Operation  from ' + @tabla  + ' WHERE (NUM_DOC > 0) AND (IsGenerated = 1) " & String.Format(" and ExpedidoEn in (select sucursal from {0} where AsignadoAUsuario=''{1}'') ", OPERACIONES_BOOK, userLogin) & "'"
            Else
                query += " " & vbTab & vbTab & "set @sql = ' SELECT CVE_BLOQ AS OperationBookId, NUM_DOC AS OperationId, ' + @campos + ' into #FE_Operation  from ' + @tabla  + ' WHERE (NUM_DOC > 0) AND (IsGenerated = 1) '"
            End If
            query += "     End"
            query += "   Else begin "
            If bShowBySucursal Then
                query += "     set @sql =  @sql + ' insert into #FE_Operation SELECT CVE_BLOQ AS OperationBookId, NUM_DOC AS OperationId, ' + @campos + ' from ' + @tabla  + ' WHERE (NUM_DOC > 0) AND (IsGenerated = 1) " & String.Format(" and ExpedidoEn in (select sucursal from {0} where AsignadoAUsuario=''{1}'') ", OPERACIONES_BOOK, userLogin) & "'"
            Else
                query += "     set @sql =  @sql + ' insert into #FE_Operation SELECT CVE_BLOQ AS OperationBookId, NUM_DOC AS OperationId, ' + @campos + ' from ' + @tabla  + ' WHERE (NUM_DOC > 0) AND (IsGenerated = 1) '"
            End If
            query += " End"
            query += " fetch #Cursor "
            query += " into @OperationBookId "
            query += " End"
            query += " close #Cursor "
            query += " deallocate #Cursor "

            ' Each book contributes a select appended to @sql, so it runs within the same exec as
            ' the temp-table creation and can see #FE_Operation.
            For Each row As DataRow In oFE_CFDI.Rows
                cve_bloq = row.Item("cve_bloq")
                TABLE_ENC = BOOK.GetHeaderTableName(cve_bloq)
                ' The left outer join keeps documents that have no matching operation, and their
                ' FE_Operation columns come back null. With the sucursal filter on, documents from
                ' other sucursales still appear, only without operation data.
                Dim LEFTOUTERJOIN As String = " LEFT OUTER JOIN #FE_Operation FE_Operation ON tbl.OperationBookId = FE_Operation.OperationBookId AND tbl.OperationId = FE_Operation.OperationId "
                If bShowBySerie Then
                    ' With the series filter, only documents whose IsSent is 0 or null are kept.
                    query += String.Format("set @sql = @sql + ' select tbl.CVE_BLOQ,tbl.NUM_DOC,tbl.USUARIO,tbl.ULTIMOUSR," _
                                           + "tbl.Email,tbl.FolioSeries,tbl.FolioNumber, tbl.UUID,tbl.InvoiceDate, tbl.FechaTimbrado," _
                                           + "tbl.ReceptorRFC,tbl.ReceptorName,tbl.SubTotal,tbl.Descuento,tbl.IVA,tbl.Total,tbl.isSent, " _
                                           + "tbl.NoControl,tbl.NoDeOrden,tbl.NoRemision,tbl.isCancelled,tbl.CancelledOn,tbl.isCancelledSAT,tbl.CancelledOnSAT,tbl.IsProgramado,tbl.isPaid,tbl.PaidOn, " _
                                           + "tbl.CVE_BLOQ as BookId, tbl.OperationBookId, tbl.OperationId, tbl.Moneda, tbl.Paridad, tbl.Departamento,tbl.IsInGuardata,tbl.IsCancelledInGuardata,FE_Operation.* " _
                                           + "from {0} tbl {1} where (tbl.num_doc>0) and isnull(tbl.IsSent,0)=0 " _
                                           + "and tbl.FolioSeries in (select us.serie from {2} us where us.asignadoausuario=''{3}'') {4} ' ", TABLE_ENC, LEFTOUTERJOIN, SERIE_BOOK, userLogin, sqlOperationBook)
                Else
                    ' Without the series filter, the condition keeps any IsSent other than 1,
                    ' including null.
                    query += String.Format("set @sql = @sql + ' select tbl.CVE_BLOQ,tbl.NUM_DOC,tbl.USUARIO,tbl.ULTIMOUSR," _
                                           + "tbl.Email,tbl.FolioSeries,tbl.FolioNumber, tbl.UUID,tbl.InvoiceDate, tbl.FechaTimbrado," _
                                           + "tbl.ReceptorRFC,tbl.ReceptorName,tbl.SubTotal,tbl.Descuento,tbl.IVA,tbl.Total,tbl.isSent, " _
                                           + "tbl.NoControl,tbl.NoDeOrden,tbl.NoRemision,tbl.isCancelled,tbl.CancelledOn,tbl.isCancelledSAT,tbl.CancelledOnSAT,tbl.IsProgramado,tbl.isPaid,tbl.PaidOn, " _
                                           + "tbl.CVE_BLOQ as BookId, tbl.OperationBookId, tbl.OperationId, tbl.Moneda, tbl.Paridad, tbl.Departamento,tbl.IsInGuardata,tbl.IsCancelledInGuardata,FE_Operation.* " _
                                           + "from {0} tbl {1} where (tbl.num_doc>0) and (isnull(tbl.IsSent,0)=0 or tbl.IsSent<>1) {2} ' ", TABLE_ENC, LEFTOUTERJOIN, sqlOperationBook)
                End If

                ' The same cnt/cntMax rule places UNION between book selects, this time inside the
                ' @sql text.
                query &= IIf((cntMax > cnt), String.Format("set @sql = @sql + '{0} {1} {0}' ", vbNewLine, strUNION), "")
                cnt += 1
            Next
            ' The temp table is dropped as the last statement of the dynamic batch.
            query += " set @sql = @sql + ' Drop Table #FE_Operation' "
            query += " exec(@sql)"

            Try
                oTable = ExecuteDatatable(query, Nothing, Nothing)
            Catch ex As Exception
            End Try
            Return oTable
        Catch ex As Exception
            Throw ex
        End Try

    End Function
#End Region

    ''' <summary>
    ''' For each active book whose des_bloq starts with m_BookNamePrefix or equals eFact_ReceivedCFD
    ''' after right-trimming, BLQxMES is set from 'Si' to 'No' and CheckFields is called with the
    ''' trimmed book name. The method uses the system connection string rather than this DAO's. It
    ''' returns True whenever it finishes, and errors propagate unchanged.
    ''' </summary>
    Public Function VerifyExistingCFDBooks() As Boolean
        Dim query As String = String.Format("select b.cve_bloq, b.des_bloq from dbconf_bloq b left outer join dbmaestra m on (b.cve_bloq = m.cve_bloq) where (b.des_bloq like '{0}%' or rtrim(b.des_bloq) = '{1}') and estatus = 'A';", m_BookNamePrefix, "eFact_ReceivedCFD")
        Dim oTable As DataTable = SqlHelper.ExecuteDatatable(query, [GLOBAL].CONFIG.SystemConnectionString)
        If Not (oTable Is Nothing OrElse oTable.Rows.Count = 0) Then
            For Each oRow As DataRow In oTable.Rows
                If Not (IsDBNull(oRow.Item("des_bloq"))) Then
                    ' Only rows still marked 'Si' are updated, so repeated calls leave already
                    ' converted books unchanged.
                    query = String.Format("Update dbconf_bloq set BLQxMES = 'No' where cve_bloq = {0} and BLQxMES = 'Si'", oRow.Item("cve_bloq").ToString.Trim)
                    SqlHelper.ExecuteNonQuery(query, [GLOBAL].CONFIG.SystemConnectionString)
                    Me.CheckFields(oRow.Item("des_bloq").ToString.Trim)
                End If
            Next
        End If
        Return True
    End Function
End Class
