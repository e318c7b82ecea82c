' Builds and runs one UNION ALL query that lists invoice header rows from the book table behind
' each voucher series, split into generated or pending rows. CLS_MAESTRA resolves the header table
' names. The user-branch and user-series assignment tables decide whether rows and series are
' limited to the current login. CLS_SerieDAO supplies the series, and books returned by
' GetSeriesPAG are left out. ExecuteDatatable from the base class runs the final text. CheckFields
' maps a book name to its id and hands both to the header and detail field checks.
Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects

Partial Public Class CLS_OperacionDAO
    Inherits CLS_BaseDataObject

    Public Shared ReadOnly Property BookName As String

    ''' <summary>
    ''' IsGenerated picks generated rows (flag 1) or pending ones (flag 0 or null). CamposExtra is
    ''' pasted into the select list as raw SQL text. Series whose Id is in SkipSeriesId are left
    ''' out. Returns Nothing when no series adds a select block.
    ''' </summary>
    Public Function GetOperacionesTable(IsGenerated As Boolean, Optional CamposExtra As String = "", Optional SkipSeriesId As List(Of Integer) = Nothing) As DataTable
        Try
            Dim maestra As New CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA
            maestra.ConnectionString = Me.ConnectionString
            ' An empty name means the branch-assignment table is not set up, so the query gets no
            ' branch filter.
            Dim TablaSucursal As String = maestra.GetHeaderTableName("eFact_UserSucursal")
            Dim CelulaSucursal As String = String.Empty
            If String.IsNullOrEmpty(TablaSucursal) = False Then
                Dim boUserSucursal As New BusinessLayer.CLS_UserSucursalBAL
                boUserSucursal.ConnectionString = Me.ConnectionString
                ' The "0=0" condition fetches every assignment for every user. The filter is
                ' turned on once any assignment exists, even if none belongs to the current login,
                ' and then that login sees no rows.
                Dim infos = boUserSucursal.GetUserSucursal("0=0")
                If infos.Count > 0 Then
                    CelulaSucursal = String.Format(" and ExpedidoEn in (select sucursal from {0} where AsignadoAUsuario='{1}' )", TablaSucursal, [GLOBAL].gUsuario.Login.Replace("'", "''"))
                End If
            End If
            'Validar si el Administrador tiene acceso a todas las sucursales/series
            Dim VaciaSerie As Boolean = False
            ' Works like the branch check. If any user-series assignment exists, the series list
            ' is limited to those assigned to the current login through the "us" alias.
            Dim TablaSerie As String = maestra.GetHeaderTableName("eFact_UserSerie")
            If String.IsNullOrEmpty(TablaSerie) = False Then
                Dim boUserSerie As New BusinessLayer.CLS_UserSerieBAL
                boUserSerie.ConnectionString = Me.ConnectionString
                Dim infos = boUserSerie.GetUserSerie("0=0")
                If infos.Count > 0 Then
                    VaciaSerie = True
                End If
            End If

            Dim DAO As New DataLayer.CLS_SerieDAO
            DAO.ConnectionString = Me.ConnectionString
            Dim Series As List(Of CLS_SerieInfo)
            If VaciaSerie Then
                Series = DAO.GetSeriesComprobantes(String.Format("us.AsignadoAUsuario='{0}'", [GLOBAL].gUsuario.Login.Replace("'", "''")))
            Else
                Series = DAO.GetSeriesComprobantes()
            End If

            Dim daoSerie As New CoreFoundation.eBook.DataLayer.Facturak.CLS_SerieDAL
            ' Lists the books used by PAG series; their series are skipped in the loop below.
            Dim dtPag = daoSerie.GetSeriesPAG()

            Dim sql As String = String.Empty
            For Each Serie In Series
                ' Linear search over the excluded ids; an empty or missing list skips nothing.
                If SkipSeriesId IsNot Nothing AndAlso SkipSeriesId.Count > 0 Then
                    Dim Skip As Boolean = False
                    For Each SkipId As Integer In SkipSeriesId
                        If Serie.Id = SkipId Then
                            Skip = True
                            Exit For
                        End If
                    Next
                    If Skip Then Continue For
                End If
                ' Drops series whose book has no header table or whose header lacks RFC or
                ' IsGenerated, since the select below names those columns. This costs one schema
                ' query per series.
                If Not IsOperationsBook(Serie.BookId) Then Continue For
                ' A DataTable.Select filter on the PAG list's BookId column; any match means the
                ' series is skipped.
                Dim rowsPAG = dtPag.Select(String.Format("BookId={0}", Serie.BookId))
                If rowsPAG.Length > 0 Then
                    'Saltar si es de PAG
                Else
                    Dim campos As String() = Nothing
                    Dim TablaEncabezado = maestra.GetHeaderTableName(Serie.BookId)
                    ' The separator goes in before every block except the first. UNION ALL needs
                    ' each block to return the same columns, so CamposExtra must be valid in every
                    ' header table.
                    If String.IsNullOrEmpty(sql) = False Then sql &= String.Format("{0}UNION ALL{0}", vbCrLf)
                    ' Slots: {0} header table, {1} "1" or "0", {2} closes the IsGenerated
                    ' parenthesis, {3} series literal, {4} extra columns with a leading comma, {5}
                    ' branch filter. With IsGenerated=False the condition reads "(IsGenerated=0 or
                    ' IsGenerated is null)", so rows with a null flag appear only in the pending
                    ' list.
                    campos = {TablaEncabezado, IIf(IsGenerated, "1", "0"), IIf(IsGenerated, ")", "or IsGenerated is null)"), "'" & Serie.Serie.Trim().Replace("'", "''") & "' as Serie", IIf(CamposExtra = "", "", String.Format(",{0}", CamposExtra)), CelulaSucursal}
                    ' With IsGenerated=False and a branch filter, the tail reads
                    ' "where(num_doc>0)and(IsGenerated=0 or IsGenerated is null) and ExpedidoEn in
                    ' (...)". The branch condition follows the closing parenthesis, so it is ANDed
                    ' with the whole status test.
                    sql &= String.Format("select NUM_DOC,FHA_ALTA,USUARIO,ULTIMOUSR,RFC,RazonSocial,Municipio,Estado,ExpedidoEn,TOT_Importe,IVACalculado,TotalaPagar,NoControl,IsGenerated,CVE_BLOQ as BookId, Moneda,Paridad,Departamento,{3},Observaciones2 as Huesped, Observaciones3 as Habitacion, NodeOrden as Referencia, Observaciones9{4} from {0} where(num_doc>0)and(IsGenerated={1} {2}{5}", campos)
                End If
            Next
            ' Callers must handle Nothing as well as an empty table.
            If String.IsNullOrEmpty(sql) Then Return Nothing
            Return ExecuteDatatable(sql, Nothing, Nothing)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Same flow as GetOperacionesTable with two differences: it does not call IsOperationsBook,
    ''' and it adds FolioNumber as Folio. Every non-PAG book reached here must therefore have RFC,
    ''' IsGenerated and FolioNumber in its header.
    ''' </summary>
    Public Function GetOperacionesTableCOPARMEX(IsGenerated As Boolean, Optional CamposExtra As String = "", Optional SkipSeriesId As List(Of Integer) = Nothing) As DataTable
        Try
            Dim maestra As New CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA
            maestra.ConnectionString = Me.ConnectionString
            Dim TablaSucursal As String = maestra.GetHeaderTableName("eFact_UserSucursal")
            Dim CelulaSucursal As String = String.Empty
            If String.IsNullOrEmpty(TablaSucursal) = False Then
                Dim boUserSucursal As New BusinessLayer.CLS_UserSucursalBAL
                boUserSucursal.ConnectionString = Me.ConnectionString
                Dim infos = boUserSucursal.GetUserSucursal("0=0")
                If infos.Count > 0 Then
                    CelulaSucursal = String.Format(" and ExpedidoEn in (select sucursal from {0} where AsignadoAUsuario='{1}' )", TablaSucursal, [GLOBAL].gUsuario.Login.Replace("'", "''"))
                End If
            End If
            'Validar si el Administrador tiene acceso a todas las sucursales/series
            Dim VaciaSerie As Boolean = False
            Dim TablaSerie As String = maestra.GetHeaderTableName("eFact_UserSerie")
            If String.IsNullOrEmpty(TablaSerie) = False Then
                Dim boUserSerie As New BusinessLayer.CLS_UserSerieBAL
                boUserSerie.ConnectionString = Me.ConnectionString
                Dim infos = boUserSerie.GetUserSerie("0=0")
                If infos.Count > 0 Then
                    VaciaSerie = True
                End If
            End If

            Dim DAO As New DataLayer.CLS_SerieDAO
            DAO.ConnectionString = Me.ConnectionString
            Dim Series As List(Of CLS_SerieInfo)
            If VaciaSerie Then
                Series = DAO.GetSeriesComprobantes(String.Format("us.AsignadoAUsuario='{0}'", [GLOBAL].gUsuario.Login.Replace("'", "''")))
            Else
                Series = DAO.GetSeriesComprobantes()
            End If

            Dim daoSerie As New CoreFoundation.eBook.DataLayer.Facturak.CLS_SerieDAL
            ' The PAG exclusion is the only per-book filter in this variant.
            Dim dtPag = daoSerie.GetSeriesPAG()

            Dim sql As String = String.Empty
            For Each Serie In Series
                If SkipSeriesId IsNot Nothing AndAlso SkipSeriesId.Count > 0 Then
                    Dim Skip As Boolean = False
                    For Each SkipId As Integer In SkipSeriesId
                        If Serie.Id = SkipId Then
                            Skip = True
                            Exit For
                        End If
                    Next
                    If Skip Then Continue For
                End If
                Dim rowsPAG = dtPag.Select(String.Format("BookId={0}", Serie.BookId))
                If rowsPAG.Length > 0 Then
                    'Saltar si es de PAG
                Else
                    Dim campos As String() = Nothing
                    Dim TablaEncabezado = maestra.GetHeaderTableName(Serie.BookId)
                    If String.IsNullOrEmpty(sql) = False Then sql &= String.Format("{0}UNION ALL{0}", vbCrLf)
                    campos = {TablaEncabezado, IIf(IsGenerated, "1", "0"), IIf(IsGenerated, ")", "or IsGenerated is null)"), "'" & Serie.Serie.Trim().Replace("'", "''") & "' as Serie", IIf(CamposExtra = "", "", String.Format(",{0}", CamposExtra)), CelulaSucursal}
                    ' With IsGenerated=True and no filters the tail reads
                    ' "where(num_doc>0)and(IsGenerated=1 )". The closing parenthesis comes from
                    ' slot {2}.
                    sql &= String.Format("select NUM_DOC,FHA_ALTA,USUARIO,ULTIMOUSR,RFC,RazonSocial,Municipio,Estado,ExpedidoEn,TOT_Importe,IVACalculado,TotalaPagar,NoControl,IsGenerated,CVE_BLOQ as BookId, Moneda,Paridad,Departamento, FolioNumber as Folio,{3},Observaciones2 as Huesped, Observaciones3 as Habitacion, NodeOrden as Referencia, Observaciones9{4} from {0} where(num_doc>0)and(IsGenerated={1} {2}{5}", campos)
                End If
            Next
            If String.IsNullOrEmpty(sql) Then Return Nothing
            Return ExecuteDatatable(sql, Nothing, Nothing)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Uses the unfiltered series list, so it ignores user assignments. A book shared by several
    ''' series appears once per series.
    ''' </summary>
    Public Function GetSeriesBookId() As List(Of Integer)
        Dim lista As New List(Of Integer)
        Try
            Dim Database As New DataLayer.CLS_SerieDAO
            Database.ConnectionString = Me.ConnectionString
            Dim Series = Database.GetSeriesComprobantes()
            For Each Serie In Series
                lista.Add(Serie.BookId)
            Next
            Return lista
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>True when the book exists and its header holds the operations' RFC and IsGenerated (a series created without a book, or on another book, has none).</summary>
    Public Function IsOperationsBook(ByVal BookId As Integer) As Boolean
        ' Resolves the header table through a new CLS_MAESTRA on this object's connection.
        Dim Tabla As String = New CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}.GetHeaderTableName(BookId)
        If String.IsNullOrEmpty(Tabla) Then Return False
        ' The always-false condition returns only the schema, so column names can be checked
        ' without reading any rows.
        Dim Columnas As DataColumnCollection = ExecuteDatatable(String.Format("select * from {0} where 1 = 0", Tabla), Nothing, Nothing).Columns
        Return Columnas.Contains("RFC") AndAlso Columnas.Contains("IsGenerated")
    End Function

    ''' <summary>
    ''' Inside this method the BookName parameter hides the shared BookName property.
    ''' </summary>
    Public Overridable Function CheckFields(ByVal BookName As String) As Integer
        Try

            ' Only active books (estatus 'A') match, and the name's quotes are doubled before it
            ' goes into the SQL.
            Dim sql As String = String.Format("select CVE_DOC from dbCONF_BLOQ where (des_bloq='{0}')and(estatus='A');", BookName.Replace("'", "''"))
            ' The scalar result is converted to Integer and then passed to the header and detail
            ' checks below.
            Dim BookId As Integer = ExecuteScalar(sql, Nothing, Nothing)

            'Revisar encabezados
            CheckFieldsHeader(BookName, BookId)

            'Revisar detalles
            CheckFieldsDetails(BookName, BookId)

        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
