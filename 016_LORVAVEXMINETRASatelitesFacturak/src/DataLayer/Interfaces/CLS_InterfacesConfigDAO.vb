Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Interfaces

Namespace DataLayer.Interfaces

    ''' <summary>Configuración de la interfaz OnQ (libro GalbedexOnQCfg: encabezado con las opciones, detalle con los conceptos).</summary>
    Public Class CLS_GalbedexOnQDAO

        ''' <summary>
        ''' Starts as the system connection string at construction. All lookups in this class use
        ''' it.
        ''' </summary>
        Public Property ConnectionString As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString

        ''' <summary>
        ''' Returns what FirstDocument gives for the OnQ book. The details property filters detail
        ''' rows by this value.
        ''' </summary>
        Public Function GetDocumentId() As Integer
            Return FirstDocument(ConnectionString, BusinessLayer.Interfaces.CLS_GalbedexOnQBAL.BookName)
        End Function

        ''' <summary>Los conceptos del documento de configuración (ClaveProducto, Descripcion, TipoCuenta).</summary>
        Public ReadOnly Property GalbedexOnQConfigurationDetailsTable As DataTable
            Get
                ' A missing detail table gives an empty DataTable instead of an error.
                Dim table As String = DetailTableName(ConnectionString, BusinessLayer.Interfaces.CLS_GalbedexOnQBAL.BookName)
                If String.IsNullOrEmpty(table) Then Return New DataTable()
                ' GetDocumentId runs on every read of this property, so each access costs two
                ' queries.
                Return QueryTable(ConnectionString, String.Format("select * from {0} where NUM_DOC = @p0", table), GetDocumentId())
            End Get
        End Property

        Public Function GalbedexOnQConfiguration() As CLS_GalbedexOnQInfo
            ' Only the first document row of the book is used. If there is none, the method
            ' throws.
            Dim row As DataRow = FirstDocumentRow(ConnectionString, BusinessLayer.Interfaces.CLS_GalbedexOnQBAL.BookName)
            If row Is Nothing Then Throw New Exception("No existe la configuración de la interfaz OnQ.")
            ' Every optional column goes through Column with an If default, so Nothing becomes ""
            ' or 0. Numbers go through Val, so "16.5" gives 16.5 and "abc" gives 0. Flags are True
            ' for any nonzero number. TipoCuenta goes through Val before CStr, so "02" is stored
            ' as "2".
            Dim info As New CLS_GalbedexOnQInfo With {
                .Id = CInt(row("NUM_DOC")),
                .DirectorioDeEntrada = CStr(If(Column(row, "DirectorioDeEntrada"), "")),
                .ISH = CDec(Val(If(Column(row, "ISHPorcentaje"), 0))),
                .PreFactPorUser = Val(If(Column(row, "PreFactPorUser"), 0)) <> 0,
                .Serie = CStr(If(Column(row, "Serie"), "")),
                .TipoInterfaz = CInt(Val(If(Column(row, "TipoInterfaz"), 0))),
                .FacturaMasDeUnaRazonSocial = Val(If(Column(row, "FacturaMasDeUnaRazon"), 0)) <> 0,
                .TipoBusqueda = CInt(Val(If(Column(row, "TipoBusqueda"), 0))),
                .RFCPublicoGral = CStr(If(Column(row, "RFCPublicoGral"), "")),
                .SeriePublicoGral = CStr(If(Column(row, "SeriePublicoGral"), "")),
                .SerieCXC = CStr(If(Column(row, "SerieCXC"), "")),
                .SerieBoletos = CStr(If(Column(row, "SerieBoletos"), "")),
                .ImprimirFactura = CInt(Val(If(Column(row, "ImprimirFactura"), 0))),
                .AgruparDetalle = CInt(Val(If(Column(row, "AgruparDetalle"), 0))),
                .EditarDetalle = CInt(Val(If(Column(row, "EditarDetalle"), 0))),
                .TipoCuenta = CStr(Val(If(Column(row, "TipoCuenta"), 0)))}
            ' IVA and DirectorioDeSalida are Shared members of CLS_GalbedexOnQInfo. Each call
            ' overwrites them for the whole process, not only for the returned object.
            CLS_GalbedexOnQInfo.IVA = CDec(Val(If(Column(row, "IVAPorcentaje"), 0)))
            CLS_GalbedexOnQInfo.DirectorioDeSalida = CStr(If(Column(row, "DirectorioDeSalida"), ""))
            Return info
        End Function

        ''' <summary>La clave del método de pago de descripción dada (catálogo eFact_MetodoPago); la descripción si no está.</summary>
        Public Function GetClaveMetododePago(ByVal DescMetodoPago As String) As String
            Dim table As String = HeaderTableName(ConnectionString, CLS_CatalogosDAO.m_BookNamePrefixMetodoPago)
            ' Without the catalog table, the input description comes back unchanged and serves as
            ' the key.
            If String.IsNullOrEmpty(table) Then Return DescMetodoPago
            ' Nothing is sent as "", and the description is trimmed before it is compared with
            ' Descripcion.
            Dim rows As DataTable = QueryTable(ConnectionString, String.Format("select * from {0} where NUM_DOC > 0 and Descripcion = @p0", table), If(DescMetodoPago, "").Trim())
            ' When there is no match or no Clave column, the original untrimmed description is
            ' returned. For example, "Efectivo " not found returns "Efectivo ".
            If rows.Rows.Count = 0 OrElse Not rows.Columns.Contains("Clave") Then Return DescMetodoPago
            ' If several rows match, the first one returned wins, and its Clave is trimmed.
            Return rows.Rows(0)("Clave").ToString().Trim()
        End Function

    End Class

End Namespace

Namespace DataLayer

    ''' <summary>Configuración de la interfaz de documentos XML de Navision (libro NavisionCfg).</summary>
    Public Class CLS_XMLNavisionDAO

        ''' <summary>
        ''' Starts as the system connection string at construction.
        ''' </summary>
        Public Property ConnectionString As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString

        Public ReadOnly Property GetDocumentId As Integer
            Get
                ' This is a property, but each read queries the database again.
                Return FirstDocument(ConnectionString, BusinessLayer.Interfaces.CLS_XMLNavisionBAL.BookName)
            End Get
        End Property

        Public ReadOnly Property NavisionConfiguration As CLS_XMLNavisionInfo
            Get
                Dim row As DataRow = FirstDocumentRow(ConnectionString, BusinessLayer.Interfaces.CLS_XMLNavisionBAL.BookName)
                ' Throws when the Navision book has no document row.
                If row Is Nothing Then Throw New Exception("No existe la configuración de la interfaz de Navision.")
                ' Optional columns default to "" or 0. SucursalId goes through Val, so "3" gives 3
                ' and a missing value gives 0. The directories are read from the columns
                ' DirectorioDeEntrada and DirectorioDeSalida.
                Return New CLS_XMLNavisionInfo With {
                    .Id = CInt(row("NUM_DOC")),
                    .Sucursal = CInt(Val(If(Column(row, "SucursalId"), 0))),
                    .Serie = CStr(If(Column(row, "Serie"), "")),
                    .CondicionesPago = CStr(If(Column(row, "CondicionesPago"), "")),
                    .FormaPago = CStr(If(Column(row, "FormaPago"), "")),
                    .MetodoPago = CStr(If(Column(row, "MetodoPago"), "")),
                    .DirectorioEntrada = CStr(If(Column(row, "DirectorioDeEntrada"), "")),
                    .DirectorioSalida = CStr(If(Column(row, "DirectorioDeSalida"), ""))}
            End Get
        End Property

    End Class

    ''' <summary>Configuración de la interfaz Brarara (libro InterfaseBrararaCfg).</summary>
    Public Class CLS_InterfaseBrararaDAO

        Public Property ConnectionString As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString

        Public ReadOnly Property GetDocumentId As Integer
            Get
                ' Only the first document Id of the Brarara book is exposed, and each read queries
                ' the database.
                Return FirstDocument(ConnectionString, BusinessLayer.Interfaces.CLS_InterfaseBrararaBAL.BookName)
            End Get
        End Property

    End Class

    ''' <summary>Tipos de addenda (libro efact_AddendaType: code, description).</summary>
    Public Class CLS_AddendaTypeDAO

        Public Property ConnectionString As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString

        Private Function Table() As String
            ' The table is resolved on each call, and Read treats an empty name as the book being
            ' absent.
            Return HeaderTableName(ConnectionString, BusinessLayer.CLS_AddendaTypeBAL.BookName)
        End Function

        ''' <summary>
        ''' Where is appended right after "NUM_DOC &gt; 0", so it must be empty or start with "
        ''' and". code and description are trimmed on read, and missing columns give "".
        ''' </summary>
        Private Function Read(ByVal Where As String, ByVal ParamArray Values As Object()) As List(Of EntityObjects.CLS_AddendaTypeInfo)
            Dim result As New List(Of EntityObjects.CLS_AddendaTypeInfo)
            Dim name As String = Table()
            If String.IsNullOrEmpty(name) Then Return result
            For Each row As DataRow In QueryTable(ConnectionString, String.Format("select * from {0} where NUM_DOC > 0{1}", name, Where), Values).Rows
                result.Add(New EntityObjects.CLS_AddendaTypeInfo With {.Id = CInt(row("NUM_DOC")), .Code = CStr(If(Column(row, "code"), "")).Trim(), .Description = CStr(If(Column(row, "description"), "")).Trim()})
            Next
            Return result
        End Function

        Public Function GetEntityObject(ByVal Id As Integer) As EntityObjects.CLS_AddendaTypeInfo
            ' FirstOrDefault returns Nothing when no row matches.
            Return Read(" and NUM_DOC = @p0", Id).FirstOrDefault()
        End Function

        Public Function GetEntityObject(ByVal Code As String) As EntityObjects.CLS_AddendaTypeInfo
            ' Here the code is compared in SQL against the stored value. FindBy instead compares
            ' trimmed values in memory and ignores case.
            Return Read(" and code = @p0", Code).FirstOrDefault()
        End Function

        Public Function FindBy(ByVal Info As EntityObjects.CLS_AddendaTypeInfo) As List(Of EntityObjects.CLS_AddendaTypeInfo)
            ' With Nothing, every addenda type is returned.
            If Info Is Nothing Then Return Read("")
            ' All types are read and then filtered in memory. An Id of 0 or less and an empty Code
            ' each act as a wildcard. With Id 0 and Code "abc", every type whose trimmed code
            ' equals "ABC" in any case is returned.
            Return Read("").Where(Function(t) (Info.Id <= 0 OrElse t.Id = Info.Id) AndAlso (String.IsNullOrEmpty(Info.Code) OrElse String.Equals(t.Code, Info.Code, StringComparison.OrdinalIgnoreCase))).ToList()
        End Function

        ''' <summary>Da de alta el tipo de addenda; devuelve su Id.</summary>
        Public Function Insert(ByVal Info As EntityObjects.CLS_AddendaTypeInfo) As Integer
            Dim name As String = Table()
            ' Returns 0 without inserting when the book is absent, whereas CLS_SerieDAO.Save
            ' throws.
            If String.IsNullOrEmpty(name) Then Return 0
            ' The Id is max(NUM_DOC) plus 1, which is 1 for an empty table. It is written into
            ' Info before the insert runs.
            Info.Id = CInt(Scalar(ConnectionString, String.Format("select isnull(max(NUM_DOC), 0) + 1 from {0}", name)))
            ' @p3, the login, fills both USUARIO and ULTIMOUSR. Code and description are stored as
            ' given, without trimming.
            Execute(ConnectionString, String.Format("insert into {0} (NUM_DOC, code, description, USUARIO, ULTIMOUSR, FHA_ALTA) values (@p0, @p1, @p2, @p3, @p3, getdate())", name),
                    Info.Id, Info.Code, Info.Description, LORVAVEX.PROCNASA.[GLOBAL].gUsuario.Login)
            Return Info.Id
        End Function

    End Class

End Namespace
