Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.PROCNASA

Public Class CLS_AlmacenDAO
    Inherits CLS_BaseDataObject

    ''' <summary>
    ''' Book name for the warehouse configuration records. CLS_MAESTRA.GetHeaderTableName resolves
    ''' it to the physical header table, and InsertinBook and UpdateinBook receive it directly, so
    ''' changing it redirects every read and write in this class.
    ''' </summary>
    Public Const m_BookNamePrefix As String = "eFact_Almacen"
    ''' <summary>
    ''' Shared accessor that returns the same value as m_BookNamePrefix, for callers that need the
    ''' book name without an instance.
    ''' </summary>
    Public Shared ReadOnly Property BookName As String
        Get
            Return m_BookNamePrefix
        End Get
    End Property

    Private Const SucursalHelp As String = "AYUDA-eFactAlmacen"
    Private Const BindingSucursal As String = "Binding-eFactAlmacen"
    Public Const SubSetName As String = "SubSet-eFact_Almacen"

    Sub New()

    End Sub

    ''' <summary>
    ''' Reads every row with num_doc &gt; 0 and maps only the first one into a CLS_AlmacenInfo. It
    ''' returns Nothing when the table is Nothing or empty. The query sets no order, so the first
    ''' row is whichever one the server returns first.
    ''' </summary>
    Public Function GetAlmacenInfo() As CLS_AlmacenInfo
        Dim dt As DataTable
        Dim dr As DataRow
        Dim oInfo As CLS_AlmacenInfo = Nothing
        Try
            dt = Me.GetAlmacenInfoAsTable
            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                dr = dt.Rows(0)
                oInfo = New CLS_AlmacenInfo
                ' CInt throws on a DBNull num_doc, while the string columns below use
                ' DBNull.ToString, which yields an empty string. Any failure is rethrown with the
                ' method name prefixed to the message.
                oInfo.Id = CInt(dr("num_doc"))
                oInfo.Servidor = dr("Servidor").ToString
                oInfo.UsuarioConexion = dr("UsuarioConexion").ToString
                oInfo.Pass = dr("Pass").ToString
                oInfo.BaseDatos = dr("BaseDatos").ToString
                oInfo.Departamento = dr("Departamento").ToString
                oInfo.Documento = dr("Documento").ToString
                oInfo.IDAlmacen = dr("IDAlmacen").ToString
                oInfo.NombreAlmacen = dr("NombreAlmacen").ToString
                oInfo.SerieFactura = dr("SerieFactura").ToString

            End If

            Return oInfo
        Catch ex As Exception
            Throw New Exception(String.Format("CLS_AlmacenDAO.GetAlmacenInfo: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Same mapping as the parameterless overload, but filtro is appended verbatim after
    ''' "(num_doc&gt;0) and", so it must be a complete SQL boolean expression. For example,
    ''' "IDAlmacen = '01'" produces "select * from &lt;table&gt; where (num_doc&gt;0) and IDAlmacen
    ''' = '01'".
    ''' </summary>
    Public Function GetAlmacenInfo(filtro As String) As CLS_AlmacenInfo
        Dim dt As DataTable
        Dim dr As DataRow
        Dim oInfo As CLS_AlmacenInfo = Nothing
        Try
            dt = Me.GetAlmacenInfoAsTable(filtro)
            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                dr = dt.Rows(0)
                oInfo = New CLS_AlmacenInfo
                oInfo.Id = CInt(dr("num_doc"))
                oInfo.Servidor = dr("Servidor").ToString
                oInfo.UsuarioConexion = dr("UsuarioConexion").ToString
                oInfo.Pass = dr("Pass").ToString
                oInfo.BaseDatos = dr("BaseDatos").ToString
                oInfo.Departamento = dr("Departamento").ToString
                oInfo.Documento = dr("Documento").ToString
                oInfo.IDAlmacen = dr("IDAlmacen").ToString
                oInfo.NombreAlmacen = dr("NombreAlmacen").ToString
                oInfo.SerieFactura = dr("SerieFactura").ToString

            End If

            Return oInfo
        Catch ex As Exception
            Throw New Exception(String.Format("CLS_AlmacenDAO.GetAlmacenInfo: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Maps every row with num_doc &gt; 0 to a CLS_AlmacenInfo, in the order the table returns
    ''' them. It returns an empty list, never Nothing, when no rows come back.
    ''' </summary>
    Public Function GetAlmacenesInfo() As List(Of CLS_AlmacenInfo)
        Dim oInfo As CLS_AlmacenInfo
        Dim dt As DataTable
        Try
            Dim l_list As New List(Of CLS_AlmacenInfo)
            dt = Me.GetAlmacenInfoAsTable()
            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                For Each dr As DataRow In dt.Rows
                    oInfo = New CLS_AlmacenInfo
                    oInfo.Id = CInt(dr("num_doc"))
                    ' Each column falls back to "" on DBNull through IIf, which evaluates both
                    ' branches. The Object result is assigned to the String property through
                    ' late-bound conversion.
                    oInfo.Servidor = IIf(Not IsDBNull(dr("Servidor")), dr("Servidor"), "")
                    oInfo.UsuarioConexion = IIf(Not IsDBNull(dr("UsuarioConexion")), dr("UsuarioConexion"), "")
                    oInfo.Pass = IIf(Not IsDBNull(dr("Pass")), dr("Pass"), "")
                    oInfo.BaseDatos = IIf(Not IsDBNull(dr("BaseDatos")), dr("BaseDatos"), "")
                    oInfo.Departamento = IIf(Not IsDBNull(dr("Departamento")), dr("Departamento"), "")
                    oInfo.Documento = IIf(Not IsDBNull(dr("Documento")), dr("Documento"), "")
                    oInfo.IDAlmacen = IIf(Not IsDBNull(dr("IDAlmacen")), dr("IDAlmacen"), "")
                    oInfo.NombreAlmacen = IIf(Not IsDBNull(dr("NombreAlmacen")), dr("NombreAlmacen"), "")
                    oInfo.SerieFactura = IIf(Not IsDBNull(dr("SerieFactura")), dr("SerieFactura"), "")

                    l_list.Add(oInfo)
                Next
            End If

            Return l_list
        Catch ex As Exception
            Throw New Exception(String.Format("CLS_AlmacenDAO.GetAlmacenesInfo: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Runs against the caller's ConnString rather than this object's ConnectionString, and
    ''' resolves the "eProduct" book's header table through Functions.GetHeaderTableName. filtro
    ''' must be a complete SQL condition, because it is joined to the query with "and".
    ''' </summary>
    Public Function GetExistenciaArticulo(filtro As String, ConnString As String) As DataTable
        Dim query As String = ""
        Dim TableOfDocumentos As String = ""
        Dim Existencia As Double = 0
        Dim dtExistencia As New DataTable
        Try
            TableOfDocumentos = Functions.GetHeaderTableName("eProduct", ConnString)
            ' The result columns are unnamed, so callers read them by position: exis_teoru
            ' defaults to 0, AfectaExistencia defaults to 'S', and impuesto and ieps default to 0
            ' when NULL.
            query = $"select isnull(exis_teoru,0), isnull(AfectaExistencia,'S'), isnull(impuesto,0), isnull(ieps,0) from {TableOfDocumentos} where num_doc>0 and {filtro}"
            dtExistencia = DataAccess.SqlHelper.ExecuteDatatable(query, ConnString)
            Return dtExistencia
        Catch ex As Exception
            Throw New Exception(String.Format("CLS_AlmacenDAO.GetExistenciaArticulo: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Shared data source for GetAlmacenInfo and GetAlmacenesInfo; the num_doc &gt; 0 condition
    ''' limits the rows to those with positive document numbers.
    ''' </summary>
    Public Function GetAlmacenInfoAsTable() As DataTable
        Dim CMD_String As String
        Dim dt As DataTable

        Try
            Dim brl As New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
            Dim TableOfDocumentos As String
            TableOfDocumentos = brl.GetHeaderTableName(m_BookNamePrefix)

            CMD_String = String.Format("select * from {0} where (num_doc>0)", TableOfDocumentos)
            dt = DataAccess.SqlHelper.ExecuteDatatable(CMD_String, Me.ConnectionString)
            Return dt
        Catch ex As Exception
            Throw New Exception(String.Format("CLS_AlmacenDAO.GetAlmacenesAsTable: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Filtered variant used by GetAlmacenInfo(filtro). The condition is spliced in with
    ''' String.Format, so any quoting inside filtro is the caller's job.
    ''' </summary>
    Public Function GetAlmacenInfoAsTable(filtro As String) As DataTable
        Dim CMD_String As String
        Dim dt As DataTable

        Try
            Dim brl As New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
            Dim TableOfDocumentos As String
            TableOfDocumentos = brl.GetHeaderTableName(m_BookNamePrefix)

            CMD_String = String.Format("select * from {0} where (num_doc>0) and {1}", TableOfDocumentos, filtro)
            dt = DataAccess.SqlHelper.ExecuteDatatable(CMD_String, Me.ConnectionString)
            Return dt
        Catch ex As Exception
            Throw New Exception(String.Format("CLS_AlmacenDAO.GetAlmacenesAsTable: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Delegates to the inherited GetHeaderTableSchema, passing this class's book name.
    ''' </summary>
    Public Function GetAlmacenTableSchema() As DataTable
        Return GetHeaderTableSchema(m_BookNamePrefix)
    End Function

    ''' <summary>
    ''' Counts the rows of INV_DocumentoGeneralENC that match filtro on the given connection; a
    ''' result above 0 means at least one match. There is no Try block, so database errors reach the
    ''' caller unwrapped.
    ''' </summary>
    Public Function IsFacturaProcesada(filtro As String, ConnString As String) As Integer
        Dim queryCount As String = $"Select count(*) from INV_DocumentoGeneralENC where {filtro} "
        Return DataAccess.SqlHelper.ExecuteScalar(queryCount, ConnString)
    End Function

    ''' <summary>
    ''' Returns the num_doc of one positive-numbered row, or 0 when the scalar is Nothing,
    ''' non-numeric or not above 0. For example, a scalar of 7 returns 7, and an empty table returns
    ''' 0.
    ''' </summary>
    Public Function GetDocumentNumber() As Integer
        Dim brl As New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
        Dim TableOfDocumentos As String = brl.GetHeaderTableName(m_BookNamePrefix)
        Dim CMD_String As String = $"select top 1 num_doc from {TableOfDocumentos} where num_Doc > 0;"
        Dim vNumDoc As Object = DataAccess.SqlHelper.ExecuteScalar(CMD_String, Me.ConnectionString)
        Dim DocRet As Integer

        If vNumDoc IsNot Nothing AndAlso IsNumeric(vNumDoc) AndAlso CInt(vNumDoc) > 0 Then
            DocRet = vNumDoc
        Else
            Return 0
        End If

        Return DocRet
    End Function

    ''' <summary>
    ''' Packs the nine string fields into CLS_FieldValues in column order and hands them to
    ''' InsertinBook under this book name. Id is not sent, and the return value is passed through
    ''' unchanged.
    ''' </summary>
    Public Function Insert(AlmacenInfo As CLS_AlmacenInfo) As Integer
        Dim l_prevlist As New List(Of CLS_FieldValues)
        Try
            With AlmacenInfo
                l_prevlist.Add(New CLS_FieldValues("Servidor", .Servidor, eBOOK.DataLayer.ModEnums.FieldType.String))
                l_prevlist.Add(New CLS_FieldValues("UsuarioConexion", .UsuarioConexion, eBOOK.DataLayer.ModEnums.FieldType.String))
                l_prevlist.Add(New CLS_FieldValues("Pass", .Pass, eBOOK.DataLayer.ModEnums.FieldType.String))
                l_prevlist.Add(New CLS_FieldValues("BaseDatos", .BaseDatos, eBOOK.DataLayer.ModEnums.FieldType.String))
                l_prevlist.Add(New CLS_FieldValues("Departamento", .Departamento, eBOOK.DataLayer.ModEnums.FieldType.String))
                l_prevlist.Add(New CLS_FieldValues("Documento", .Documento, eBOOK.DataLayer.ModEnums.FieldType.String))
                l_prevlist.Add(New CLS_FieldValues("IDAlmacen", .IDAlmacen, eBOOK.DataLayer.ModEnums.FieldType.String))
                l_prevlist.Add(New CLS_FieldValues("NombreAlmacen", .NombreAlmacen, eBOOK.DataLayer.ModEnums.FieldType.String))
                l_prevlist.Add(New CLS_FieldValues("SerieFactura", .SerieFactura, eBOOK.DataLayer.ModEnums.FieldType.String))

            End With

            Return eBOOK.DataLayer.Functions.InsertinBook(m_BookNamePrefix, l_prevlist, Nothing)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

    ''' <summary>
    ''' Sends the same nine fields as Insert, with AlmacenInfo.Id identifying the row to update, so
    ''' Id must come from a prior read such as GetAlmacenInfo.
    ''' </summary>
    Public Function Update(AlmacenInfo As CLS_AlmacenInfo) As Integer
        Dim l_prevlist As New List(Of CLS_FieldValues)
        Try
            With AlmacenInfo
                l_prevlist.Add(New CLS_FieldValues("Servidor", .Servidor, eBOOK.DataLayer.ModEnums.FieldType.String))
                l_prevlist.Add(New CLS_FieldValues("UsuarioConexion", .UsuarioConexion, eBOOK.DataLayer.ModEnums.FieldType.String))
                l_prevlist.Add(New CLS_FieldValues("Pass", .Pass, eBOOK.DataLayer.ModEnums.FieldType.String))
                l_prevlist.Add(New CLS_FieldValues("BaseDatos", .BaseDatos, eBOOK.DataLayer.ModEnums.FieldType.String))
                l_prevlist.Add(New CLS_FieldValues("Departamento", .Departamento, eBOOK.DataLayer.ModEnums.FieldType.String))
                l_prevlist.Add(New CLS_FieldValues("Documento", .Documento, eBOOK.DataLayer.ModEnums.FieldType.String))
                l_prevlist.Add(New CLS_FieldValues("IDAlmacen", .IDAlmacen, eBOOK.DataLayer.ModEnums.FieldType.String))
                l_prevlist.Add(New CLS_FieldValues("NombreAlmacen", .NombreAlmacen, eBOOK.DataLayer.ModEnums.FieldType.String))
                l_prevlist.Add(New CLS_FieldValues("SerieFactura", .SerieFactura, eBOOK.DataLayer.ModEnums.FieldType.String))

            End With

            Return eBOOK.DataLayer.Functions.UpdateinBook(m_BookNamePrefix, l_prevlist, Nothing, AlmacenInfo.Id)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

End Class
