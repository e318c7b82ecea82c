#Region "Imports"

Imports System.Text

Imports LORVAVEX.MINETRA.Satelites.Facturak.CLS_ComprobanteInfo
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer

#End Region

Partial Public Class CLS_ComprobanteDAO
    Inherits CLS_BaseDataObject

    ''' <summary>
    ''' Looks up stored invoice header records (comprobantes) in monthly "books", where each book
    ''' maps to its own header table, and maps the first matching row to a CLS_ComprobanteInfo
    ''' through GetComprobante(DataRow). A book name is this prefix plus the four-digit year and
    ''' two-digit month, so month 3 gives a name ending in the year followed by "03". Some methods
    ''' build that name from a date and resolve one header table through CLS_Conf_Bloq and
    ''' CLS_MAESTRA. Others read every active matching book from dbconf_bloq joined to dbmaestra and
    ''' search all their header tables in one union all query. Every search requires num_doc &gt; 0,
    ''' and most methods rethrow errors as a new Exception whose message is prefixed with a method
    ''' label.
    ''' </summary>
    Public Const m_BookNamePrefix As String = "eFact_Cfds"

#Region "Funciones de Lectura"

    ''' <summary>Funcion encargada de buscar un comprobante por su serie y folio</summary>
    ''' <param name="SerieName">Serie del comprobante a buscar</param>
    ''' <param name="FolioNumber">Folio del comprobante a buscar</param>
    ''' <param name="Fecha">Fecha del comprobante, para ubicar su libro</param>
    ''' <returns>Comprobante si completo la busqueda</returns>
    Function GetComprobanteBySerieFolioFecha(ByVal SerieName As String, ByVal FolioNumber As String, ByVal Fecha As Date) As CLS_ComprobanteInfo
        ' Searches only the book for Fecha's month by series and folio, and returns Nothing when
        ' no book, no header table or no row matches.
        Try
            ' Stays Nothing unless a row is found, and that is what callers get for a miss.
            Dim lComprobanteInfo As CLS_ComprobanteInfo = Nothing

            ' Only a Nothing series is refused. An empty series is allowed and, through isnull in
            ' the query, matches rows whose FolioSeries is null or empty.
            If SerieName IsNot Nothing Then
                ' The month is left-padded to two digits, so month 3 becomes "03" and month 11
                ' stays "11". The book name must equal des_bloq exactly and be active (estatus
                ' 'A'). The left outer join keeps books that have no dbmaestra row, and leaves
                ' tab_enc null for them.
                Dim sql As String = String.Format("select b.des_bloq, m.tab_enc from dbconf_bloq b left outer join dbmaestra m on (b.cve_bloq = m.cve_bloq) where b.des_bloq = '{0}{1}{2}' and b.estatus = 'A' order by b.cve_bloq desc", m_BookNamePrefix, Fecha.Year, Fecha.Month.ToString().PadLeft(2, "0"c))
                ' The list of books is read straight through the connection string, and the rows
                ' come highest cve_bloq first.
                Dim listaLibros As DataTable = SqlHelper.ExecuteDatatable(sql, ConnectionString)
                Dim queryComprobante As New Text.StringBuilder
                If listaLibros IsNot Nothing AndAlso listaLibros.Rows.Count > 0 Then
                    For Each lRow As DataRow In listaLibros.Rows
                        ' A null tab_enc reads as DBNull, whose ToString is empty, so books
                        ' without a header table add nothing to the query.
                        If Not String.IsNullOrEmpty(lRow("tab_enc").ToString()) Then
                            ' The first select goes in bare and each later one is preceded by
                            ' "union all", which is why the builder is checked for content before
                            ' appending.
                            If Not String.IsNullOrEmpty(queryComprobante.ToString().Trim()) Then queryComprobante.AppendLine("union all ")
                            ' The same field list is used for every table so the union branches
                            ' line up. FolioNumber is compared as text after converting null to 0,
                            ' so a folio "15" matches a stored 15 and a null folio matches "0".
                            ' Single quotes in series and folio are doubled so they stay inside
                            ' the SQL string literals.
                            queryComprobante.AppendLine(String.Format("select {0} from {1} where isnull({2}, '') = '{3}' and convert(nvarchar(50),isnull({4},0)) = '{5}' and num_doc > 0", GetComprobanteFieldList(False), lRow("tab_enc").ToString().Trim(), "FolioSeries", Replace(SerieName, "'", "''"), "FolioNumber", Replace(FolioNumber, "'", "''")))
                        End If
                    Next
                End If

                ' An empty builder means no usable header table, and the method returns Nothing
                ' without running a query.
                If Not String.IsNullOrEmpty(queryComprobante.ToString().Trim()) Then

                    Dim ComprobanteData As DataTable = SqlHelper.ExecuteDatatable(queryComprobante.ToString(), ConnectionString)
                    If (ComprobanteData IsNot Nothing) AndAlso (ComprobanteData.Rows.Count > 0) Then
                        ' Only the first returned row is mapped, and any further rows are ignored.
                        lComprobanteInfo = GetComprobante(ComprobanteData.Rows(0))
                    End If

                End If

            Else
                ' This is thrown inside the Try, so the caller receives it wrapped by the Catch
                ' below with the method label prefixed.
                Throw New Exception("No recibí los parámetros necesarios para ejecutar esta función")
            End If

            Return lComprobanteInfo
        Catch ex As Exception
            ' The message is written to the console and rethrown as a plain Exception. Only the
            ' original message is carried along, not the original exception's type or stack trace.
            Dim msg As String = String.Format("{0}: {1}", "CLS_ComprobanteDAO.GetComprobanteBySerieFolio", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function

    ''' <summary>Funcion encargada de buscar un comprobante por su serie y folio</summary>
    ''' <param name="ComprobanteInfo">Informacion del Comprobante a buscar</param>
    ''' <param name="Fechafacturacion">Fecha de facturacion, para ubicar el libro</param>
    ''' <returns>Comprobante si completo la busqueda</returns>
    Function GetComprobanteBySerieFolio(ByVal ComprobanteInfo As CLS_ComprobanteInfo, _
                                        Optional ByVal Fechafacturacion As DateTime = Nothing) As CLS_ComprobanteInfo
        ' Finds the book for one month, taken from Fechafacturacion or from
        ' ComprobanteInfo.InvoiceDate when that argument is omitted, and returns the first row
        ' whose series and folio match.
        Try
            Dim ComprobanteData As DataTable
            Dim ComprobanteRow As DataRow

            Dim lComprobanteInfo As CLS_ComprobanteInfo = Nothing

            Dim sqlQuery As String
            Dim BookName As String
            Dim BookId As Integer
            Dim sbyear As String
            Dim sbMonth As String
            Dim sbTableName As String

            ' An omitted optional Date is Nothing, that is Date.MinValue, so this comparison tells
            ' a supplied billing date from a missing one.
            If Fechafacturacion <> Nothing Then

                ' The "0#" format leaves a four-digit year as it is. IIf pads a month below 10
                ' with a leading zero, giving "03" for month 3.
                sbyear = Format(Fechafacturacion.Year, "0#")
                sbMonth = IIf(Fechafacturacion.Month < 10, _
                                  String.Format("0{0}", Fechafacturacion.Month), _
                                  Fechafacturacion.Month.ToString())
            Else

                sbyear = Format(ComprobanteInfo.InvoiceDate.Year, "0#")
                sbMonth = IIf(ComprobanteInfo.InvoiceDate.Month < 10, _
                                  String.Format("0{0}", ComprobanteInfo.InvoiceDate.Month), _
                                  ComprobanteInfo.InvoiceDate.Month.ToString())
            End If

            ' The book name has the same form as in GetComprobanteBySerieFolioFecha, but here it
            ' is resolved to one header table instead of listing all matching books.
            BookName = String.Format("{0}{1}{2}", m_BookNamePrefix, sbyear, sbMonth)


            Dim bloq As New CLS_Conf_Bloq With {.ConnectionString = Me.ConnectionString}
            BookId = bloq.GetBookId(BookName)

            Dim maestra As New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
            ' CLS_MAESTRA maps the book name to its header table, which is then placed directly
            ' into the FROM clause.
            sbTableName = maestra.GetHeaderTableName(BookName)

            ' top 1 returns at most one row. A null series counts as empty, and quotes in series
            ' and folio are doubled.
            sqlQuery = String.Format("select top 1 * from {0} where num_doc > 0 and (ISNULL(FolioSeries, '')='{1}') and(FolioNumber='{2}')", sbTableName, Replace(ComprobanteInfo.FolioSeries, "'", "''"), Replace(ComprobanteInfo.FolioNumber.ToString(), "'", "''"))
            ComprobanteData = SqlHelper.ExecuteDatatable(sqlQuery, ConnectionString)

            If ComprobanteData IsNot Nothing AndAlso ComprobanteData.Rows.Count > 0 Then
                ComprobanteRow = ComprobanteData.Rows(0)
                lComprobanteInfo = GetComprobante(ComprobanteRow)
                ' The mapped row does not carry the caller's book id, so it is copied from the
                ' input object onto the result.
                lComprobanteInfo.ComprobanteBookId = ComprobanteInfo.ComprobanteBookId
            End If

            Return lComprobanteInfo

        Catch ex As Exception
            ' Any failure is rethrown as a new Exception carrying this label and the original
            ' message.
            Throw New Exception(String.Format("{0}: {1}", "CLS_ComprobanteDAO.GetComprobanteBySerieFolio", ex.Message))
        End Try
    End Function

    ''' <summary>Funcion encargada de buscar un comprobante por su UUID</summary>
    ''' <param name="ComprobanteInfo">Informacion del Comprobante a buscar</param>
    ''' <returns>Comprobante si completo la busqueda</returns>
    Function GetComprobanteByUUID(ByVal ComprobanteInfo As CLS_ComprobanteInfo) As CLS_ComprobanteInfo
        ' This is the same single-book lookup as GetComprobanteBySerieFolio, but it always takes
        ' the month from ComprobanteInfo.InvoiceDate and matches on UUID instead of series and
        ' folio.
        Try
            Dim ComprobanteData As DataTable
            Dim ComprobanteRow As DataRow

            Dim lComprobanteInfo As CLS_ComprobanteInfo = Nothing

            Dim sqlQuery As String
            Dim BookName As String
            Dim BookId As Integer
            Dim sbyear As String
            Dim sbMonth As String
            Dim sbTableName As String

            sbyear = Format(ComprobanteInfo.InvoiceDate.Year, "0#")
            sbMonth = IIf(ComprobanteInfo.InvoiceDate.Month < 10, _
                          String.Format("0{0}", ComprobanteInfo.InvoiceDate.Month), _
                          ComprobanteInfo.InvoiceDate.Month.ToString())

            BookName = String.Format("{0}{1}{2}", m_BookNamePrefix, sbyear, sbMonth)

            Dim bloq As New CLS_Conf_Bloq With {.ConnectionString = Me.ConnectionString}
            BookId = bloq.GetBookId(BookName)

            Dim maestra As New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
            sbTableName = maestra.GetHeaderTableName(BookName)

            ' ISNULL turns a null stored UUID into an empty string, so an empty UUID on the input
            ' would match rows that have none. The first row found is the one mapped.
            sqlQuery = String.Format("select * from {0} where(num_doc>0)and(ISNULL(UUID, '')='{1}')", sbTableName, Replace(ComprobanteInfo.UUID, "'", "''"))
            ComprobanteData = SqlHelper.ExecuteDatatable(sqlQuery, ConnectionString)

            If ComprobanteData IsNot Nothing AndAlso ComprobanteData.Rows.Count > 0 Then
                ComprobanteRow = ComprobanteData.Rows(0)
                lComprobanteInfo = GetComprobante(ComprobanteRow)
                ' Keeps the caller's book id on the result, since the row alone does not supply
                ' it.
                lComprobanteInfo.ComprobanteBookId = ComprobanteInfo.ComprobanteBookId
            End If

            Return lComprobanteInfo

        Catch ex As Exception
            Throw New Exception(String.Format("{0}: {1}", "CLS_ComprobanteDAO.GetComprobanteByUUID", ex.Message))
        End Try
    End Function

    ''' <summary>Funcion encargada de buscar un comprobante por su UUID</summary>
    ''' <param name="UUID">UUID del CFD</param>
    ''' <returns>Row Data si encontro el comprobante</returns>
    Function GetComprobante(ByVal UUID As String) As CLS_ComprobanteInfo
        ' Searches every active book whose name starts with "eFact_Cfds", regardless of month, for
        ' the given UUID. In LIKE the underscore matches any single character.
        Try
            Dim lComprobanteInfo As CLS_ComprobanteInfo = Nothing

            ' A null or empty UUID is rejected by the exception in the Else branch.
            If Not String.IsNullOrEmpty(UUID) Then
                'Obtengo los libros
                Dim sql As String = "select b.des_bloq, m.tab_enc from dbconf_bloq b left outer join dbmaestra m on (b.cve_bloq = m.cve_bloq) where b.des_bloq like 'eFact_Cfds%' and b.estatus = 'A' order by b.cve_bloq desc"
                Dim listaLibros As DataTable = SqlHelper.ExecuteDatatable(sql, ConnectionString)
                Dim queryComprobante As New Text.StringBuilder
                If listaLibros IsNot Nothing AndAlso listaLibros.Rows.Count > 0 Then
                    For Each lRow As DataRow In listaLibros.Rows
                        If Not String.IsNullOrEmpty(lRow("tab_enc").ToString()) Then
                            If Not String.IsNullOrEmpty(queryComprobante.ToString().Trim()) Then queryComprobante.AppendLine("union all ")
                            ' Builds one select per header table, joined with union all as in
                            ' GetComprobanteBySerieFolioFecha. The UUID is matched exactly, with
                            ' quotes doubled.
                            queryComprobante.AppendLine(String.Format("select {0} from {1} where {2} = '{3}' and num_doc > 0", GetComprobanteFieldList(False), lRow("tab_enc").ToString().Trim(), "UUID", Replace(UUID, "'", "''")))
                        End If
                    Next
                End If

                If Not String.IsNullOrEmpty(queryComprobante.ToString().Trim()) Then

                    ' This all-book query passes 600 as an extra argument to ExecuteDatatable,
                    ' which the single-book queries in this class do not.
                    Dim ComprobanteData As DataTable = SqlHelper.ExecuteDatatable(queryComprobante.ToString(), ConnectionString, 600)
                    If (ComprobanteData IsNot Nothing) AndAlso (ComprobanteData.Rows.Count > 0) Then
                        ' Calls the DataRow overload, which builds the CLS_ComprobanteInfo from
                        ' the row's columns.
                        lComprobanteInfo = GetComprobante(ComprobanteData.Rows(0))
                    End If
                End If

            Else
                Throw New Exception("No recibí los parámetros necesarios para ejecutar esta función")
            End If
            Return lComprobanteInfo

        Catch ex As Exception
            Dim msg As String = String.Format("{0}: {1}", "CLS_ComprobanteDAO.GetComprobante", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function

    ''' <summary>
    ''' Searches every active eFact_Cfds book for the record whose num_doc equals OpID, using the
    ''' same union all construction as GetComprobante(UUID).
    ''' </summary>
    Function GetComprobantebyOPID(ByVal OpID As String) As CLS_ComprobanteInfo
        Try
            Dim lComprobanteInfo As CLS_ComprobanteInfo = Nothing

            ' An empty OpID raises the same missing-parameter exception as the UUID searches.
            If Not String.IsNullOrEmpty(OpID) Then
                'Obtengo los libros
                Dim sql As String = "select b.des_bloq, m.tab_enc from dbconf_bloq b left outer join dbmaestra m on (b.cve_bloq = m.cve_bloq) where b.des_bloq like 'eFact_Cfds%' and b.estatus = 'A' order by b.cve_bloq desc"
                Dim listaLibros As DataTable = SqlHelper.ExecuteDatatable(sql, ConnectionString)
                Dim queryComprobante As New Text.StringBuilder
                If listaLibros IsNot Nothing AndAlso listaLibros.Rows.Count > 0 Then
                    For Each lRow As DataRow In listaLibros.Rows
                        If Not String.IsNullOrEmpty(lRow("tab_enc").ToString()) Then
                            If Not String.IsNullOrEmpty(queryComprobante.ToString().Trim()) Then queryComprobante.AppendLine("union all ")
                            ' OpID is placed in quotes after any single quote is doubled, so
                            ' num_doc is compared against a string literal. The num_doc > 0
                            ' condition still applies, so an OpID of "0" finds nothing.
                            queryComprobante.AppendLine(String.Format("select {0} from {1} where {2} = '{3}' and num_doc > 0", GetComprobanteFieldList(False), lRow("tab_enc").ToString().Trim(), "num_doc", Replace(OpID, "'", "''")))
                        End If
                    Next
                End If

                If Not String.IsNullOrEmpty(queryComprobante.ToString().Trim()) Then

                    ' Passes the same extra 600 argument as the UUID search over all books.
                    Dim ComprobanteData As DataTable = SqlHelper.ExecuteDatatable(queryComprobante.ToString(), ConnectionString, 600)
                    If (ComprobanteData IsNot Nothing) AndAlso (ComprobanteData.Rows.Count > 0) Then
                        lComprobanteInfo = GetComprobante(ComprobanteData.Rows(0))
                    End If
                End If

            Else
                Throw New Exception("No recibí los parámetros necesarios para ejecutar esta función")
            End If
            Return lComprobanteInfo

        Catch ex As Exception
            Dim msg As String = String.Format("{0}: {1}", "CLS_ComprobanteDAO.GetComprobantebyOPID", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same search as GetComprobante(UUID), but sends both the book listing and the union
    ''' query through the CLS_SqlCommandWithTransaction the caller passes in. This method neither
    ''' creates nor disposes that object.
    ''' </summary>
    Function GetComprobante(ByVal UUID As String, ByVal Transaction As CLS_SqlCommandWithTransaction) As CLS_ComprobanteInfo
        Try
            Dim lComprobanteInfo As CLS_ComprobanteInfo = Nothing

            If Not String.IsNullOrEmpty(UUID) Then
                'Obtengo los libros
                Dim sql As String = "select b.des_bloq, m.tab_enc from dbconf_bloq b left outer join dbmaestra m on (b.cve_bloq = m.cve_bloq) where b.des_bloq like 'eFact_Cfds%' and b.estatus = 'A' order by b.cve_bloq desc"
                ' Transaction is used here before any check on it, so it must not be Nothing when
                ' a UUID is given.
                Dim listaLibros As DataTable = Transaction.ExecuteDatable(sql)
                Dim queryComprobante As New Text.StringBuilder
                If listaLibros IsNot Nothing AndAlso listaLibros.Rows.Count > 0 Then
                    For Each lRow As DataRow In listaLibros.Rows
                        If Not String.IsNullOrEmpty(lRow("tab_enc").ToString()) Then
                            If Not String.IsNullOrEmpty(queryComprobante.ToString().Trim()) Then queryComprobante.AppendLine("union all ")
                            queryComprobante.AppendLine(String.Format("select {0} from {1} where {2} = '{3}' and num_doc > 0", GetComprobanteFieldList(False), lRow("tab_enc").ToString().Trim(), "UUID", Replace(UUID, "'", "''")))
                        End If
                    Next
                End If

                If Not String.IsNullOrEmpty(queryComprobante.ToString().Trim()) Then

                    ' No extra timeout argument is passed here, unlike the connection-string
                    ' overload.
                    Dim ComprobanteData As DataTable = Transaction.ExecuteDatable(queryComprobante.ToString())
                    If (ComprobanteData IsNot Nothing) AndAlso (ComprobanteData.Rows.Count > 0) Then
                        lComprobanteInfo = GetComprobante(ComprobanteData.Rows(0))
                    End If
                End If

            Else
                Throw New Exception("No recibí los parámetros necesarios para ejecutar esta función")
            End If
            Return lComprobanteInfo

        Catch ex As Exception
            Dim msg As String = String.Format("{0}: {1}", "CLS_ComprobanteDAO.GetComprobante", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function

    ''' <summary>
    ''' Looks up a UUID in the header table of one named book and skips the dbconf_bloq listing.
    ''' </summary>
    Function GetComprobante(ByVal UUID As String, ByVal BookName As String) As CLS_ComprobanteInfo
        Try
            Dim lComprobanteInfo As CLS_ComprobanteInfo = Nothing

            ' Both arguments are required, and a null or empty value in either leads to the
            ' missing-parameter exception.
            If Not String.IsNullOrEmpty(UUID) AndAlso Not String.IsNullOrEmpty(BookName) Then

                'Obtengo el nombre de la tabla de encabezado
                Dim maestra As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
                ' The header table comes from CLS_MAESTRA by book name, and an empty result is
                ' reported as its own error naming the book.
                Dim tableHeaderName As String = maestra.GetHeaderTableName(BookName)

                If Not String.IsNullOrEmpty(tableHeaderName) Then

                    Dim queryComprobante As New Text.StringBuilder
                    ' This is a single select with no union, so the builder holds only this one
                    ' line.
                    queryComprobante.AppendLine(String.Format("select {0} from {1} where {2} = '{3}' and num_doc > 0", GetComprobanteFieldList(False), tableHeaderName, "UUID", Replace(UUID, "'", "''")))

                    Dim ComprobanteData As DataTable = SqlHelper.ExecuteDatatable(queryComprobante.ToString(), ConnectionString)
                    If (ComprobanteData IsNot Nothing) AndAlso (ComprobanteData.Rows.Count > 0) Then
                        lComprobanteInfo = GetComprobante(ComprobanteData.Rows(0))
                    End If

                Else
                    ' Raised inside the Try, so the final message carries both the method label
                    ' and this text.
                    Throw New Exception(String.Format("No fue posible encontrar la tabla de encabezado del book {0}.", BookName))
                End If

            Else
                Throw New Exception("No recibí los parámetros necesarios para ejecutar esta función")
            End If

            Return lComprobanteInfo
        Catch ex As Exception
            Dim msg As String = String.Format("{0}: {1}", "CLS_ComprobanteDAO.GetComprobante", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function

    ''' <summary>Funcion encargada de buscar un comprobante por su serie y folio en el concentrador</summary>
    ''' <param name="ComprobanteInfo">Informacion del Comprobante a buscar</param>
    ''' <returns>Comprobante si completo la busqueda</returns>
    Function GetComprobanteBySerieFolioConcentrador(ByVal ComprobanteInfo As CLS_ComprobanteInfo, _
                                       ByVal LocalConnStr As String, ByVal RemoteConnStr As String) As CLS_ComprobanteInfo

        ' Searches the remote ("concentrador") database for a record by series and folio that has
        ' SendToHub set to 'False', restricted to the input's codeProject. The book id, the header
        ' table and the query all go through RemoteConnStr.
        Try
            Dim ComprobanteData As DataTable
            Dim ComprobanteRow As DataRow

            Dim lComprobanteInfo As CLS_ComprobanteInfo = Nothing

            Dim sqlQuery As String
            Dim BookName As String
            Dim BookId As Integer
            Dim sbyear As String
            Dim sbMonth As String
            Dim sbTableName As String

            sbyear = Format(ComprobanteInfo.InvoiceDate.Year, "0#")
            sbMonth = IIf(ComprobanteInfo.InvoiceDate.Month < 10, _
                              String.Format("0{0}", ComprobanteInfo.InvoiceDate.Month), _
                              ComprobanteInfo.InvoiceDate.Month.ToString())
            ' The book name comes from InvoiceDate, so month 3 gives a suffix ending in "03".
            BookName = String.Format("{0}{1}{2}", m_BookNamePrefix, sbyear, sbMonth)

            ' The book id from the remote connection feeds GetHeaderTableNameConcentrador, so the
            ' header table is found by id rather than by name.
            BookId = GetBookIdConcentrador(BookName, RemoteConnStr)
            sbTableName = GetHeaderTableNameConcentrador(BookId, RemoteConnStr)

            ' SendToHub is compared with the text 'False'. Convert.ToString turns a Nothing
            ' codeProject into an empty string before quotes are doubled.
            sqlQuery = String.Format("select * from {0} where(num_doc>0)and(ISNULL(FolioSeries, '')='{1}')and(FolioNumber='{2}')and(SendToHub='False')and(codeProject='{3}')", _
                                sbTableName, Replace(ComprobanteInfo.FolioSeries, "'", "''"), Replace(ComprobanteInfo.FolioNumber.ToString(), "'", "''"), Replace(Convert.ToString(ComprobanteInfo.codeProject), "'", "''"))
            ' The query runs on RemoteConnStr, not on the object's own ConnectionString.
            ComprobanteData = SqlHelper.ExecuteDatatable(sqlQuery, RemoteConnStr)

            If ComprobanteData IsNot Nothing AndAlso ComprobanteData.Rows.Count > 0 Then
                ComprobanteRow = ComprobanteData.Rows(0)
                lComprobanteInfo = GetComprobante(ComprobanteRow)
                ' The book id on the result comes from the input, not from the remote BookId found
                ' above.
                lComprobanteInfo.ComprobanteBookId = ComprobanteInfo.ComprobanteBookId
            End If

            Return lComprobanteInfo
        Catch ex As Exception
            Throw New Exception(String.Format("{0}: {1}", "CLS_ComprobanteDAO.GetComprobanteBySerieFolio", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Finds a record by series, folio and issuer RFC in the header table of a book the caller
    ''' names, using the base class ExecuteDatatable instead of SqlHelper.
    ''' </summary>
    Function GetComprobanteBySerieFolio(ByVal ComprobanteInfo As CLS_ComprobanteInfo, ByVal Book_Name As String) As CLS_ComprobanteInfo
        Try
            Dim ComprobanteData As DataTable
            Dim ComprobanteRow As DataRow

            Dim lComprobanteInfo As CLS_ComprobanteInfo = Nothing

            Dim sqlQuery As String
            Dim BookId As Integer
            Dim tableHeaderName As String


            ' Checked up front because FolioNumber.ToString() below would otherwise fail with a
            ' less specific error.
            If ComprobanteInfo.FolioNumber Is Nothing Then
                Throw New Exception("No recibí el numero de folio de la factura.")
            End If

            Dim bloq As New CLS_Conf_Bloq With {.ConnectionString = Me.ConnectionString}
            BookId = bloq.GetBookId(Book_Name)

            Dim maestra As New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
            ' The header table is resolved from the given book name rather than from a date.
            tableHeaderName = maestra.GetHeaderTableName(Book_Name)

            ' Adding EmisorRFC narrows the match to one issuer, so equal series and folio from
            ' different issuers in the same book are told apart. Convert.ToString turns a Nothing
            ' RFC into an empty string.
            sqlQuery = String.Format("select * from {0} where(num_doc>0)and(isnull(FolioSeries,'')='{1}')and(FolioNumber='{2}')and(EmisorRFC='{3}')", tableHeaderName, Replace(ComprobanteInfo.FolioSeries, "'", "''"), Replace(ComprobanteInfo.FolioNumber.ToString(), "'", "''"), Replace(Convert.ToString(ComprobanteInfo.EmisorRFC), "'", "''"))
            ComprobanteData = ExecuteDatatable(sqlQuery, Nothing, Nothing)

            If ComprobanteData IsNot Nothing AndAlso ComprobanteData.Rows.Count > 0 Then
                ComprobanteRow = ComprobanteData.Rows(0)
                lComprobanteInfo = GetComprobante(ComprobanteRow)
                ' The caller's book id is copied onto the result.
                lComprobanteInfo.ComprobanteBookId = ComprobanteInfo.ComprobanteBookId
            End If

            Return lComprobanteInfo

        Catch ex As Exception
            Throw New Exception(String.Format("{0}: {1}", "CLS_ComprobanteDAO.GetComprobanteBySerieFolio", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Opens a new CLS_SqlCommandWithTransaction on ConnectionString and delegates to the overload
    ''' below. Using disposes it when Return leaves the block, and also when an exception does.
    ''' </summary>
    Function GetComprobanteByUuidFecha(ByVal UUID As String, ByVal Fecha As Date) As CLS_ComprobanteInfo
        Using Transaction As New CLS_SqlCommandWithTransaction(ConnectionString)
            Return GetComprobanteByUuidFecha(UUID, Fecha, Transaction)
        End Using
    End Function

    ''' <summary>
    ''' Searches the active books for Fecha's month by UUID through the given transaction object.
    ''' The LIKE pattern has no %, so it only matches names of the same length, with the underscore
    ''' matching any one character.
    ''' </summary>
    Function GetComprobanteByUuidFecha(ByVal UUID As String, ByVal Fecha As Date, ByVal Transaction As CLS_SqlCommandWithTransaction) As CLS_ComprobanteInfo
        Try
            Dim lComprobanteInfo As CLS_ComprobanteInfo = Nothing

            If Not String.IsNullOrEmpty(UUID) Then
                'Obtengo los libros
                Dim sql As String = String.Format("select b.des_bloq, m.tab_enc from dbconf_bloq b left outer join dbmaestra m on (b.cve_bloq = m.cve_bloq) where b.des_bloq like 'eFact_Cfds{0}{1}' and b.estatus = 'A' order by b.cve_bloq desc", Fecha.Year, Fecha.Month.ToString().PadLeft(2, "0"c))
                ' The listing and the search both run through Transaction, which the caller owns.
                Dim listaLibros As DataTable = Transaction.ExecuteDatable(sql)
                Dim queryComprobante As New Text.StringBuilder
                If listaLibros IsNot Nothing AndAlso listaLibros.Rows.Count > 0 Then
                    For Each lRow As DataRow In listaLibros.Rows
                        If Not String.IsNullOrEmpty(lRow("tab_enc").ToString()) Then
                            If Not String.IsNullOrEmpty(queryComprobante.ToString().Trim()) Then queryComprobante.AppendLine("union all ")
                            queryComprobante.AppendLine(String.Format("select {0} from {1} where {2} = '{3}' and num_doc > 0", GetComprobanteFieldList(False), lRow("tab_enc").ToString().Trim(), "UUID", Replace(UUID, "'", "''")))
                        End If
                    Next
                End If

                If Not String.IsNullOrEmpty(queryComprobante.ToString().Trim()) Then

                    Dim ComprobanteData As DataTable = Transaction.ExecuteDatable(queryComprobante.ToString())
                    If (ComprobanteData IsNot Nothing) AndAlso (ComprobanteData.Rows.Count > 0) Then
                        lComprobanteInfo = GetComprobante(ComprobanteData.Rows(0))
                    End If
                End If

            Else
                ' A null or empty UUID is rejected before any query runs.
                Throw New Exception("No recibí los parámetros necesarios para ejecutar esta función")
            End If
            Return lComprobanteInfo

        Catch ex As Exception
            Dim msg As String = String.Format("{0}: {1}", "CLS_ComprobanteDAO.GetComprobanteByUuidFecha", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function

    ''' <summary>
    ''' Looks up a record by UUID and issuer RFC in the header table of a book the caller names.
    ''' </summary>
    Function GetComprobanteByUUID(ByVal ComprobanteInfo As CLS_ComprobanteInfo, ByVal Book_Name As String) As CLS_ComprobanteInfo
        Try
            Dim ComprobanteData As DataTable
            Dim ComprobanteRow As DataRow

            Dim lComprobanteInfo As CLS_ComprobanteInfo = Nothing

            Dim sqlQuery As String
            Dim BookId As Integer
            Dim tableHeaderName As String

            Dim bloq As New CLS_Conf_Bloq With {.ConnectionString = Me.ConnectionString}
            BookId = bloq.GetBookId(Book_Name)

            Dim maestra As New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
            tableHeaderName = maestra.GetHeaderTableName(Book_Name)

            ' UUID is compared directly without ISNULL, so a null stored UUID never matches.
            ' Quotes in UUID and RFC are doubled.
            sqlQuery = String.Format("select * from {0} where(num_doc>0)and(UUID='{1}')and(EmisorRFC='{2}')", tableHeaderName, Replace(ComprobanteInfo.UUID, "'", "''"), Replace(Convert.ToString(ComprobanteInfo.EmisorRFC), "'", "''"))
            ' Runs through the base class ExecuteDatatable with both extra arguments Nothing, like
            ' the series and folio lookup by book name.
            ComprobanteData = ExecuteDatatable(sqlQuery, Nothing, Nothing)

            If ComprobanteData IsNot Nothing AndAlso ComprobanteData.Rows.Count > 0 Then
                ComprobanteRow = ComprobanteData.Rows(0)
                lComprobanteInfo = GetComprobante(ComprobanteRow)
                ' The caller's book id is copied onto the result.
                lComprobanteInfo.ComprobanteBookId = ComprobanteInfo.ComprobanteBookId
            End If

            Return lComprobanteInfo
        Catch ex As Exception
            Throw New Exception(String.Format("{0}: {1}", "CLS_ComprobanteDAO.GetComprobanteByUUID", ex.Message))
        End Try
    End Function

    ''' <summary>Funcion encargada de obtener un conjunto de comprobantes hasta una fecha</summary>
    ''' <param name="FechaCorte">Fecha limite para obtener los comprobantes</param>
    ''' <returns>Datatable si completo la busqueda</returns>
    Function GetComprobantesHastaLaFecha(ByVal FechaCorte As DateTime) As DataTable
        'Obtengo los libros
        Dim sql As String = "select b.des_bloq, m.tab_enc from dbconf_bloq b left outer join dbmaestra m on (b.cve_bloq = m.cve_bloq) where b.des_bloq like 'eFact_Cfds%' and b.estatus = 'A' order by b.cve_bloq desc"
        ' Reads the header table of every active eFact_Cfds book. Unlike the lookups above, no Try
        ' wraps this method, so database errors reach the caller as thrown.
        Dim listaLibros As DataTable = SqlHelper.ExecuteDatatable(sql, ConnectionString)
        Dim queryComprobante As New Text.StringBuilder
        If listaLibros IsNot Nothing AndAlso listaLibros.Rows.Count > 0 Then
            For Each lRow As DataRow In listaLibros.Rows
                ' Books with no header table are skipped, as in the other union builders.
                If Not String.IsNullOrEmpty(lRow("tab_enc").ToString()) Then
                    If Not String.IsNullOrEmpty(queryComprobante.ToString().Trim()) Then queryComprobante.AppendLine("union all ")
                    ' The DATEADD/DATEDIFF pair truncates InvoiceDate to midnight, so every record
                    ' dated on the cutoff day is included. The cutoff is written as yyyyMMdd with
                    ' the invariant culture, which SQL Server reads the same under any language
                    ' setting. Columns are renamed to Fecha, Serie, Folio, EstaCancelado, RFC,
                    ' RazonSocial, Total and UUID, and that is the shape of the returned table.
                    queryComprobante.AppendLine(String.Format("select InvoiceDate as Fecha, FolioSeries as Serie, FolioNumber as Folio, IsCancelled as EstaCancelado, ReceptorRFC as RFC, ReceptorName as RazonSocial, Total, UUID from {0} where dateadd(dd, datediff(dd, 0, invoicedate), 0) <= '{1}' and num_doc > 0", lRow("tab_enc").ToString().Trim(), FechaCorte.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture)))
                End If
            Next
        End If

        Dim ComprobanteData As DataTable = Nothing
        ' With no usable book the result stays Nothing rather than an empty table.
        If queryComprobante.ToString().Trim() <> String.Empty Then
            ComprobanteData = SqlHelper.ExecuteDatatable(queryComprobante.ToString(), ConnectionString)
        End If

        ' The union query has no ORDER BY, so rows from all books come back in no set order.
        Return ComprobanteData
    End Function

#End Region

End Class
