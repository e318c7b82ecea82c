' Reads and maintains branch ("sucursal") records held in the header table of the book named by
' m_BookNamePrefix, resolving the physical table name through CLS_MAESTRA.GetHeaderTableName
' whenever a query needs it. GetSucursal, GetSucursales and GetDocumentNumber query that table
' directly, treating only rows with num_doc above zero as records. CheckFields extends the book:
' it registers template entries for the expected fields and adds any missing columns with one
' ALTER TABLE statement. The help methods register three-column search dialogs over the same
' table, and GetSucursalByUserHelp calls GetFilterByUser first so the help entry it inserts
' carries a per-user filter id.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.PROCNASA.DataAccess

''' <summary>
''' The class declares no instance fields. ConnectionString and CheckFieldinTemplate are used
''' unqualified, and methods copy ConnectionString into the CLS_MAESTRA and CLS_Conf_Bloq objects
''' they create, so one call does not depend on another having run first.
''' </summary>
Public Class CLS_SucursalDAO
    Inherits CLS_BaseDataObject
    ''' <summary>
    ''' Book name used to resolve the header table and schema, to find the book's cve_doc in
    ''' dbconf_bloq, and to look up the book id and template; BookName returns this same value.
    ''' </summary>
    Public Const m_BookNamePrefix As String = "eFact_Sucursales"

    ''' <summary>
    ''' Description key of the shared branch help entry; GetSucursalByUserHelp appends "-" plus the
    ''' user name to keep one entry per user.
    ''' </summary>
    Private Const SucursalHelp As String = "AYUDA-eFactSucursal"
    Private Const BindingSucursal As String = "Binding-eFactSucursal"

    Public Shared ReadOnly Property BookName As String
        Get
            Return m_BookNamePrefix
        End Get
    End Property


    ''' <summary>
    ''' Builds a single CLS_SurcursalInfo from the header-table row whose num_doc equals SucursalId,
    ''' or returns Nothing when no such row exists.
    ''' </summary>
    Public Function [GetSucursal](ByVal SucursalId As Integer) As CLS_SurcursalInfo
        Try

            Dim oSucursal As CLS_SurcursalInfo = Nothing
            Dim strSql As String
            Dim oTable As DataTable
            Dim oRow As DataRow

            Dim oMaestra As New CLS_MAESTRA()

            With oMaestra
                .ConnectionString = ConnectionString
            End With

            Dim HeaderTable As String = oMaestra.GetHeaderTableName(m_BookNamePrefix)
            ' The num_doc>0 condition means an id of zero or below never matches, so
            ' GetSucursal(0) returns Nothing even if a row with num_doc 0 is stored.
            strSql = String.Format("select * from {0} where (num_doc>0)and(num_doc={1})", HeaderTable, SucursalId.ToString())
            oTable = SqlHelper.ExecuteDatatable(strSql, ConnectionString)
            ' A null or empty result leaves oSucursal as Nothing, which is what the caller
            ' receives; callers must test for it before reading properties.
            If ((Not oTable Is Nothing) AndAlso (oTable.Rows.Count > 0)) Then

                ' Only the first returned row is mapped; any further rows with the same num_doc
                ' are ignored.
                oRow = oTable.Rows(0)

                oSucursal = New CLS_SurcursalInfo : With oSucursal
                    ' CInt cannot meet DBNull here because the where clause already requires
                    ' num_doc to be a positive value.
                    .Id = CInt(oRow("num_doc"))
                    ' IIf evaluates both branches and returns Object, which is then converted to
                    ' the property type; a DBNull column becomes "", so a row with a null Nombre
                    ' yields Nombre = "" rather than an exception.
                    .Nombre = IIf(Not IsDBNull(oRow("Nombre")), oRow("Nombre"), "")
                    .Rfc = IIf(Not IsDBNull(oRow("Rfc")), oRow("Rfc"), "")
                    .Calle = IIf(Not IsDBNull(oRow("Calle")), oRow("Calle"), "")
                    .NoExterior = IIf(Not IsDBNull(oRow("NoExterior")), oRow("NoExterior"), "")
                    .NoInterior = IIf(Not IsDBNull(oRow("NoInterior")), oRow("NoInterior"), "")
                    .Colonia = IIf(Not IsDBNull(oRow("Colonia")), oRow("Colonia"), "")
                    .Referencia = IIf(Not IsDBNull(oRow("Referencia")), oRow("Referencia"), "")
                    .Localidad = IIf(Not IsDBNull(oRow("Localidad")), oRow("Localidad"), "")
                    .Municipio = IIf(Not IsDBNull(oRow("Municipio")), oRow("Municipio"), "")
                    .Estado = IIf(Not IsDBNull(oRow("Estado")), oRow("Estado"), "")
                    .Pais = IIf(Not IsDBNull(oRow("Pais")), oRow("Pais"), "")
                    .CodigoPostal = IIf(Not IsDBNull(oRow("CodigoPostal")), oRow("CodigoPostal"), "")
                    .Telefono = IIf(Not IsDBNull(oRow("Telefono")), oRow("Telefono"), "")
                    .LugarExpedicion = IIf(Not IsDBNull(oRow("LugarExpedicion")), oRow("LugarExpedicion"), "")
                End With

            End If
            Return oSucursal

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Maps every row returned by GetSucursalesTable into a CLS_SurcursalInfo, using the same
    ''' column-to-property mapping and DBNull-to-empty-string rule as GetSucursal.
    ''' </summary>
    Public Function [GetSucursales]() As List(Of CLS_SurcursalInfo)
        Try
            Dim oList As New List(Of CLS_SurcursalInfo)
            Dim oObject As CLS_SurcursalInfo
            Dim oTable As DataTable

            oTable = GetSucursalesTable()

            ' When the table is Nothing or has no rows, the method returns an empty list, not
            ' Nothing, so callers can iterate the result directly.
            If ((Not oTable Is Nothing) AndAlso (oTable.Rows.Count > 0)) Then

                For Each oRow As DataRow In oTable.Rows
                    oObject = New CLS_SurcursalInfo : With oObject
                        .Id = CInt(oRow("num_doc"))
                        .Nombre = IIf(Not IsDBNull(oRow("Nombre")), oRow("Nombre"), "")
                        .Rfc = IIf(Not IsDBNull(oRow("Rfc")), oRow("Rfc"), "")
                        .Calle = IIf(Not IsDBNull(oRow("Calle")), oRow("Calle"), "")
                        .NoExterior = IIf(Not IsDBNull(oRow("NoExterior")), oRow("NoExterior"), "")
                        .NoInterior = IIf(Not IsDBNull(oRow("NoInterior")), oRow("NoInterior"), "")
                        .Colonia = IIf(Not IsDBNull(oRow("Colonia")), oRow("Colonia"), "")
                        .Referencia = IIf(Not IsDBNull(oRow("Referencia")), oRow("Referencia"), "")
                        .Localidad = IIf(Not IsDBNull(oRow("Localidad")), oRow("Localidad"), "")
                        .Municipio = IIf(Not IsDBNull(oRow("Municipio")), oRow("Municipio"), "")
                        .Estado = IIf(Not IsDBNull(oRow("Estado")), oRow("Estado"), "")
                        .Pais = IIf(Not IsDBNull(oRow("Pais")), oRow("Pais"), "")
                        .CodigoPostal = IIf(Not IsDBNull(oRow("CodigoPostal")), oRow("CodigoPostal"), "")
                        .Telefono = IIf(Not IsDBNull(oRow("Telefono")), oRow("Telefono"), "")
                        .LugarExpedicion = IIf(Not IsDBNull(oRow("LugarExpedicion")), oRow("LugarExpedicion"), "")
                    End With

                    ' Rows are added in the order the query returns them; the SQL has no ORDER BY.
                    oList.Add(oObject)

                Next

            End If
            Return oList

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns every header-table row with num_doc above zero as a raw DataTable; GetSucursales is
    ''' built on top of it.
    ''' </summary>
    Public Function GetSucursalesTable() As DataTable
        Try
            Dim strSql As String
            Dim oMaestra As New CLS_MAESTRA()

            With oMaestra
                .ConnectionString = ConnectionString
            End With

            Dim HeaderTable As String = oMaestra.GetHeaderTableName(m_BookNamePrefix)
            strSql = String.Format("select * from {0} where (num_doc>0)", HeaderTable)
            Dim oTable = SqlHelper.ExecuteDatatable(strSql, ConnectionString)

            Return oTable


        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Brings the branch book up to the expected layout: for each of thirteen fields it checks the
    ''' live table schema for the column and the template for an entry, then issues one ALTER TABLE
    ''' adding all missing columns together.
    ''' </summary>
    Public Function CheckFields() As Integer
        Dim res As Integer
        Dim oBase As Object = New CLS_BaseDataObject
        Try

            oBase = New CLS_BaseDataObject()

            Dim strSql As String
            Dim oTableSchema As DataTable = MOD_Funciones.GetHeaderTableSchema(m_BookNamePrefix)

            Dim sNewFields As String
            Dim sFName As String
            Dim sFDataType As String
            Dim sFDocumentation As String

            Dim iCounter As Integer
            Dim iRes As Integer
            Dim iCve_Doc As Integer
            Dim iGroup As Integer

            Dim oFieldGrl As CLS_DOC_GRL01

            Dim oHeaderTemplate As CLS_DOC_GRL01
            Dim oHeaderTemplates() As CLS_DOC_GRL01

            ' Looks up the active (estatus 'A') book definition by its name; its cve_doc ties the
            ' template entries created below to this book.
            strSql = String.Format("select cve_doc from dbconf_bloq where des_bloq = '{0}' and estatus = 'A';", m_BookNamePrefix)
            iCve_Doc = oBase.ExecuteScalar(strSql)

            ' Accumulates column definitions for columns absent from the schema, comma-separated;
            ' if only RFC and Calle are missing it ends as "[RFC] varchar(20), [Calle]
            ' varchar(80)".
            sNewFields = ""

            ' Nothing is checked or altered unless the schema was read with at least one column
            ' and a positive cve_doc was found.
            If (Not oTableSchema Is Nothing) AndAlso (oTableSchema.Columns.Count > 0) AndAlso (iCve_Doc > 0) Then

                ' iCounter is the field's position in the template; it starts at 0 for Nombre and
                ' is raised before each later field, ending at 12 for LugarExpedicion.
                iCounter = 0

                sFName = "Nombre"
                sFDataType = String.Format("[{0}] varchar (40)", sFName)
                sFDocumentation = "Nombre o descripción de la sucursal."
                ' The IIf only decides whether a ", " separator is needed, so the first missing
                ' column is not preceded by a comma.
                If Not oTableSchema.Columns.Contains(sFName) Then sNewFields = sNewFields & IIf(sNewFields.Trim() = "", sFDataType, ", " & sFDataType)

                oFieldGrl = New CLS_DOC_GRL01 With {
                        .Nombre = sFName,
                        .Cve_Doc = iCve_Doc
                    }

                ' Searches existing template entries by field name and cve_doc so a rerun does not
                ' insert a second Nombre entry.
                oHeaderTemplates = CLS_DOC_GRL01.SimpleHelp_FindBy(oFieldGrl)

                If (oHeaderTemplates Is Nothing) OrElse (oHeaderTemplates.Length = 0) Then

                    ' Nombre is placed at position 0, so Coord_Y = 0 * 20 = 0 and Idx_Tab = 0 * 4
                    ' = 0; its Longitud of 40 matches the varchar(40) column added above.
                    oHeaderTemplate = New CLS_DOC_GRL01 With
                        {.CmpBase = "1",
                        .Coord_Y = iCounter * 20,
                        .Cve_Doc = iCve_Doc,
                        .Dato_Gen = sFName,
                        .Documentacion = sFDocumentation,
                        .Idx_Tab = iCounter * 4,
                        .Longitud = 40,
                        .Nombre = sFName,
                        .O_Dato = "1",
                        .Plantilla = iCve_Doc,
                        .Tipo_Sec = "E",
                        .Width = 112,
                        .C_Dato = 0
                    }

                    ' The insert result is stored in iRes but not used further.
                    iRes = oHeaderTemplate.Insert()

                End If

                iGroup = 0

                iCounter += 1
                sFName = "RFC"
                sFDataType = String.Format("[{0}] varchar(20)", sFName)
                sFDocumentation = "RFC."
                If Not oTableSchema.Columns.Contains(sFName) Then sNewFields = sNewFields & IIf(sNewFields.Trim() = "", sFDataType, ", " & sFDataType)
                ' The remaining fields go through CheckFieldinTemplate with the same position
                ' counter; the length argument matches each column's varchar size, as 20 for
                ' varchar(20) here.
                CheckFieldinTemplate(iCounter, FieldType.Texto, sFName, sFName, iCve_Doc, sFDocumentation, 20, 112, True, iGroup, "0")

                iCounter += 1
                sFName = "Calle"
                sFDataType = String.Format("[{0}] varchar(80)", sFName)
                sFDocumentation = ""
                If Not oTableSchema.Columns.Contains(sFName) Then sNewFields = sNewFields & IIf(sNewFields.Trim() = "", sFDataType, ", " & sFDataType)
                CheckFieldinTemplate(iCounter, FieldType.Texto, sFName, sFName, iCve_Doc, sFDocumentation, 80, 400, True, 0, "0")

                iCounter += 1
                sFName = "NoExterior"
                sFDataType = String.Format("[{0}] varchar(30)", sFName)
                sFDocumentation = ""
                If Not oTableSchema.Columns.Contains(sFName) Then sNewFields = sNewFields & IIf(sNewFields.Trim() = "", sFDataType, ", " & sFDataType)
                ' NoExterior is registered with the shorter overload that takes no separate
                ' description field, width or flag arguments.
                CheckFieldinTemplate(iCounter, FieldType.Texto, sFName, iCve_Doc, sFDocumentation, 30)

                iCounter += 1
                sFName = "NoInterior"
                sFDataType = String.Format("[{0}] varchar(30)", sFName)
                sFDocumentation = ""
                If Not oTableSchema.Columns.Contains(sFName) Then sNewFields = sNewFields & IIf(sNewFields.Trim() = "", sFDataType, ", " & sFDataType)
                CheckFieldinTemplate(iCounter, FieldType.Texto, sFName, sFName, iCve_Doc, sFDocumentation, 30, 112, False, 0, "0")

                iCounter += 1
                sFName = "Referencia"
                sFDataType = String.Format("[{0}] varchar(60)", sFName)
                sFDocumentation = ""
                If Not oTableSchema.Columns.Contains(sFName) Then sNewFields = sNewFields & IIf(sNewFields.Trim() = "", sFDataType, ", " & sFDataType)
                CheckFieldinTemplate(iCounter, FieldType.Texto, sFName, sFName, iCve_Doc, sFDocumentation, 60, 400, False, 0, "0")

                iCounter += 1
                sFName = "Colonia"
                sFDataType = String.Format("[{0}] varchar(80)", sFName)
                sFDocumentation = ""
                If Not oTableSchema.Columns.Contains(sFName) Then sNewFields = sNewFields & IIf(sNewFields.Trim() = "", sFDataType, ", " & sFDataType)
                CheckFieldinTemplate(iCounter, FieldType.Texto, sFName, sFName, iCve_Doc, sFDocumentation, 80, 400, True, 0, "0")

                iCounter += 1
                sFName = "Localidad"
                sFDataType = String.Format("[{0}] varchar(60)", sFName)
                sFDocumentation = ""
                If Not oTableSchema.Columns.Contains(sFName) Then sNewFields = sNewFields & IIf(sNewFields.Trim() = "", sFDataType, ", " & sFDataType)
                CheckFieldinTemplate(iCounter, FieldType.Texto, sFName, sFName, iCve_Doc, sFDocumentation, 60, 200, False, 0, "0")

                iCounter += 1
                sFName = "Municipio"
                sFDataType = String.Format("[{0}] varchar(60)", sFName)
                sFDocumentation = ""
                If Not oTableSchema.Columns.Contains(sFName) Then sNewFields = sNewFields & IIf(sNewFields.Trim() = "", sFDataType, ", " & sFDataType)
                CheckFieldinTemplate(iCounter, FieldType.Texto, sFName, sFName, iCve_Doc, sFDocumentation, 60, 200, True, 0, "0")

                iCounter += 1
                sFName = "Estado"
                sFDataType = String.Format("[{0}] varchar(60)", sFName)
                sFDocumentation = ""
                If Not oTableSchema.Columns.Contains(sFName) Then sNewFields = sNewFields & IIf(sNewFields.Trim() = "", sFDataType, ", " & sFDataType)
                CheckFieldinTemplate(iCounter, FieldType.Texto, sFName, sFName, iCve_Doc, sFDocumentation, 60, 200, True, 0, "0")

                iCounter += 1
                sFName = "Pais"
                sFDataType = String.Format("[{0}] varchar(60)", sFName)
                sFDocumentation = ""
                If Not oTableSchema.Columns.Contains(sFName) Then sNewFields = sNewFields & IIf(sNewFields.Trim() = "", sFDataType, ", " & sFDataType)
                CheckFieldinTemplate(iCounter, FieldType.Texto, sFName, sFName, iCve_Doc, sFDocumentation, 60, 200, True, 0, "0")

                iCounter += 1
                sFName = "CodigoPostal"
                sFDataType = String.Format("[{0}] varchar(10)", sFName)
                sFDocumentation = ""
                If Not oTableSchema.Columns.Contains(sFName) Then sNewFields = sNewFields & IIf(sNewFields.Trim() = "", sFDataType, ", " & sFDataType)
                CheckFieldinTemplate(iCounter, FieldType.Texto, sFName, sFName, iCve_Doc, sFDocumentation, 10, 112, True, 0, "0")

                iCounter += 1
                sFName = "Telefono"
                sFDataType = String.Format("[{0}] varchar(20)", sFName)
                sFDocumentation = ""
                If Not oTableSchema.Columns.Contains(sFName) Then sNewFields = sNewFields & IIf(sNewFields.Trim() = "", sFDataType, ", " & sFDataType)
                CheckFieldinTemplate(iCounter, FieldType.Texto, sFName, sFName, iCve_Doc, sFDocumentation, 20, 112, False, 0, "0")

                iCounter += 1
                sFName = "LugarExpedicion"
                sFDataType = String.Format("[{0}] nvarchar(1000)", sFName)
                sFDocumentation = ""
                If Not oTableSchema.Columns.Contains(sFName) Then sNewFields = sNewFields & IIf(sNewFields.Trim() = "", sFDataType, ", " & sFDataType)
                ' LugarExpedicion is the only nvarchar column and the longest, with a template
                ' length of 1000 matching nvarchar(1000).
                CheckFieldinTemplate(iCounter, FieldType.Texto, sFName, sFName, iCve_Doc, sFDocumentation, 1000, 350, False, 0, "0")


                ' Template entries above are registered whether or not their column existed; the
                ' table itself is only altered when at least one column is missing, so a repeat
                ' call on a complete table issues no DDL.
                If (sNewFields.Trim() <> "") Then
                    Dim oMaestra As New CLS_MAESTRA() : With oMaestra
                        .ConnectionString = ConnectionString
                    End With
                    'SE AGREGAN LOS NUEVOS CAMPOS AL BOOK 
                    strSql = String.Format("alter table {0} add {1}", oMaestra.GetHeaderTableName(m_BookNamePrefix), sNewFields)
                    oBase.ExecuteNonQuery(strSql)

                End If

            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Returns the id of the shared branch help entry, creating it on first use; later calls find
    ''' it by its description and return the same id. Returns 0 when the book id is not positive.
    ''' </summary>
    Public Function GetSucursalHelp() As Integer
        Dim res As Integer
        Try

            Dim oBook As New CLS_Conf_Bloq : With oBook
                .ConnectionString = ConnectionString
            End With
            Dim BookId As Integer = oBook.GetBookId(m_BookNamePrefix)

            If (BookId > 0) Then
                Dim oHelp As New CLS_HELP

                Dim oFind As New CLS_TabEstInfo()
                oFind.Description = SucursalHelp
                Dim oList As List(Of CLS_TabEstInfo) = oHelp.FindBy(oFind)

                ' Only the first match is used when several entries share the description.
                If (Not oList Is Nothing) AndAlso (oList.Count > 0) Then
                    res = oList(0).Id
                Else
                    Dim oMaestra As New CLS_MAESTRA() : With oMaestra
                        .ConnectionString = ConnectionString
                    End With
                    ' The probe object is reused for the insert, so the new entry keeps the
                    ' SucursalHelp description that later lookups search for.
                    With oFind
                        .Field1 = "nombre"
                        .Field2 = "municipio"
                        .Field3 = "estado"
                        ' The code joins a fixed prefix with the book id, for example "AF4-" & 7
                        ' gives "AF4-7".
                        .Code = "AF4-" & BookId
                        .Header1 = "Sucursal"
                        .Header2 = "Municipio"
                        .Header3 = "Estado"
                        .TableName = oMaestra.GetHeaderTableName(BookName)
                    End With

                    res = oHelp.Insert(oFind)

                End If

            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Delegates to CLS_TAB_EST.GetBindingId for this book, passing the field name and description
    ''' through unchanged and returning its id.
    ''' </summary>
    Public Function GetBindingSucursal(ByVal FieldName As String, ByVal FieldDescription As String) As Integer
        Dim res As Integer
        Dim oHelp As New CLS_TAB_EST
        res = oHelp.GetBindingId(BookName, FieldName, FieldDescription)
        Return res
    End Function

    ''' <summary>
    ''' Creates a fresh help entry for one user, restricted to the branches in SucursalesList, and
    ''' returns its new id; returns 0 when the book id is not positive.
    ''' </summary>
    Public Function GetSucursalByUserHelp(ByVal User As String, ByVal SucursalesList As List(Of String)) As Integer
        Dim res As Integer
        Try

            Dim oBook As New CLS_Conf_Bloq : With oBook
                .ConnectionString = ConnectionString
            End With
            Dim BookId As Integer = oBook.GetBookId(m_BookNamePrefix)

            If (BookId > 0) Then
                Dim oHelp As New CLS_HELP

                Dim oFind As New CLS_TabEstInfo()
                ' The per-user description is the shared one plus "-" and the user name, so each
                ' user's entry is found and replaced independently of the others.
                oFind.Description = SucursalHelp & "-" & User
                Dim oList As List(Of CLS_TabEstInfo) = oHelp.FindBy(oFind)

                ' Every existing entry for this user is deleted before the insert, so each call
                ' leaves exactly the entry created below rather than accumulating duplicates.
                If (Not oList Is Nothing) AndAlso (oList.Count > 0) Then

                    For Each o As CLS_TabEstInfo In oList
                        oHelp.Delete(o.Id)
                    Next

                End If

                Dim oMaestra As New CLS_MAESTRA() : With oMaestra
                    .ConnectionString = ConnectionString
                End With

                With oFind
                    .Field1 = "nombre"
                    .Field2 = "municipio"
                    .Field3 = "estado"
                    ' The code adds the user after the book id, for example "AF4-7-jlopez" for
                    ' book 7 and user "jlopez".
                    .Code = "AF4-" & BookId & "-" & User
                    .Header1 = "Sucursal"
                    .Header2 = "Municipio"
                    .Header3 = "Estado"
                    .TableName = oMaestra.GetHeaderTableName(m_BookNamePrefix)
                    ' GetFilterByUser runs before the insert because the help entry stores the id
                    ' of the saved filter.
                    .FilterId = (GetFilterByUser(User, SucursalesList))
                End With

                res = oHelp.Insert(oFind)


            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Saves a template filter for the book's template that limits rows to the branch names in
    ''' SucursalesList, and returns the value from Save, which GetSucursalByUserHelp stores as
    ''' FilterId.
    ''' </summary>
    Public Function GetFilterByUser(ByVal User As String, ByVal SucursalesList As List(Of String)) As Integer
        Try

            Dim res As Integer

            Dim oLibro As New CLS_Book
            Dim oInfLibro = oLibro.GetBook(m_BookNamePrefix)
            ' TemplateId from the book record identifies the template the filter is attached to
            ' and is also part of the filter description.
            Dim iDocType As Integer = oInfLibro.TemplateId

            '[Validar Existencia del Filtro][2022-05-17]
            Dim OTmFilter As New InternalBooks.CLS_TemplateFilters()
            ' The description embeds both the user and the template id, so each user gets a
            ' distinct filter per template.
            OTmFilter.FilterDescription = "Solo Sucursales Para Usuario: " + User + " Book: " + iDocType.ToString

            Dim OLiTmFilter As List(Of InternalBooks.CLS_TemplateFilters) = InternalBooks.CLS_TemplateFilters.FindBy(OTmFilter)
            '[Eliminar Linea de Detalle si Existe][2022-05-17]
            If (Not OLiTmFilter Is Nothing AndAlso OLiTmFilter.Count > 0) Then
                For i As Integer = 0 To OLiTmFilter.Count - 1 Step 1
                    OLiTmFilter(i).FilterCollection.RemoveAt(i)
                Next i
            End If
            '[Crear Filtro de Cabecera][2022-05-17]
            Dim sFiltro As String = ""


            ' Builds the SQL-style selection text; for ["Centro", "Norte"] it yields "(
            ' [Nombre]='Centro' ) OR ( [Nombre]='Norte' )", and an empty list leaves it as "".
            For i As Integer = 0 To SucursalesList.Count - 1 Step 1
                ' Single quotes in a name are doubled, so O'Hara becomes 'O''Hara' inside the
                ' literal.
                sFiltro = sFiltro + "( " + "[Nombre]='" + SucursalesList.Item(i).ToString.Replace("'", "''") + "'" + " )"
                If (i < SucursalesList.Count - 1) Then
                    sFiltro = sFiltro + " OR "
                End If
            Next i

            '[Verificar Filtro y Borrar Linea de Detalle si Existe][2022-05-20]
            If (Not OLiTmFilter Is Nothing AndAlso OLiTmFilter.Count > 0) Then
                For i As Integer = 0 To OLiTmFilter.Count - 1 Step 1
                    OTmFilter.FilterCollection.RemoveAt(i)
                Next i
            End If


            '[Insertar Detalle del Filtro, ciclo para poder agregar varios filtros de detalle][2022-05-17]
            OTmFilter.FilterCollection = New List(Of CLS_TemplateFilters_Detail)

            ' One detail line is added per branch, parallel to the OR terms in sFiltro, so detail
            ' i corresponds to the (i+1)-th term.
            For i As Integer = 0 To SucursalesList.Count - 1 Step 1
                Dim OTmFiltroDetalle As New CLS_TemplateFilters_Detail()
                ' Variable names are numbered from 1, giving @ftro1, @ftro2 and so on for the list
                ' items in order.
                OTmFiltroDetalle.VariableName = "@ftro" + (i + 1).ToString
                OTmFiltroDetalle.Concatena = "OR"
                OTmFiltroDetalle.FieldName = "Nombre"
                OTmFiltroDetalle.FieldDescription = "Nombre"
                OTmFiltroDetalle.FieldBookType = "TEXTO"
                OTmFiltroDetalle.SectionType = "E"
                OTmFiltroDetalle.Operator = "="
                OTmFiltroDetalle.DefValue = SucursalesList.Item(i)
                OTmFilter.FilterCollection.Add(OTmFiltroDetalle)
            Next i

            ' The header filter keeps the description set earlier, so a later call for the same
            ' user and template looks it up by that description.
            OTmFilter.TemplateId = iDocType
            OTmFilter.FilterSelection = sFiltro
            '[Insertar O Actualizar Filtro de Cabecera][2022-05-17]

            res = OTmFilter.Save()
            Return res

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Returns one positive num_doc taken from the header table, or 0 when the table has no such
    ''' row or the value is not numeric.
    ''' </summary>
    Public Function GetDocumentNumber() As Integer
        Dim res As Integer
        Dim oFolio As Object
        Dim strSql As String
        Dim HeaderTable As String
        Dim oMaestra As New CLS_MAESTRA()
        With oMaestra
            .ConnectionString = ConnectionString
        End With

        HeaderTable = oMaestra.GetHeaderTableName(m_BookNamePrefix)

        ' The query has no ORDER BY, so which positive num_doc is returned when several rows
        ' qualify is not fixed by this code.
        strSql = String.Format("select top 1 num_doc from {0} where num_Doc > 0;", HeaderTable)
        oFolio = SqlHelper.ExecuteScalar(strSql, ConnectionString)
        ' The checks run in order, so a Nothing result or a non-numeric value leaves res at its
        ' default of 0 before CInt is applied.
        If (Not oFolio Is Nothing) AndAlso
            IsNumeric(oFolio) AndAlso CInt(oFolio) > 0 Then
            res = oFolio
        Else
        End If

        Return res
    End Function

End Class
