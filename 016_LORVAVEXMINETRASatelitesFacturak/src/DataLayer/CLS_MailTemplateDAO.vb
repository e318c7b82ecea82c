' Stores and reads per-document-type email template settings in a configurable book named
' eFact_EmailCfg, mapping each CLS_MailTemplateInfo property to a column of the same name. Inserts
' and updates pass lists of name, value and field-type triples to Functions.InsertinBook and
' UpdateinBook. Queries and the receptor-email update instead write SQL against the header table
' name that CLS_MAESTRA resolves from the book name on every call. GetEntityObject is the single
' row-to-object mapper behind all three queries. CheckFields brings the table and book template up
' to the expected columns, and VerifyDefaultTemplatesCfg uses GetMailTemplates, Insert and Update
' to give each document type a template.
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.ModEnums
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer

Namespace DataLayer
    Public Class CLS_MailTemplateDAO
        Inherits CLS_BaseDataObject

        ''' <summary>
        ''' The same string serves as the book name for the book functions, the key for resolving
        ''' the header table, and the des_bloq value that CheckFields uses to find the template
        ''' version.
        ''' </summary>
        Private Const m_BookNamePrefix As String = "eFact_EmailCfg"

        ''' <summary>
        ''' Shared read-only access to the book name, so callers can reach the book without creating
        ''' a DAO instance.
        ''' </summary>
        Public Shared ReadOnly Property BookName() As String
            Get
                Return m_BookNamePrefix
            End Get
        End Property

#Region "METODOS MODIFICADORES"

        ''' <summary>
        ''' Builds one field entry per template property and hands the list to the book layer, which
        ''' does the actual insert; it returns whatever InsertinBook returns.
        ''' </summary>
        Public Function Insert(ByVal TemplateInfo As CLS_MailTemplateInfo) As Integer
            Try

                'DECLARACIÓN DE LA TABLA DE VALORES PARA EL CAMPO LLAVE Y PARA LAS PROPIEDADES
                Dim ValuesList As New List(Of CLS_FieldValues)

                ' Numeric fields are still passed as strings; FieldType.Numero tells the book
                ' layer how to treat the text.
                ValuesList.Add(New CLS_FieldValues("OperationType", CStr(TemplateInfo.OperationType), FieldType.Numero))
                ValuesList.Add(New CLS_FieldValues("DisplayName", TemplateInfo.DisplayName, FieldType.Texto))
                ValuesList.Add(New CLS_FieldValues("Email", TemplateInfo.Email, FieldType.Texto))
                ValuesList.Add(New CLS_FieldValues("Subject", TemplateInfo.Subject, FieldType.Texto))
                ValuesList.Add(New CLS_FieldValues("Body", TemplateInfo.Body, FieldType.Texto))
                ' Booleans are stored as 1 or 0, so SendPdfFile = True becomes the string "1" and
                ' False becomes "0"; GetEntityObject reads these columns back by comparing against
                ' 0 or 1.
                ValuesList.Add(New CLS_FieldValues("SendPdfFile", CStr(IIf(TemplateInfo.SendPdfFile = True, 1, 0)), FieldType.Numero))
                ValuesList.Add(New CLS_FieldValues("SendXmlFile", CStr(IIf(TemplateInfo.SendXmlFile = True, 1, 0)), FieldType.Numero))
                ValuesList.Add(New CLS_FieldValues("SendByWebService", CStr(IIf(TemplateInfo.SendByWebService = True, 1, 0)), FieldType.Numero))
                ValuesList.Add(New CLS_FieldValues("SendByOutlook", CStr(IIf(TemplateInfo.SendByOutlook = True, 1, 0)), FieldType.Numero))
                ValuesList.Add(New CLS_FieldValues("SendIdReport", CStr(TemplateInfo.SendIdReport), FieldType.Numero))

                ' Unlike Update, no num_doc entry is added here, so the key value is left to
                ' InsertinBook.
                Return Functions.InsertinBook(m_BookNamePrefix, ValuesList, Nothing)
            Catch Exc As Exception
                Throw Exc
            End Try
        End Function

        ''' <summary>
        ''' Sends the same fields as Insert, plus num_doc, so the whole row is rewritten from
        ''' TemplateInfo, including properties the caller did not change.
        ''' </summary>
        Public Function Update(ByVal TemplateInfo As CLS_MailTemplateInfo) As Integer
            Try

                'DECLARACIÓN DE LA TABLA DE VALORES PARA EL CAMPO LLAVE Y PARA LAS PROPIEDADES
                Dim ValuesList As New List(Of CLS_FieldValues)

                ' Id appears twice: here as the num_doc column value and again below as the Long
                ' record identifier that UpdateinBook receives.
                ValuesList.Add(New CLS_FieldValues("num_doc", CStr(TemplateInfo.Id), FieldType.Numero))
                ValuesList.Add(New CLS_FieldValues("OperationType", CStr(TemplateInfo.OperationType), FieldType.Numero))
                ValuesList.Add(New CLS_FieldValues("DisplayName", TemplateInfo.DisplayName, FieldType.Texto))
                ValuesList.Add(New CLS_FieldValues("Email", TemplateInfo.Email, FieldType.Texto))
                ValuesList.Add(New CLS_FieldValues("Subject", TemplateInfo.Subject, FieldType.Texto))
                ValuesList.Add(New CLS_FieldValues("Body", TemplateInfo.Body, FieldType.Texto))
                ValuesList.Add(New CLS_FieldValues("SendPdfFile", CStr(IIf(TemplateInfo.SendPdfFile = True, 1, 0)), FieldType.Numero))
                ValuesList.Add(New CLS_FieldValues("SendXmlFile", CStr(IIf(TemplateInfo.SendXmlFile = True, 1, 0)), FieldType.Numero))
                ValuesList.Add(New CLS_FieldValues("SendByWebService", CStr(IIf(TemplateInfo.SendByWebService = True, 1, 0)), FieldType.Numero))
                ValuesList.Add(New CLS_FieldValues("SendByOutlook", CStr(IIf(TemplateInfo.SendByOutlook = True, 1, 0)), FieldType.Numero))
                ValuesList.Add(New CLS_FieldValues("SendIdReport", CStr(TemplateInfo.SendIdReport), FieldType.Numero))

                Return Functions.UpdateinBook(m_BookNamePrefix, ValuesList, Nothing, CLng(TemplateInfo.Id))

            Catch Exc As Exception
                Throw Exc
            End Try
        End Function

        ''' <summary>
        ''' Changes the Email column of every row whose DisplayName is exactly 'Facturak', and
        ''' returns the value from SqlHelper.ExecuteNonQuery; other templates are left as they are.
        ''' </summary>
        Public Function UpdateReceptorEmail(ByVal Email As String) As Integer
            Dim strSql As String
            Try

                Dim objComponentManager As New CLS_MAESTRA
                objComponentManager.ConnectionString = ConnectionString
                Dim HeaderTableName As String = objComponentManager.GetHeaderTableName(m_BookNamePrefix)

                ' Single quotes in the address are doubled before they go into the literal, so
                ' O'Neil is written as 'O''Neil'.
                strSql = String.Format("UPDATE {0} SET EMAIL = '{1}' WHERE DISPLAYNAME = 'Facturak'", HeaderTableName, Replace(Email, "'", "''"))
                Return SqlHelper.ExecuteNonQuery(strSql, Me.ConnectionString)

            Catch Exc As Exception
                Throw Exc
            End Try
        End Function

#End Region


#Region "METODOS PROTEGIDOS"

        ''' <summary>
        ''' Converts one row of the header table into a CLS_MailTemplateInfo; every query in this
        ''' class goes through it, so a new column must be mapped here to be read back.
        ''' </summary>
        Public Function GetEntityObject(ByVal Row As DataRow) As CLS_MailTemplateInfo
            Try
                If Row IsNot Nothing Then
                    Dim Item As New CLS_MailTemplateInfo
                    With Item
                        .Body = Row("Body").ToString.Trim
                        .DisplayName = Row("DisplayName").ToString().Trim()
                        .Email = Row("Email").ToString().Trim()
                        ' When num_doc or OperationType is DBNull, the property keeps the value
                        ' given by the new CLS_MailTemplateInfo instead of raising a conversion
                        ' error.
                        If Not IsDBNull(Row("num_doc")) Then : .Id = CInt(Row("num_doc").ToString.Trim) : End If
                        If Not IsDBNull(Row("OperationType")) Then : .OperationType = CInt(Row("OperationType").ToString.Trim) : End If
                        ' The flags are read asymmetrically: SendPdfFile and SendXmlFile are only
                        ' ever set to False, when the column is 0, and SendByWebService and
                        ' SendByOutlook only to True, when it is 1; any other value leaves what
                        ' the new object already holds.
                        If Not IsDBNull(Row("SendPdfFile")) Then
                            If Row("SendPdfFile") = 0 Then
                                .SendPdfFile = False
                            End If
                        End If
                        If Not IsDBNull(Row("SendXmlFile")) Then
                            If Row("SendXmlFile") = 0 Then
                                .SendXmlFile = False
                            End If
                        End If
                        .Subject = Row("Subject").ToString.Trim
                        If Not IsDBNull(Row("SendByWebService")) Then
                            If Row("SendByWebService") = 1 Then
                                .SendByWebService = True
                            End If
                        End If
                        If Not IsDBNull(Row("SendByOutlook")) Then
                            If Row("SendByOutlook") = 1 Then
                                .SendByOutlook = True
                            End If
                        End If
                        If Not IsDBNull(Row("SendIdReport")) Then : .SendIdReport = CInt(Row("SendIdReport").ToString.Trim) : End If
                    End With
                    Return Item
                Else
                    ' This exception is caught by the Catch just below and rethrown with the
                    ' "CLS_MailTemplateDAO.GetEntityObject:" prefix, so callers see the prefixed
                    ' message.
                    Throw New Exception("No recibí los parámetros necesarios para ejecutar esta funcion.")
                End If
            Catch ex As Exception
                ' Every failure, including a missing column or a failed CInt, is printed to the
                ' console and then rethrown as a plain Exception that keeps only the message text.
                Dim ErrStr As String = String.Format("CLS_MailTemplateDAO.GetEntityObject: {0}", ex.Message)
                Console.WriteLine(ErrStr)
                Throw New Exception(ErrStr)
            End Try
        End Function

#End Region

#Region "METODOS DE CONSULTA"

        ''' <summary>
        ''' Looks up the template for one document type, matching the type's Id against
        ''' OperationType.
        ''' </summary>
        Public Function GetMailTemplateByTipoComprobante(ByVal TipoInfo As CLS_TipoComprobanteInfo) As CLS_MailTemplateInfo
            Dim strSql As String
            Dim DTable As DataTable
            Dim DRow As DataRow
            Dim Res As CLS_MailTemplateInfo = Nothing
            Try
                Dim objComponentManager As New CLS_MAESTRA
                objComponentManager.ConnectionString = ConnectionString
                Dim HeaderTableName As String = objComponentManager.GetHeaderTableName(m_BookNamePrefix)

                ' Rows with num_doc of zero or less are excluded; if several rows match, only the
                ' first one returned is mapped.
                strSql = String.Format("select * from {0} where (num_doc>0)and(OperationType={1})", HeaderTableName, TipoInfo.Id)

                DTable = SqlHelper.ExecuteDatatable(strSql, Me.ConnectionString)
                If DTable IsNot Nothing AndAlso DTable.Rows.Count > 0 Then
                    DRow = DTable.Rows(0)
                    Return GetEntityObject(DRow)
                Else
                    ' Res is never assigned, so no match returns Nothing and callers must check
                    ' for it.
                    Return Res
                End If

            Catch Exc As Exception
                Throw Exc
            End Try
        End Function

        ''' <summary>
        ''' Returns every template whose OperationType equals the given text, or Nothing when the
        ''' text is not numeric or no row matches.
        ''' </summary>
        Public Function GetMailTemplatesByOperationType(ByVal OperationType As String) As List(Of CLS_MailTemplateInfo)
            Dim strSql As String
            Dim DTable As DataTable
            Dim Item As CLS_MailTemplateInfo = Nothing
            Try

                Dim objComponentManager As New CLS_MAESTRA
                objComponentManager.ConnectionString = Me.ConnectionString
                Dim HeaderTableName As String = objComponentManager.GetHeaderTableName(m_BookNamePrefix)

                Dim ResList As New List(Of CLS_MailTemplateInfo)
                ' The value is formatted into the SQL unquoted, so non-numeric input is refused
                ' here; the check runs after the header table lookup, so that lookup still takes
                ' place for rejected input.
                If Not IsNumeric(OperationType) Then
                    Return Nothing
                End If
                strSql = String.Format("select * from {0} where (num_doc>0)and(OperationType={1})", HeaderTableName, OperationType)

                DTable = SqlHelper.ExecuteDatatable(strSql, Me.ConnectionString)
                If DTable IsNot Nothing AndAlso DTable.Rows.Count > 0 Then
                    For Each DRow As DataRow In DTable.Rows
                        ResList.Add(GetEntityObject(DRow))
                    Next
                    Return ResList
                Else
                    ' An empty result gives Nothing rather than an empty list, which differs from
                    ' GetMailTemplates.
                    Return Nothing
                End If
            Catch Exc As Exception
                Throw Exc
            End Try
        End Function

        ''' <summary>
        ''' Loads every template with num_doc above zero, each mapped through GetEntityObject.
        ''' </summary>
        Public Function GetMailTemplates() As List(Of CLS_MailTemplateInfo)
            Dim strSql As String
            Dim DTable As DataTable
            Dim DRow As DataRow
            Dim ResList As List(Of CLS_MailTemplateInfo)
            Try

                Dim objComponentManager As New CLS_MAESTRA
                objComponentManager.ConnectionString = Me.ConnectionString
                Dim HeaderTableName As String = objComponentManager.GetHeaderTableName(m_BookNamePrefix)

                strSql = String.Format("select * from {0} where (num_doc>0)", HeaderTableName)

                DTable = SqlHelper.ExecuteDatatable(strSql, Me.ConnectionString)
                ' The list is created before the row check, so an empty table gives an empty list,
                ' never Nothing.
                ResList = New List(Of CLS_MailTemplateInfo)
                If DTable IsNot Nothing AndAlso DTable.Rows.Count > 0 Then
                    For Each DRow In DTable.Rows
                        ResList.Add(GetEntityObject(DRow))
                    Next
                End If
                Return ResList
            Catch Exc As Exception
                Throw Exc
            End Try
        End Function

#End Region


#Region "METODOS ESTATICOS"

        ''' <summary>
        ''' Reconciles the book's header table with the ten expected template columns: it collects
        ''' the missing ones into one ALTER TABLE ADD and registers each field in the book template
        ''' through CheckFieldinTemplate.
        ''' </summary>
        Public Function CheckFields() As Integer
            Dim DTable As DataTable
            Dim SqlScript As String = ""
            Dim strFieldSql As String
            Dim strNewFieldSql As String = ""
            Dim strModFieldSql As String = ""
            Dim Sqlprefix As String
            Dim HeaderTableName As String
            Dim TemplateVersion As Integer

            Try

                ' The current column set of the header table; DTable.Columns.Contains below
                ' decides which columns still need adding.
                DTable = GetHeaderTableSchema(m_BookNamePrefix)

                ' The template version comes from the active (estatus 'A') dbconf_bloq entry for
                ' this book and is passed to every CheckFieldinTemplate call.
                strFieldSql = String.Format("select cve_doc from dbconf_bloq where des_bloq = '{0}' and estatus = 'A';", m_BookNamePrefix)

                TemplateVersion = CInt(SqlHelper.ExecuteScalar(strFieldSql, Me.ConnectionString))

                Dim objComponentManager As New CLS_MAESTRA
                objComponentManager.ConnectionString = Me.ConnectionString
                HeaderTableName = objComponentManager.GetHeaderTableName(m_BookNamePrefix)
                Sqlprefix = " alter Table {0} alter column "

                ' No columns are added or registered unless the schema was read and the version is
                ' greater than zero.
                If DTable IsNot Nothing AndAlso DTable.Columns.Count > 0 AndAlso TemplateVersion > 0 Then

                    ' Fields are registered in a fixed order with indexes 0 through 9, in the same
                    ' order as the blocks below, so a new field belongs at the end with the next
                    ' index.
                    Dim FieldIndex As Integer = 0

                    Dim CampoNombre As String = "OperationType"
                    Dim CampoSql As String = String.Format("[{0}] int", CampoNombre)
                    Dim CampoDesc As String = "Tipo de operación en la cual se usará este email."
                    ' A missing column is appended to the comma-separated ADD list; for example,
                    ' if only Subject and Body are missing, SqlScript ends as "[Subject]
                    ' varchar(200), [Body] varchar(8000)".
                    If Not DTable.Columns.Contains(CampoNombre) Then
                        SqlScript = SqlScript & IIf(SqlScript.Trim = "", CampoSql, ", " & CampoSql)
                    End If
                    strNewFieldSql = strNewFieldSql & IIf(strNewFieldSql.Trim = "", CampoSql, String.Format(Sqlprefix + CampoSql, HeaderTableName))

                    ' Only the OperationType registration uses the longer argument list; the
                    ' others pass name, version, description and a length.
                    CheckFieldinTemplate(FieldIndex, FieldType.Numero, CampoNombre, CampoNombre, TemplateVersion, CampoDesc, 20, 112, True, 0, "0")
                    FieldIndex += 1

                    CampoNombre = "DisplayName"
                    CampoSql = String.Format("[{0}] varchar(100)", CampoNombre)
                    CampoDesc = "Nombre de quien firma el correo electrónico."
                    If Not DTable.Columns.Contains(CampoNombre) Then
                        SqlScript = SqlScript & IIf(SqlScript.Trim = "", CampoSql, ", " & CampoSql)
                    End If
                    strNewFieldSql = strNewFieldSql & IIf(strNewFieldSql.Trim = "", CampoSql, String.Format(Sqlprefix + CampoSql, HeaderTableName))
                    CheckFieldinTemplate(FieldIndex, FieldType.Texto, CampoNombre, TemplateVersion, CampoDesc, 100)
                    FieldIndex += 1

                    CampoNombre = "Email"
                    CampoSql = String.Format("[{0}] varchar(150)", CampoNombre)
                    CampoDesc = "Email con el cual se enviará el correo electrónico."
                    If Not DTable.Columns.Contains(CampoNombre) Then
                        SqlScript = SqlScript & IIf(SqlScript.Trim = "", CampoSql, ", " & CampoSql)
                    End If
                    strNewFieldSql = strNewFieldSql & IIf(strNewFieldSql.Trim = "", CampoSql, String.Format(Sqlprefix + CampoSql, HeaderTableName))
                    CheckFieldinTemplate(FieldIndex, FieldType.Texto, CampoNombre, TemplateVersion, CampoDesc, 150)
                    FieldIndex += 1

                    CampoNombre = "Subject"
                    CampoSql = String.Format("[{0}] varchar(200)", CampoNombre)
                    CampoDesc = "Asunto que se utilizará para enviar el correo electrónico."
                    If Not DTable.Columns.Contains(CampoNombre) Then
                        SqlScript = SqlScript & IIf(SqlScript.Trim = "", CampoSql, ", " & CampoSql)
                    End If
                    strNewFieldSql = strNewFieldSql & IIf(strNewFieldSql.Trim = "", CampoSql, String.Format(Sqlprefix + CampoSql, HeaderTableName))
                    CheckFieldinTemplate(FieldIndex, FieldType.Texto, CampoNombre, TemplateVersion, CampoDesc, 200)
                    FieldIndex += 1

                    CampoNombre = "Body"
                    CampoSql = String.Format("[{0}] varchar(8000)", CampoNombre)
                    CampoDesc = "Cuerpo del correo electrónico."
                    If Not DTable.Columns.Contains(CampoNombre) Then
                        SqlScript = SqlScript & IIf(SqlScript.Trim = "", CampoSql, ", " & CampoSql)
                    End If
                    strNewFieldSql = strNewFieldSql & IIf(strNewFieldSql.Trim = "", CampoSql, String.Format(Sqlprefix + CampoSql, HeaderTableName))
                    CheckFieldinTemplate(FieldIndex, FieldType.Texto, CampoNombre, TemplateVersion, CampoDesc, 8000)
                    FieldIndex += 1

                    CampoNombre = "SendPdfFile"
                    ' The four flag columns and SendIdReport are created as float and registered
                    ' as FieldType.Numero with length 50.
                    CampoSql = String.Format("[{0}] float", CampoNombre)
                    CampoDesc = "Indica si se debe enviar el archivo pdf o no."
                    If Not DTable.Columns.Contains(CampoNombre) Then
                        SqlScript = SqlScript & IIf(SqlScript.Trim = "", CampoSql, ", " & CampoSql)
                    End If
                    strNewFieldSql = strNewFieldSql & IIf(strNewFieldSql.Trim = "", CampoSql, String.Format(Sqlprefix + CampoSql, HeaderTableName))
                    CheckFieldinTemplate(FieldIndex, FieldType.Numero, CampoNombre, TemplateVersion, CampoDesc, 50)
                    FieldIndex += 1

                    CampoNombre = "SendXmlFile"
                    CampoSql = String.Format("[{0}] float", CampoNombre)
                    CampoDesc = "Indica si se debe enviar el archivo pdf o no."
                    If Not DTable.Columns.Contains(CampoNombre) Then
                        SqlScript = SqlScript & IIf(SqlScript.Trim = "", CampoSql, ", " & CampoSql)
                    End If
                    strNewFieldSql = strNewFieldSql & IIf(strNewFieldSql.Trim = "", CampoSql, String.Format(Sqlprefix + CampoSql, HeaderTableName))
                    CheckFieldinTemplate(FieldIndex, FieldType.Numero, CampoNombre, TemplateVersion, CampoDesc, 50)
                    FieldIndex += 1

                    CampoNombre = "SendByWebService"
                    CampoSql = String.Format("[{0}] float", CampoNombre)
                    CampoDesc = "Indica si el correo se debe enviar via webservice por problemas de puertos bloqueados."
                    If Not DTable.Columns.Contains(CampoNombre) Then
                        SqlScript = SqlScript & IIf(SqlScript.Trim = "", CampoSql, ", " & CampoSql)
                    End If
                    strNewFieldSql = strNewFieldSql & IIf(strNewFieldSql.Trim = "", CampoSql, String.Format(Sqlprefix + CampoSql, HeaderTableName))
                    CheckFieldinTemplate(FieldIndex, FieldType.Numero, CampoNombre, TemplateVersion, CampoDesc, 50)
                    FieldIndex += 1

                    CampoNombre = "SendByOutlook"
                    CampoSql = String.Format("[{0}] float", CampoNombre)
                    CampoDesc = "Indica si el correo se debe enviar via Outlook."
                    If Not DTable.Columns.Contains(CampoNombre) Then
                        SqlScript = SqlScript & IIf(SqlScript.Trim = "", CampoSql, ", " & CampoSql)
                    End If
                    strNewFieldSql = strNewFieldSql & IIf(strNewFieldSql.Trim = "", CampoSql, String.Format(Sqlprefix + CampoSql, HeaderTableName))
                    CheckFieldinTemplate(FieldIndex, FieldType.Numero, CampoNombre, TemplateVersion, CampoDesc, 50)
                    FieldIndex += 1

                    CampoNombre = "SendIdReport"
                    CampoSql = String.Format("[{0}] float", CampoNombre)
                    CampoDesc = "Indica si el correo adjuntara un reporte de minetra."
                    If Not DTable.Columns.Contains(CampoNombre) Then
                        SqlScript = SqlScript & IIf(SqlScript.Trim = "", CampoSql, ", " & CampoSql)
                    End If
                    strNewFieldSql = strNewFieldSql & IIf(strNewFieldSql.Trim = "", CampoSql, String.Format(Sqlprefix + CampoSql, HeaderTableName))
                    CheckFieldinTemplate(FieldIndex, FieldType.Numero, CampoNombre, TemplateVersion, CampoDesc, 50)

                    ' The ADD statement runs only when at least one column was missing, and it
                    ' adds all of them in one statement.
                    If SqlScript.Trim <> "" Then
                        HeaderTableName = objComponentManager.GetHeaderTableName(m_BookNamePrefix)
                        strModFieldSql = String.Format("alter table {0} add {1}", HeaderTableName, SqlScript)
                        Call SqlHelper.ExecuteNonQuery(strModFieldSql, Me.ConnectionString)
                    End If

                    ' This ALTER COLUMN statement runs each time the version check passes, whether
                    ' or not any column was added above.
                    Dim strChageColumnType As String = String.Format("alter table {0} alter column {1}", HeaderTableName, strNewFieldSql)
                    Call SqlHelper.ExecuteNonQuery(strChageColumnType, Me.ConnectionString)
                End If

            Catch ex As Exception
                ' The message is prefixed with "Chk_Fields" rather than the method name, which
                ' matters when searching console output.
                Dim ErrStr As String = String.Format("CLS_MailTemplateDAO.Chk_Fields: {0}", ex.Message)
                Console.WriteLine(ErrStr)
                Throw New Exception(ErrStr)
            End Try
        End Function


        ''' <summary>
        ''' Shared routine that ensures each document type has an email template and moves templates
        ''' still holding the default body to the GetDefaultEmailBody2012 text.
        ''' </summary>
        Public Shared Sub VerifyDefaultTemplatesCfg()
            Try

                Dim ComponentManager As New CLS_ClientConfiguration
                Dim DaoTipoComprobantes As New CLS_TipoComprobanteDAO
                ' Document types and existing templates are each loaded once before the loop;
                ' templates inserted inside the loop are not added to ListaMailTemplates.
                Dim ListaTiposComprobantes As List(Of CLS_TipoComprobanteInfo) = DaoTipoComprobantes.GetTiposComprobante()
                Dim DaoMailTemplates As New CLS_MailTemplateDAO
                Dim ListaMailTemplates As List(Of CLS_MailTemplateInfo) = DaoMailTemplates.GetMailTemplates

                Dim Info As CLS_MailTemplateInfo

                ' The SMTP login from the client configuration is used as the sender Email on each
                ' template this routine creates.
                Dim CfgInfo As CLS_EstuderConfigurationInfo = ComponentManager.GetConfig

                ' For each document type, a candidate template is built with only OperationType
                ' and Email set; any other property keeps the value given by the new
                ' CLS_MailTemplateInfo.
                For Each Comprobante As CLS_TipoComprobanteInfo In ListaTiposComprobantes
                    Info = New CLS_MailTemplateInfo
                    With Info
                        .OperationType = Comprobante.Id
                        .Email = CfgInfo.SmtpLogin
                        'Buscamos si ya existe el tipo de mail que queremos insertar
                        Dim ExistEmailDef As CLS_MailTemplateInfo = ListaMailTemplates.Find(AddressOf Info.FindBy)
                        ' The match uses the candidate's own FindBy as the predicate; with no
                        ' match the candidate is inserted as a new template.
                        If ExistEmailDef Is Nothing Then 'Si no la encontramos la insertamos
                            DaoMailTemplates.Insert(Info)
                        Else
                            'Si el Id del template es mayor a cero y el cuerpo del mensaje es el default
                            If (ExistEmailDef.Id > 0 AndAlso String.Compare(ExistEmailDef.Body.Trim(), ExistEmailDef.GetDefaultEmailBody, True) = 0) Then
                                'Actualizamos al nuevo formato
                                ExistEmailDef.Body = ExistEmailDef.GetDefaultEmailBody2012
                                ' An existing template is rewritten only if it has a positive Id
                                ' and its trimmed body equals GetDefaultEmailBody, compared
                                ' ignoring case; edited bodies are left untouched.
                                DaoMailTemplates.Update(ExistEmailDef)
                            End If
                        End If
                    End With
                Next

            Catch ex As Exception
                ' Any failure stops the loop at that point, so templates already inserted or
                ' updated in earlier iterations stay written before the prefixed exception is
                ' rethrown.
                Dim ErrStr As String = String.Format("CLS_MailTemplateDAO.VerifyDefaultTemplatesCfg: {0}", ex.Message)
                Console.WriteLine(ErrStr)
                Throw New Exception(ErrStr)
            End Try
        End Sub

#End Region

    End Class

End Namespace
