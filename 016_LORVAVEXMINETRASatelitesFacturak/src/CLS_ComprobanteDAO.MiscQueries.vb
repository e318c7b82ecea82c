Imports System.Text
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.GLOBAL

Partial Public Class CLS_ComprobanteDAO
    Inherits CLS_BaseDataObject

#Region " Shared Properties "

#End Region

#Region " Metodos Privados "

    ''' <summary>
    ''' Builds one multi-statement SQL batch that lists a month's documents from a header table and
    ''' flags, for each one, whether the attachments table holds any rows for the same issuer and
    ''' control number. params fills the placeholders in order: {0} header table, {1} attachments
    ''' table, {2} year, {3} month.
    ''' </summary>
    Private Function GetSpecialQueryForDigitalizer(ByVal params As String()) As String
        Dim strSQL As New System.Text.StringBuilder

        Try
            ' First step: counts attachment rows per owner key and numeric control number into
            ' #con1. A null NoControl is treated as '0' before dbo.fGetNumericValueString and the
            ' numeric(18,0) conversion, so such rows still group under a key.
            strSQL.AppendLine("select b.ClavePropietario, convert(numeric(18,0),dbo.fGetNumericValueString(IsNull(b.NoControl,'0'))) AS NoControl, count(*) as ArchivosAdjuntos")
            strSQL.AppendLine("into #con1")
            strSQL.AppendLine("		   				      from {1} b")
            strSQL.AppendLine("		   				      where(b.num_doc > 0)")
            strSQL.AppendLine("		   				      group by b.ClavePropietario, dbo.fGetNumericValueString(IsNull(b.NoControl,'0'))")

            ' Second step: copies the month's document headers into #con2, adding the computed
            ' FolioNumberAux that the final join needs.
            strSQL.AppendLine("select a.CVE_BLOQ")
            strSQL.AppendLine(", a.NUM_DOC")
            strSQL.AppendLine(", a.FHA_ALTA")
            strSQL.AppendLine(", a.USUARIO")
            strSQL.AppendLine(", a.ULTIMOUSR")
            strSQL.AppendLine(", a.Email")
            strSQL.AppendLine(", a.FolioSeries")
            strSQL.AppendLine(", a.FolioNumber")
            ' FolioNumberAux runs FolioNumber through dbo.fGetNumericValueString, unless
            ' FolioNumber is null or exactly '0'; then it uses UUID instead. So a document whose
            ' FolioNumber is null can still be matched through its UUID.
            strSQL.AppendLine(", (case when isnull(a.FolioNumber,'0')<>'0' then dbo.fGetNumericValueString(a.FolioNumber) else dbo.fGetNumericValueString(a.UUID) end) as FolioNumberAux")
            strSQL.AppendLine(", a.UUID")
            strSQL.AppendLine(", a.InvoiceDate")
            strSQL.AppendLine(", a.FechaTimbrado")
            strSQL.AppendLine(", a.EmisorClave")
            strSQL.AppendLine(", a.EmisorRFC")
            strSQL.AppendLine(", a.EmisorName")
            strSQL.AppendLine(", a.ReceptorRFC")
            strSQL.AppendLine(", a.ReceptorName")
            strSQL.AppendLine(", a.SubTotal")
            strSQL.AppendLine(", a.Descuento")
            strSQL.AppendLine(", a.IVA")
            strSQL.AppendLine(", a.Total")
            strSQL.AppendLine(", a.isSent")
            strSQL.AppendLine(", a.isCancelled")
            strSQL.AppendLine(", a.NoControl")
            strSQL.AppendLine(", a.CVE_BLOQ as BookId")
            strSQL.AppendLine(", a.Moneda")
            strSQL.AppendLine(", a.Paridad ")
            strSQL.AppendLine(", a.Departamento ")
            strSQL.AppendLine(" into #con2")
            strSQL.AppendLine("from {0} a ")
            ' year() and month() are compared with the values in {2} and {3}. With Anio 7 and Mes
            ' 3 the text reads year(a.InvoiceDate)=7 and month(a.InvoiceDate)=3.
            strSQL.AppendLine("where (a.num_doc>0)and(year(a.InvoiceDate)={2} and month(a.InvoiceDate)={3})")

            ' Final step: returns the #con2 columns plus the matched control number and a
            ' HasAttachment flag. This is the only statement in the batch that yields a result
            ' set.
            strSQL.AppendLine("select a.CVE_BLOQ")
            strSQL.AppendLine(", a.NUM_DOC")
            strSQL.AppendLine(", a.FHA_ALTA")
            strSQL.AppendLine(", a.USUARIO")
            strSQL.AppendLine(", a.ULTIMOUSR")
            strSQL.AppendLine(", a.Email")
            strSQL.AppendLine(", a.FolioSeries")
            strSQL.AppendLine(", a.FolioNumber")
            strSQL.AppendLine(", a.UUID")
            strSQL.AppendLine(", a.InvoiceDate")
            strSQL.AppendLine(", a.FechaTimbrado")
            strSQL.AppendLine(", a.EmisorClave")
            strSQL.AppendLine(", a.EmisorRFC")
            strSQL.AppendLine(", a.EmisorName")
            strSQL.AppendLine(", a.ReceptorRFC")
            strSQL.AppendLine(", a.ReceptorName")
            strSQL.AppendLine(", a.SubTotal")
            strSQL.AppendLine(", a.Descuento")
            strSQL.AppendLine(", a.IVA")
            strSQL.AppendLine(", a.Total")
            strSQL.AppendLine(", a.isSent")
            strSQL.AppendLine(", a.isCancelled")
            strSQL.AppendLine(", a.NoControl")
            strSQL.AppendLine(", a.CVE_BLOQ as BookId")
            strSQL.AppendLine(", a.Moneda")
            strSQL.AppendLine(", a.Paridad ")
            strSQL.AppendLine(", a.Departamento ")
            strSQL.AppendLine(", bb.NoControl")
            ' The left join leaves ArchivosAdjuntos null when nothing matches. Null and 0 both
            ' become bit 0; any positive count becomes bit 1.
            strSQL.AppendLine(", (case when bb.ArchivosAdjuntos=0 or bb.ArchivosAdjuntos is null then CAST(0 AS BIT) else CAST(1 AS BIT) end) AS HasAttachment ")
            ' Both join keys must agree: the issuer RFC against ClavePropietario, and the numeric
            ' folio against the numeric control number. The FolioNumberAux conversion has to yield
            ' a value numeric(18,0) accepts for the comparison to succeed.
            strSQL.AppendLine("from #con2 a left join #con1 bb on (a.EmisorRFC=bb.ClavePropietario and convert(numeric(18,0),a.FolioNumberAux)=bb.NoControl) ")
            ' The temp tables are dropped at the end of the batch, so the next run on the same
            ' session can create #con1 and #con2 again with SELECT INTO.
            strSQL.AppendLine("drop table #con1 ")
            strSQL.AppendLine("drop table #con2 ")

            ' String.Format fills the {n} placeholders across the whole batch. Any literal brace
            ' added to the SQL text would have to be doubled.
            Return (String.Format(strSQL.ToString, params))

        Catch ex As System.Exception
            Throw ex
        End Try

    End Function

#End Region

#Region " Methods "


    ''' <summary>
    ''' Selects the caller's Fields from the header table of BookName, keeping only rows with
    ''' num_doc&gt;0. The caller's own Filters text is joined with "and". Example: Fields "NUM_DOC,
    ''' UUID" and Filters "isSent=1" give "select NUM_DOC, UUID from T where num_doc&gt;0  and
    ''' isSent=1".
    ''' </summary>
    Public Function GetDBTable(ByVal BookName As String, ByVal Fields As String, Optional ByVal Filters As String = "") As DataTable

        Try
            Dim objMaestra As New CLS_MAESTRA
            With objMaestra
                .ConnectionString = Me.ConnectionString
                ' CLS_MAESTRA receives this DAO's connection string first, then resolves the book
                ' name to its header table name.
                Dim _table As String = .GetHeaderTableName(BookName.ToString.Trim)
                Dim strFiltros As String = String.Empty
                ' Filters that are empty or only spaces add nothing, which leaves just the
                ' num_doc>0 condition.
                If Not String.IsNullOrEmpty(Filters.ToString.Trim) Then
                    strFiltros = String.Format(" and {0}", Filters)
                End If
                Dim strSQL As String = String.Format("select {0} from {1} where num_doc>0 {2} ", Fields.ToString.Trim, _table.ToString.Trim, strFiltros)
                Return SqlHelper.ExecuteDatatable(strSQL, Me.ConnectionString)
            End With
        Catch ex As System.Exception
            ' Any failure, whether in the lookup or the query, is swallowed, and the caller gets
            ' Nothing instead of an exception.
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns the issued invoices for one year and month. It merges every book whose des_bloq
    ''' equals either the bare prefix or prefix+year+month, running one SELECT per book and joining
    ''' them with UNION ALL. Rows with OperationType 6 are left out.
    ''' </summary>
    Public Function GetComprobantesEmitidosRecPreFac(ByVal Anio As Integer, ByVal Mes As Integer) As DataTable

        Try
            Dim objTable As DataTable
            Dim strFiltrosBooks As String
            Dim objMaestra As New CLS_MAESTRA
            With objMaestra
                .ConnectionString = Me.ConnectionString
                Dim strSQL As String = String.Empty
                Dim strTableSeries As String = .GetHeaderTableName("eFact_UserSerie")
                Dim strAddFilterSeries As String = String.Empty
                ' The series filter applies only when the eFact_UserSerie book resolves to a table
                ' and GetUserSerie("0=0") returns at least one entry. Otherwise every series is
                ' returned.
                If Not String.IsNullOrEmpty(strTableSeries) Then
                    Dim objBL As New BusinessLayer.CLS_UserSerieBAL
                    Dim listUserSeries As List(Of CLS_UserSerieInfo) = objBL.GetUserSerie("0=0")
                    If listUserSeries.Count > 0 Then
                        ' Limits FolioSeries to the series assigned to the current gUsuario.Login.
                        ' Quotes in the login are doubled so they stay inside the string literal.
                        strAddFilterSeries = String.Format(" and FolioSeries in (select us.serie from {0} us where us.asignadoausuario='{1}') ", strTableSeries, Replace(gUsuario.Login, "'", "''"))
                    End If
                End If
                ' "0#" pads to at least two digits: month 3 becomes "03" and month 11 stays "11".
                ' A four-digit year keeps all four digits, so the book name is the prefix, then
                ' the year, then the two-digit month.
                strFiltrosBooks = m_BookNamePrefix & Anio.ToString("0#") & Mes.ToString("0#")
                ' The match is an exact equality on des_bloq, so only the base book and the book
                ' named for that exact month are picked up.
                strFiltrosBooks = String.Format("where (des_bloq='{0}')or(des_bloq='{1}')", m_BookNamePrefix, strFiltrosBooks)
                strSQL = String.Format("select cve_bloq,des_bloq from dbCONF_BLOQ {0}", strFiltrosBooks)
                objTable = ExecuteDatatable(strSQL)
                strSQL = String.Empty
                Dim intTotRows As Integer = objTable.Rows.Count
                Dim intCont As Integer = 1
                Dim strBasicTable As String = .GetHeaderTableName(m_BookNamePrefix)
                For Each situ As DataRow In objTable.Rows
                    ' Each book is resolved by its numeric cve_bloq. Every UNION ALL branch
                    ' therefore reads from that book's own header table, with the same column
                    ' list.
                    Dim _table As String = .GetHeaderTableName(CInt(situ("cve_bloq")))
                    ' Every branch must list the same columns in the same order for UNION ALL to
                    ' succeed. CVE_BLOQ also appears as BookId, so callers can tell which book
                    ' each row came from.
                    strSQL += String.Format("select CVE_BLOQ,NUM_DOC,USUARIO,ULTIMOUSR,Email,FolioSeries,FolioNumber, isnull (UUID,'') as UUID,InvoiceDate, FechaTimbrado,ReceptorRFC,ReceptorName,SubTotal,Descuento,IVA,Total,isSent, NoControl,NoDeOrden,NoRemision,isCancelled,CancelledOn,isCancelledSAT,CancelledOnSAT,IsProgramado,isPaid,PaidOn, CVE_BLOQ as BookId, OperationBookId, OperationId, Moneda, Paridad, Departamento,IsInGuardata,IsCancelledInGuardata,CFDXML from {0} where (num_doc>0)and(year(InvoiceDate)={1} and month(InvoiceDate)={2} and OperationType<>6) {3}", _table, Anio.ToString, Mes.ToString, strAddFilterSeries)
                    ' The separator goes after every branch except the last. With 3 books, intCont
                    ' is 1 and then 2 while below intTotRows, so 2 UNION ALL separators are
                    ' written and the third branch closes the text.
                    strSQL += System.Convert.ToString(IIf(intTotRows > intCont, String.Format("{0} UNION ALL {0}", Chr(13) & Chr(10)), String.Empty))
                    intCont += 1
                Next
                Return ExecuteDatatable(strSQL)
            End With
        Catch ex As System.Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Sets ValorUnitario on the lines of one document in the detail table dbDET{BookID}. It
    ''' touches only lines whose Codigo or ClaveProducto equals NoIdentificacion and whose price
    ''' differs, and returns what ExecuteNonQuery reports.
    ''' </summary>
    Public Function ReconstruirPrefactura(ByVal BookID As Integer, ByVal ValorUnitario As Decimal, ByVal NoIdentificacion As String, ByVal NUMDOC As Integer) As Integer

        Dim strSQL As New System.Text.StringBuilder

        Try
            ' The ValorUnitario<>{1} condition skips lines that already hold the new price.
            ' Running it again with the same arguments therefore changes nothing more.
            strSQL.AppendFormat("UPDATE dbDET{0} SET ValorUnitario= {1} where ValorUnitario<>{1}  and (Codigo='{2}' or ClaveProducto='{2}') and NUM_DOC='{3}'", BookID, ValorUnitario, Replace(NoIdentificacion, "'", "''"), NUMDOC)

            Return SqlHelper.ExecuteNonQuery(strSQL.ToString, ConnectionString)

        Catch ex As System.Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Returns every live employee row (num_doc&gt;0) that has not yet been marked as migrated. A
    ''' null or 0 EstatusMigracionEspirit counts as not migrated, and MarcaEmployeeEspirit sets the
    ''' flag to 1. Any failure returns Nothing.
    ''' </summary>
    Public Function GetEmployeedAll() As DataTable

        Try
            Dim strSQL As String = "select * from eEmployee where (num_doc > 0) and ((EstatusMigracionEspirit is null) or (EstatusMigracionEspirit = 0))"

            Return (SqlHelper.ExecuteDatatable(strSQL, ConnectionString))

        Catch ex As System.Exception
            Return Nothing
        End Try

    End Function

    Public Function GetCountEmployees() As DataTable

        Try
            ' The result is a one-row table whose single column is named NumEmpleado and holds the
            ' count. COUNT(NumEmpleado) skips rows where NumEmpleado is null.
            Dim strSQL As String = "select COUNT(NumEmpleado) as NumEmpleado from eEmployee where (num_doc > 0) and ((EstatusMigracionEspirit is null) or (EstatusMigracionEspirit = 0))"

            Return (SqlHelper.ExecuteDatatable(strSQL, ConnectionString))

        Catch ex As System.Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns each distinct combination of company, employer registration, department, position
    ''' and union flag among employees not yet migrated, upper-cased. Unlike the other employee
    ''' queries, it does not filter on num_doc.
    ''' </summary>
    Public Function GetCatalogos() As DataTable

        Try
            Dim strSQL As String = "select UPPER(RazonSocial) as RazonSocial, UPPER(RFCEmpresa) as RFCEmpresa, UPPER(RegistroPatronal) as RegistroPatronal, UPPER(Departamento) as Departamento, UPPER(Puesto) as Puesto, UPPER(Sindicalizado) as Sindicalizado from eEmployee where ((EstatusMigracionEspirit = 0) or (EstatusMigracionEspirit is null)) group by RazonSocial, RFCEmpresa, RegistroPatronal, Departamento, Puesto, Sindicalizado ;"

            Return (SqlHelper.ExecuteDatatable(strSQL, ConnectionString))

        Catch ex As System.Exception
            Return Nothing
        End Try

    End Function

    Public Function GetTopEmployeesAll(ByVal Registros As Integer) As DataTable

        Try
            ' Registros is placed directly after Top. The query has no ORDER BY, so the database
            ' chooses which unmigrated rows come back.
            Dim strSQL As String = String.Format("select Top {0} RazonSocial, RFCEmpresa, NumEmpleado, RegistroPatronal, Departamento, Puesto, Sindicalizado, TipoContrato, FechaInicioRelLaboral, PeriodicidadPago, Nombre, SalarioBaseCotApor, SalarioDiarioIntegrado, CuentaBancaria, NumSeguridadSocial, Rfc, Curp, CLAVE_EMPRESA, CLAVE_SUCURSAL, CLAVE_DEPARTAMENTO, CLAVE_PUESTO, CLAVE_CENTROC from eEmployee where (num_doc > 0) and ((EstatusMigracionEspirit is null) or (EstatusMigracionEspirit = 0)) ;", Registros)

            Return (SqlHelper.ExecuteDatatable(strSQL, ConnectionString))


        Catch ex As System.Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Marks one employee as migrated by setting EstatusMigracionEspirit to 1, which removes that
    ''' employee from GetEmployeedAll, GetCountEmployees, GetCatalogos and GetTopEmployeesAll.
    ''' </summary>
    Public Function MarcaEmployeeEspirit(ByVal CveTrabajador As String) As Integer

        Try
            ' The employee key is trimmed and its quotes are doubled before it goes into the
            ' NumEmpleado literal.
            Dim sqlMarca As Object = String.Format("update eEmployee set EstatusMigracionEspirit = 1 where (num_doc > 0) and (NumEmpleado = '{0}') ;", CveTrabajador.Trim.Replace("'", "''"))
            SqlHelper.ExecuteNonQuery(sqlMarca, ConnectionString)
            ' Returns 0 whenever the update completes, even when no row matched. Errors are
            ' rethrown to the caller.
            Return (0)

        Catch ex As System.Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Looks up the CFDType of the eFact_OperType row whose num_doc equals OperType. It returns 0
    ''' when that book does not resolve to a table or no row matches.
    ''' </summary>
    Public Function GetCFDTypeByOperType(ByVal OperType As Integer) As Integer
        Dim m_CFDiType As Integer = 0

        Try
            Dim objMaestra As New CLS_MAESTRA
            With objMaestra
                .ConnectionString = Me.ConnectionString
                Dim _table As String = .GetHeaderTableName("eFact_OperType")
                If Not String.IsNullOrEmpty(_table) Then
                    Dim strSQL As String = String.Format("select CFDType from {0} where num_doc = {1}", _table, OperType)
                    Dim objTable As DataTable = ExecuteDatatable(strSQL)
                    If objTable IsNot Nothing AndAlso objTable.Rows.Count > 0 Then
                        ' Only the first row is read. CFDType is trimmed and converted to Int32,
                        ' so a value that is not an integer throws and the exception is rethrown.
                        m_CFDiType = Convert.ToInt32(objTable.Rows(0).Item("CFDType").ToString.Trim)
                    End If
                End If
                Return m_CFDiType
            End With
        Catch ex As System.Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Finds the generated comprobante with the given control number and series in the header table
    ''' of BookId. It returns "ComprobanteId|ComprobanteBookId|SerieFolio|IsCancelled", or an empty
    ''' string when no row matches.
    ''' </summary>
    Public Function GetCresfact06(ByVal NumControl As String, ByVal BookId As Integer, ByVal SeriesFolios As String) As String

        Dim strReturnValues As String = ""

        Try
            Dim strSql As String
            Dim objTable As DataTable
            Dim objMaestra As New CLS_MAESTRA
            With objMaestra
                .ConnectionString = Me.ConnectionString
                Dim _table As String = .GetHeaderTableName(BookId)
                strSql = String.Format("select * from {0} where (num_doc>0) and (IsGenerated = 1) and (NoControl ='{1}') and (FolioSerie='{2}')", _table, NumControl.Trim.Replace("'", "''"), Replace(SeriesFolios, "'", "''"))

                objTable = ExecuteDatatable(strSql)

                If objTable IsNot Nothing Then
                    If objTable.Rows.Count > 0 Then
                        ' FolioSerie and FolioNumber are joined with no separator between them.
                        ' Example: Id 15, book 4, series "A", number "120" and IsCancelled False
                        ' give "15|4|A120|False".
                        strReturnValues = Convert.ToString(objTable.Rows(0).Item("ComprobanteId")) + "|" + Convert.ToString(objTable.Rows(0).Item("ComprobanteBookId")) + "|" + objTable.Rows(0).Item("FolioSerie") + objTable.Rows(0).Item("FolioNumber") + "|" + Convert.ToString(objTable.Rows(0).Item("IsCancelled"))
                    End If
                End If

                Return (strReturnValues)

            End With

        Catch ex As System.Exception

            Throw ex

        End Try

    End Function


    ''' <summary>
    ''' Writes only the EstadoPagado value of ComprobanteInfo into its book record and returns the
    ''' count that UpdateinBook reports.
    ''' </summary>
    Public Function UpdateStatusPagado2(ByVal ComprobanteInfo As CLS_ComprobanteInfo) As Integer


        Try

            Dim _UpdateAffected As Integer
            Dim fieldsbasic As New List(Of CoreFoundation.Common.DataLayer.CLS_FieldValues)

            With ComprobanteInfo
                fieldsbasic.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("EstadoPagado", .EstadoPagado, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.eTypeNumeric))
            End With

            ' The book id selects the table and ComprobanteInfo.Id selects the record. The field
            ' list holds just EstadoPagado, marked numeric, and the third argument is passed as
            ' Nothing.
            _UpdateAffected = CoreFoundation.eBOOK.DataLayer.Functions.UpdateinBook(ComprobanteInfo.ComprobanteBookId, fieldsbasic, Nothing, ComprobanteInfo.Id, ConnectionString)

            Return _UpdateAffected

        Catch ex As System.Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns 1 when any COM_DocumentoGeneral row has this OrdendeCompra. When none does, control
    ''' reaches End Function and the function yields Integer's default, 0.
    ''' </summary>
    Public Function ValidarOC(ByVal OrdenCompra As Integer) As Integer

        Try

            Dim strSQL As New System.Text.StringBuilder
            Dim dtOC As DataTable
            Dim objMaestra As New CLS_MAESTRA
            With objMaestra
                .ConnectionString = Me.ConnectionString
                Dim _table As String = .GetHeaderTableName("COM_DocumentoGeneral")
                strSQL.AppendFormat("Select * from {0} where OrdendeCompra={1}", _table, OrdenCompra)
                dtOC = LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(strSQL.ToString, ConnectionString)
                If dtOC.Rows.Count > 0 Then
                    Return (1)
                End If

            End With

        Catch ex As System.Exception
            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' Returns one month's comprobantes from Book_Name with the name of their paid status. When a
    ''' Digital_Documentos book exists, it also adds the attachment flag built by
    ''' GetSpecialQueryForDigitalizer1.
    ''' </summary>
    Public Function GetComprobantesTableEx1(ByVal Book_Name As String, ByVal Anio As Integer, ByVal Mes As Integer) As DataTable

        Dim objMaestra As New CLS_MAESTRA
        With objMaestra
            .ConnectionString = Me.ConnectionString
            Try
                Dim strSQL As String = String.Empty
                Dim strTable As String = .GetHeaderTableName(Book_Name)
                Dim strTableDig As String = .GetHeaderTableName("Digital_Documentos")
                Dim strTableST As String = .GetHeaderTableName("Estatus Pagado")
                ' An empty name for the digitalization book selects the plain query. Its left
                ' outer join keeps comprobantes whose EstadoPagado has no row in the status table;
                ' for those, Nombre is null.
                If strTableDig = String.Empty Then
                    strSQL = String.Format("select a.CVE_BLOQ, a.NUM_DOC,a.FHA_ALTA,a.USUARIO,a.ULTIMOUSR,a.Email,a.FolioSeries,a.FolioNumber, a.UUID,a.InvoiceDate, a.FechaTimbrado,a.EmisorClave, a.EmisorRFC, a.EmisorName, a.ReceptorRFC,a.ReceptorName,a.SubTotal,a.Descuento,a.IVA,a.IvaRetenido,a.IsrRetenido,a.Total,a.isSent,a.isCancelled, a.NoControl,a.CVE_BLOQ as BookId, a.Moneda, a.Paridad ,EP.Nombre,a.IsProgramado,a.IsPaid,a.PaidOn, a.IsInGuardata from {0} a left outer join {1} EP on a.EstadoPagado= EP.NUM_DOC where (a.num_doc>0)and(year(a.InvoiceDate)={2} and month(a.InvoiceDate)={3})", strTable, strTableST, Anio.ToString, Mes.ToString)
                Else
                    ' The order of the array fixes the placeholders: {0} header, {1} attachments,
                    ' {2} year, {3} month, {4} paid-status table.
                    Dim params As String() = New String() {strTable, strTableDig, Anio.ToString, Mes.ToString, strTableST}
                    strSQL = GetSpecialQueryForDigitalizer1(params)
                End If
                Return (SqlHelper.ExecuteDatatable(strSQL, ConnectionString))
            Catch ex As System.Exception
                Throw (ex)
            End Try
        End With

    End Function

    ''' <summary>
    ''' Builds the same three-step temp-table batch as GetSpecialQueryForDigitalizer. It also
    ''' carries the status Nombre, IsProgramado, IsPaid, PaidOn and IsInGuardata through #con2, and
    ''' takes the paid-status table from placeholder {4}.
    ''' </summary>
    Private Function GetSpecialQueryForDigitalizer1(ByVal params As String()) As String

        Dim strSQL As New System.Text.StringBuilder

        Try
            strSQL.AppendLine("select b.ClavePropietario, convert(numeric(18,0),dbo.fGetNumericValueString(IsNull(b.NoControl,'0'))) AS NoControl, count(*) as ArchivosAdjuntos")
            strSQL.AppendLine("into #con1")
            strSQL.AppendLine("		   				      from {1} b")
            strSQL.AppendLine("		   				      where(b.num_doc > 0)")
            strSQL.AppendLine("		   				      group by b.ClavePropietario, dbo.fGetNumericValueString(IsNull(b.NoControl,'0'))")

            strSQL.AppendLine("select a.CVE_BLOQ")
            strSQL.AppendLine(", a.NUM_DOC")
            strSQL.AppendLine(", a.FHA_ALTA")
            strSQL.AppendLine(", a.USUARIO")
            strSQL.AppendLine(", a.ULTIMOUSR")
            strSQL.AppendLine(", a.Email")
            strSQL.AppendLine(", a.FolioSeries")
            strSQL.AppendLine(", a.FolioNumber")
            strSQL.AppendLine(", (case when isnull(a.FolioNumber,'0')<>'0' then dbo.fGetNumericValueString(a.FolioNumber) else dbo.fGetNumericValueString(a.UUID) end) as FolioNumberAux")
            strSQL.AppendLine(", a.UUID")
            strSQL.AppendLine(", a.InvoiceDate")
            strSQL.AppendLine(", a.FechaTimbrado")
            strSQL.AppendLine(", a.EmisorClave")
            strSQL.AppendLine(", a.EmisorRFC")
            strSQL.AppendLine(", a.EmisorName")
            strSQL.AppendLine(", a.ReceptorRFC")
            strSQL.AppendLine(", a.ReceptorName")
            strSQL.AppendLine(", a.SubTotal")
            strSQL.AppendLine(", a.Descuento")
            strSQL.AppendLine(", a.IVA")
            strSQL.AppendLine(", a.Total")
            strSQL.AppendLine(", a.isSent")
            strSQL.AppendLine(", a.isCancelled")
            strSQL.AppendLine(", a.NoControl")
            strSQL.AppendLine(", a.CVE_BLOQ as BookId")
            strSQL.AppendLine(", a.Moneda")
            strSQL.AppendLine(", a.Paridad ")
            strSQL.AppendLine(", a.Departamento ")
            strSQL.AppendLine(",EP.Nombre ")
            strSQL.AppendLine(",a.IsProgramado")
            strSQL.AppendLine(",a.IsPaid")
            strSQL.AppendLine(",a.PaidOn")
            strSQL.AppendLine(",a.IsInGuardata")
            strSQL.AppendLine(" into #con2")
            ' The status join happens while #con2 is filled. The final select can then read Nombre
            ' as a#con2 column without joining again.
            strSQL.AppendLine("from {0} a left outer join {4} EP on a.EstadoPagado= EP.NUM_DOC")
            strSQL.AppendLine("where (a.num_doc>0)and(year(a.InvoiceDate)={2} and month(a.InvoiceDate)={3})")

            strSQL.AppendLine("select a.CVE_BLOQ")
            strSQL.AppendLine(", a.NUM_DOC")
            strSQL.AppendLine(", a.FHA_ALTA")
            strSQL.AppendLine(", a.USUARIO")
            strSQL.AppendLine(", a.ULTIMOUSR")
            strSQL.AppendLine(", a.Email")
            strSQL.AppendLine(", a.FolioSeries")
            strSQL.AppendLine(", a.FolioNumber")
            strSQL.AppendLine(", a.UUID")
            strSQL.AppendLine(", a.InvoiceDate")
            strSQL.AppendLine(", a.FechaTimbrado")
            strSQL.AppendLine(", a.EmisorClave")
            strSQL.AppendLine(", a.EmisorRFC")
            strSQL.AppendLine(", a.EmisorName")
            strSQL.AppendLine(", a.ReceptorRFC")
            strSQL.AppendLine(", a.ReceptorName")
            strSQL.AppendLine(", a.SubTotal")
            strSQL.AppendLine(", a.Descuento")
            strSQL.AppendLine(", a.IVA")
            strSQL.AppendLine(", a.Total")
            strSQL.AppendLine(", a.isSent")
            strSQL.AppendLine(", a.isCancelled")
            strSQL.AppendLine(", a.NoControl")
            strSQL.AppendLine(", a.CVE_BLOQ as BookId")
            strSQL.AppendLine(", a.Moneda")
            strSQL.AppendLine(", a.Paridad ")
            strSQL.AppendLine(", a.Departamento ")
            strSQL.AppendLine(", bb.NoControl")
            strSQL.AppendLine(", a.Nombre ")
            strSQL.AppendLine(",a.IsProgramado")
            strSQL.AppendLine(",a.IsPaid")
            strSQL.AppendLine(",a.PaidOn")
            strSQL.AppendLine(",a.IsInGuardata")
            strSQL.AppendLine(", (case when bb.ArchivosAdjuntos=0 or bb.ArchivosAdjuntos is null then CAST(0 AS BIT) else CAST(1 AS BIT) end) AS HasAttachment ")
            ' The attachment match uses the same rules as the other digitalizer batch: issuer RFC
            ' against ClavePropietario, and numeric FolioNumberAux against the numeric control
            ' number.
            strSQL.AppendLine("from #con2 a left join #con1 bb on (a.EmisorRFC=bb.ClavePropietario and convert(numeric(18,0),a.FolioNumberAux)=bb.NoControl) ")
            strSQL.AppendLine("drop table #con1 ")
            strSQL.AppendLine("drop table #con2 ")

            Return (String.Format(strSQL.ToString, params))

        Catch ex As System.Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Sets referencia on every eFact_ReceivedCFD row whose uuid is in the comma-separated
    ''' ListaUUIDs. Quotes in referencia are doubled. Returns what ExecuteNonQuery reports.
    ''' </summary>
    Public Function UpdateReferencia(ByVal ListaUUIDs As String, ByVal referencia As String) As Integer

        Try
            Dim strSQL As String
            Dim objMaestra As New CLS_MAESTRA
            With objMaestra
                .ConnectionString = Me.ConnectionString
                Dim _table As String = .GetHeaderTableName("eFact_ReceivedCFD")
                strSQL = String.Format("update {0} set referencia = '{1}' where uuid in ({2})", _table, Replace(referencia, "'", "''"), QuoteUUIDList(ListaUUIDs))
                Return SqlHelper.ExecuteNonQuery(strSQL, ConnectionString)

            End With
        Catch ex As System.Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Turns a comma-separated UUID list into a list of SQL string literals. Null input gives an
    ''' empty string.
    ''' </summary>
    Private Shared Function QuoteUUIDList(ByVal ListaUUIDs As String) As String
        Dim items As New List(Of String)
        If ListaUUIDs IsNot Nothing Then
            For Each item As String In ListaUUIDs.Split(","c)
                ' Spaces and any surrounding single quotes are stripped first, so callers may pass
                ' items with or without quotes. Example: "abc, 'def' ,," gives "'abc','def'".
                ' Empty items are dropped.
                Dim value As String = item.Trim().Trim("'"c).Trim()
                If value.Length > 0 Then
                    items.Add("'" & value.Replace("'", "''") & "'")
                End If
            Next
        End If
        Return String.Join(",", items)
    End Function

    ''' <summary>
    ''' Reads the stored CFDXML of the record ComprobanteInfo.Id in its book. Only records with
    ''' num_doc&gt;0 and a SerieID that is not null and not 0 qualify. A null CFDXML comes back as
    ''' an empty string.
    ''' </summary>
    Public Function GetXml(ByVal ComprobanteInfo As CLS_ComprobanteInfo) As String
        Dim strSQL As String
        Try
            Dim objMaestra As New CLS_MAESTRA
            With objMaestra
                .ConnectionString = Me.ConnectionString
                Dim _table As String = .GetHeaderTableName(ComprobanteInfo.ComprobanteBookId)
                ' A book id that does not resolve to a table returns Nothing instead of running a
                ' query.
                If Not String.IsNullOrWhiteSpace(_table) Then
                    strSQL = String.Format("select top 1 isnull(CFDXML,'') from {0} where NUM_DOC>0 and NUM_DOC={1} and isnull(SerieID,0)<>0;", _table, ComprobanteInfo.Id)
                    Return (SqlHelper.ExecuteScalar(strSQL, ConnectionString))
                Else
                    Return (Nothing)
                End If
            End With
        Catch ex As System.Exception
            ' Errors are rethrown as a new exception whose message is "GetXml: " plus the original
            ' message. The original exception object is not attached.
            Throw (New Exception(String.Format("GetXml: {0}", ex.Message)))
        End Try

    End Function

    ''' <summary>
    ''' Reads CFDXML by UUID in the header table of BookId. A BookId of zero or less hands the
    ''' lookup to the single-argument GetXml overload.
    ''' </summary>
    Public Function GetXml(ByVal UUID As String, ByVal BookId As Integer) As String

        Dim strSQL As String
        Try
            ' A blank or null UUID fails at once. The catch below then rewraps it, so the caller
            ' sees the message prefixed with "GetXml: ".
            If String.IsNullOrWhiteSpace(UUID) Then
                Throw New Exception("No se puede obtener el comprobante, no se recibió el UUID.")
            End If

            If BookId > 0 Then
                Dim objMaestra As New CLS_MAESTRA
                With objMaestra
                    .ConnectionString = Me.ConnectionString
                    Dim _table As String = .GetHeaderTableName(BookId)
                    If String.IsNullOrWhiteSpace(_table) Then
                        ' The message names BookName and the BookId that did not resolve to a
                        ' table.
                        Throw New Exception(String.Format("No se puede obtener el comprobante, No existe el book {0}... con la clave {1}.", BookName, BookId))
                    End If
                    ' Quotes in the UUID are doubled before it goes into the literal. If several
                    ' rows share the UUID, top 1 returns only one CFDXML value.
                    strSQL = String.Format("select top 1 isnull(CFDXML,'') from {0} where NUM_DOC>0 and UUID='{1}'", _table, UUID.Replace("'", "''"))
                    Return (SqlHelper.ExecuteScalar(strSQL, ConnectionString))
                End With

            Else
                ' Only the BookId branch above resolves a specific book; this path relies entirely
                ' on the overload that takes just the UUID.
                Return (GetXml(UUID))
            End If
        Catch ex As System.Exception
            Throw (New Exception(String.Format("GetXml: {0}", ex.Message)))
        End Try

    End Function

#End Region

End Class
