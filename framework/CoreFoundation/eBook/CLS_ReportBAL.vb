Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports CLS_BaseDataObject = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BaseDataObject

Namespace LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

    ''' <summary>
    ''' A report of the system (dbCONF_REPORTES): its statement or procedure, its layout file and its questions.
    ''' </summary>
    Public Class CLS_ReportInfo
        ''' <summary>
        ''' ReportType is stored as the integer of this enum: Read casts the column back with
        ''' CType(CInt(...)), and Save writes CInt(Report.ReportType).
        ''' </summary>
        Public Enum eReportType
            Estadistico = 0
            eEmbedded = 1
        End Enum
        ''' <summary>
        ''' Id 0 marks a report that is not yet saved. CLS_ReportBAL.Save inserts it and writes the
        ''' new id back here.
        ''' </summary>
        Public Property Id As Integer
        Public Property Name As String = String.Empty
        Public Property Description As String = String.Empty
        Public Property ReportType As eReportType
        Public Property SQLStatement As String = String.Empty
        Public Property StoredProcedure As String = String.Empty
        ''' <summary>Whether the CHK refreshes the report; a new report is, as the column's default says.</summary>
        Public Property ActualizarPorChk As Boolean = True
        ''' <summary>
        ''' fileName and fileData hold the layout file. GetRPTFilePath writes fileData to disk and
        ''' uses only the file part of fileName. A Nothing or zero-length fileData counts as no
        ''' layout.
        ''' </summary>
        Public Property fileName As String = String.Empty
        Public Property fileData As Byte()
    End Class

    ''' <summary>
    ''' A question (parameter) of a report.
    ''' </summary>
    Public Class CLS_ReportQuestionInfo
        ''' <summary>Environment variables that fill a question.</summary>
        Public Enum eEnvVar
            ''' <summary>
            ''' Save stores the value as the text of its integer, for example "1" for NombreUsuario.
            ''' GetQuestions reads it back through Val, so text that does not start with a number
            ''' becomes 0, which is Ninguna.
            ''' </summary>
            Ninguna = 0
            NombreUsuario = 1
        End Enum
        Public Property Id As Integer
        Public Property FieldName As String = String.Empty
        Public Property FilterName As String = String.Empty
        Public Property FilterPrompt As String = String.Empty
        Public Property FieldType As String = String.Empty
        Public Property CompareOperator As String = String.Empty
        Public Property HelpId As Integer
        Public Property Obligatorio As Boolean
        Public Property SoloLectura As Boolean
        Public Property EnvironmentVariable As eEnvVar
    End Class

    ''' <summary>
    ''' A help lookup (dbCONF_AYUDAS): up to six columns (FieldN, HeaderN) of a table.
    ''' </summary>
    Public Class CLS_TabEstInfo
        Public Property Id As Integer
        Public Property Code As String = String.Empty
        Public Property Description As String = String.Empty
        Public Property TableName As String = String.Empty
        Public Property Filter As String = String.Empty
        ''' <summary>
        ''' FilterId is one of the CLS_HELP.Columns, so it is read and written by reflection along
        ''' with the text properties. Being an Integer, it is never replaced by "" on insert.
        ''' </summary>
        Public Property FilterId As Integer
        ''' <summary>
        ''' GetHelpTable selects only the FieldN that are not empty. Each one gets its HeaderN as
        ''' alias, or its own name when the header is empty.
        ''' </summary>
        Public Property Field1 As String = String.Empty
        Public Property Header1 As String = String.Empty
        Public Property Field2 As String = String.Empty
        Public Property Header2 As String = String.Empty
        Public Property Field3 As String = String.Empty
        Public Property Header3 As String = String.Empty
        Public Property Field4 As String = String.Empty
        Public Property Header4 As String = String.Empty
        Public Property Field5 As String = String.Empty
        Public Property Header5 As String = String.Empty
        Public Property Field6 As String = String.Empty
        Public Property Header6 As String = String.Empty
    End Class

    ''' <summary>
    ''' A file attached to a record of a program section (dbARCHIVOS).
    ''' </summary>
    Public Class CLS_FileAttachInfo
        Public Property Id As Integer
        Public Property ProgramSec As String = String.Empty
        Public Property IdSec As Integer
        Public Property FileName As String = String.Empty
        Public Property ContentType As String = String.Empty
        Public Property FileData As Byte()
        ''' <summary>
        ''' The default is the time the object was built. CLS_FileAttach.Save writes this value, and
        ''' GetFileAttach uses Now when the column is null.
        ''' </summary>
        Public Property AttachDate As Date = Now
        Public ReadOnly Property FileSize As Integer
            Get
                ' Derived from the bytes, so a record read without data reports 0. For example,
                ' 2048 bytes of FileData give 2048.
                Return If(FileData Is Nothing, 0, FileData.Length)
            End Get
        End Property
    End Class

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

    ''' <summary>
    ''' The reports of the system (dbCONF_REPORTES, questions in dbCONF_REPORTES_PREG).
    ''' </summary>
    Public Class CLS_ReportBAL

        ''' <summary>
        ''' When this is left empty, every query goes to the system connection string (see
        ''' Connection).
        ''' </summary>
        Public Property ConnectionString As String

        Private ReadOnly Property Connection As String
            Get
                Return If(String.IsNullOrEmpty(ConnectionString), PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, ConnectionString)
            End Get
        End Property

        ''' <summary>
        ''' The report of that name (or id), Nothing when there is none.
        ''' </summary>
        Public Function GetReport(ByVal Name As String) As CLS_ReportInfo
            ' The query orders by Id descending and Read takes the first row, so if names repeat,
            ' the newest report of that name is returned.
            Return Read("Name = @p0", Name)
        End Function

        Public Function GetReport(ByVal Id As Integer) As CLS_ReportInfo
            Return Read("Id = @p0", Id)
        End Function

        Private Function Read(ByVal Condition As String, ByVal Key As Object) As CLS_ReportInfo
            Dim Table = CLS_BaseDataObject.Query("SELECT * FROM dbCONF_REPORTES WHERE " & Condition & " ORDER BY Id DESC", Connection, CLS_BaseDataObject.Params(Key))
            If Table.Rows.Count = 0 Then Return Nothing
            Dim Row = Table.Rows(0)
            ' Maps null text columns to an empty string so the entity keeps its String.Empty
            ' defaults.
            Dim Text = Function(Name As String) If(IsDBNull(Row(Name)), String.Empty, CStr(Row(Name)))
            Return New CLS_ReportInfo With {.Id = CInt(Row("Id")), .Name = Text("Name"), .Description = Text("Description"), .ReportType = CType(CInt(Row("ReportType")), CLS_ReportInfo.eReportType),
                                            .SQLStatement = Text("SQLStatement"), .StoredProcedure = Text("StoredProcedure"), .ActualizarPorChk = CBool(Row("ActualizarPorChk")),
                                            .fileName = Text("fileName"), .fileData = If(IsDBNull(Row("fileData")), Nothing, CType(Row("fileData"), Byte()))}
        End Function

        ''' <summary>
        ''' Saves the report (new when its Id is 0) with the questions given in place of its old ones; its id.
        ''' </summary>
        Public Function Save(ByVal Report As CLS_ReportInfo, ByVal Questions As List(Of CLS_ReportQuestionInfo)) As Integer
            ' One value list serves both statements. @p0 to @p7 are the columns and @p8 is the Id,
            ' which only the UPDATE uses. Null text becomes "" and a null fileData becomes
            ' DBNull.Value.
            Dim Values = CLS_BaseDataObject.Params(Report.Name, If(Report.Description, ""), CInt(Report.ReportType), If(Report.SQLStatement, ""), If(Report.StoredProcedure, ""),
                                                   Report.ActualizarPorChk, If(Report.fileName, ""), If(Report.fileData, CObj(DBNull.Value)), Report.Id)
            ' The UPDATE runs only for a positive Id, and the empty Then keeps its result. When
            ' the Id is 0, or no row has that Id (0 rows affected), control falls to the INSERT,
            ' so a stale Id produces a new report with a new Id.
            If Report.Id > 0 AndAlso CLS_BaseDataObject.Execute("UPDATE dbCONF_REPORTES SET Name = @p0, Description = @p1, ReportType = @p2, SQLStatement = @p3, StoredProcedure = @p4, " &
                                                                 "ActualizarPorChk = @p5, fileName = @p6, fileData = @p7 WHERE Id = @p8", Connection, Values) > 0 Then
            Else
                CLS_BaseDataObject.Execute("INSERT INTO dbCONF_REPORTES (Name, Description, ReportType, SQLStatement, StoredProcedure, ActualizarPorChk, fileName, fileData) " &
                                           "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)", Connection, Values)
                ' The new Id is taken as the highest Id among reports of the same name. This
                ' matches GetReport(Name), which also picks the newest row of a name.
                Report.Id = CInt(CLS_BaseDataObject.Scalar("SELECT MAX(Id) FROM dbCONF_REPORTES WHERE Name = @p0", Connection, CLS_BaseDataObject.Params(Report.Name)))
            End If
            ' The old questions are always deleted first, so the list given fully replaces them. A
            ' Nothing or empty list leaves the report with no questions. The inserts follow the
            ' list order.
            CLS_BaseDataObject.Execute("DELETE FROM dbCONF_REPORTES_PREG WHERE ReportId = @p0", Connection, CLS_BaseDataObject.Params(Report.Id))
            For Each Question In If(Questions, New List(Of CLS_ReportQuestionInfo))
                CLS_BaseDataObject.Execute("INSERT INTO dbCONF_REPORTES_PREG (ReportId, FieldName, FilterName, FilterPrompt, FieldType, CompareOperator, HelpId, Obligatorio, SoloLectura, EnvironmentVariable) " &
                                           "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9)", Connection,
                                           CLS_BaseDataObject.Params(Report.Id, If(Question.FieldName, ""), If(Question.FilterName, ""), If(Question.FilterPrompt, ""), If(Question.FieldType, ""),
                                                                     If(Question.CompareOperator, ""), Question.HelpId, Question.Obligatorio, Question.SoloLectura, CStr(CInt(Question.EnvironmentVariable))))
            Next
            Return Report.Id
        End Function

        ''' <summary>
        ''' Ordering by Id returns questions in insertion order, which is the order of the list last
        ''' passed to Save.
        ''' </summary>
        Public Function GetQuestions(ByVal ReportId As Integer) As List(Of CLS_ReportQuestionInfo)
            Dim Table = CLS_BaseDataObject.Query("SELECT * FROM dbCONF_REPORTES_PREG WHERE ReportId = @p0 ORDER BY Id", Connection, CLS_BaseDataObject.Params(ReportId))
            Return Table.Rows.Cast(Of DataRow).Select(Function(r) New CLS_ReportQuestionInfo With {
                .Id = CInt(r("Id")), .FieldName = CStr(r("FieldName")), .FilterName = CStr(r("FilterName")), .FilterPrompt = CStr(r("FilterPrompt")), .FieldType = CStr(r("FieldType")),
                .CompareOperator = CStr(r("CompareOperator")), .HelpId = CInt(r("HelpId")), .Obligatorio = CBool(r("Obligatorio")), .SoloLectura = CBool(r("SoloLectura")),
                .EnvironmentVariable = CType(CInt(Val(r("EnvironmentVariable"))), CLS_ReportQuestionInfo.eEnvVar)}).ToList()
        End Function

        ''' <summary>
        ''' Questions are removed before the report row. The result is the number of report rows
        ''' deleted, 0 when the Id does not exist.
        ''' </summary>
        Public Function Delete(ByVal Id As Integer) As Integer
            CLS_BaseDataObject.Execute("DELETE FROM dbCONF_REPORTES_PREG WHERE ReportId = @p0", Connection, CLS_BaseDataObject.Params(Id))
            Return CLS_BaseDataObject.Execute("DELETE FROM dbCONF_REPORTES WHERE Id = @p0", Connection, CLS_BaseDataObject.Params(Id))
        End Function

        ''' <summary>
        ''' Writes the layout file of the report in the folder; its path (empty when the report has none).
        ''' </summary>
        Public Function GetRPTFilePath(ByVal Folder As String, ByVal Id As Integer) As String
            ' The report is read again by Id, so the file written is the one currently stored, not
            ' a caller's copy.
            Dim Report = GetReport(Id)
            If Report Is Nothing OrElse Report.fileData Is Nothing OrElse Report.fileData.Length = 0 Then Return String.Empty
            IO.Directory.CreateDirectory(Folder)
            ' GetFileName drops any directories kept in fileName, so the file always lands in
            ' Folder. For example, "C:\old\Ventas.rpt" becomes Folder\Ventas.rpt, and an empty
            ' fileName for report "Ventas" gives Folder\Ventas.rpt. WriteAllBytes overwrites an
            ' existing file of that name.
            Dim Path As String = IO.Path.Combine(Folder, If(String.IsNullOrEmpty(Report.fileName), Report.Name & ".rpt", IO.Path.GetFileName(Report.fileName)))
            IO.File.WriteAllBytes(Path, Report.fileData)
            Return Path
        End Function

    End Class

    ''' <summary>
    ''' The help lookups (dbCONF_AYUDAS) and their rows.
    ''' </summary>
    Public Class CLS_HELP

        Public Property ConnectionString As String

        Private ReadOnly Property Connection As String
            Get
                Return If(String.IsNullOrEmpty(ConnectionString), PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, ConnectionString)
            End Get
        End Property

        Private Shared ReadOnly Columns As String() = {"Code", "Description", "TableName", "Filter", "FilterId", "Field1", "Header1", "Field2", "Header2", "Field3", "Header3", "Field4", "Header4", "Field5", "Header5", "Field6", "Header6"}

        ''' <summary>
        ''' The id of the help of that code, 0 when there is none.
        ''' </summary>
        Public Function GetHelpId(ByVal Code As String) As Integer
            ' MIN picks the oldest help of the code. Over no rows MIN returns NULL, which is
            ' mapped to 0.
            Dim Result = CLS_BaseDataObject.Scalar("SELECT MIN(Id) FROM dbCONF_AYUDAS WHERE Code = @p0", Connection, CLS_BaseDataObject.Params(Code))
            Return If(Result Is Nothing OrElse IsDBNull(Result), 0, CInt(Result))
        End Function

        Public Function GetHelp(ByVal Id As Integer) As CLS_TabEstInfo
            ' Only Id is set on the example, so the code, table and field criteria of FindBy are
            ' disabled by their empty values.
            Return FindBy(New CLS_TabEstInfo With {.Id = Id}).FirstOrDefault()
        End Function

        ''' <summary>
        ''' The helps with the id, code or table of the example (those set).
        ''' </summary>
        Public Function FindBy(ByVal Example As CLS_TabEstInfo) As List(Of CLS_TabEstInfo)
            ' Each criterion is switched off by its empty value: Id 0, or "" for Code, TableName
            ' and Field1. For example, {Id = 0, Code = "X"} returns every help whose code is X,
            ' ordered by Id.
            Dim Table = CLS_BaseDataObject.Query("SELECT * FROM dbCONF_AYUDAS WHERE (@p0 = 0 OR Id = @p0) AND (@p1 = '' OR Code = @p1) AND (@p2 = '' OR TableName = @p2) AND (@p3 = '' OR Field1 = @p3) ORDER BY Id",
                                                 Connection, CLS_BaseDataObject.Params(Example.Id, If(Example.Code, ""), If(Example.TableName, ""), If(Example.Field1, "")))
            Return Table.Rows.Cast(Of DataRow).Select(Function(r)
                                                          Dim Help As New CLS_TabEstInfo With {.Id = CInt(r("Id"))}
                                                          For Each Column In Columns
                                                              ' Properties are set by reflection from the Columns
                                                              ' names. ChangeType converts the column value to the
                                                              ' property's type, such as Integer for FilterId.
                                                              ' Null columns leave the property at its default.
                                                              Dim [Property] = GetType(CLS_TabEstInfo).GetProperty(Column)
                                                              If Not IsDBNull(r(Column)) Then [Property].SetValue(Help, Convert.ChangeType(r(Column), [Property].PropertyType))
                                                          Next
                                                          Return Help
                                                      End Function).ToList()
        End Function

        Public Function Insert(ByVal Help As CLS_TabEstInfo) As Integer
            ' The values follow the Columns order, and any Nothing property is sent as "".
            Dim Values = Columns.Select(Function(c) GetType(CLS_TabEstInfo).GetProperty(c).GetValue(Help)).Select(Function(v) If(v, CObj(""))).ToArray()
            ' The index overload of Select numbers the placeholders, giving "@p0, @p1, ..., @p16"
            ' in the same order as the column list.
            CLS_BaseDataObject.Execute(String.Format("INSERT INTO dbCONF_AYUDAS ({0}) VALUES ({1})", String.Join(", ", Columns), String.Join(", ", Columns.Select(Function(c, i) "@p" & i))),
                                       Connection, CLS_BaseDataObject.Params(Values))
            ' The new Id is read as the highest Id of the whole table, not filtered by code.
            Help.Id = CInt(CLS_BaseDataObject.Scalar("SELECT MAX(Id) FROM dbCONF_AYUDAS", Connection, Nothing))
            Return Help.Id
        End Function

        ''' <summary>
        ''' Saves the help (new when its Id is 0); its id.
        ''' </summary>
        Public Function Save(ByVal Help As CLS_TabEstInfo) As Integer
            ' Any Id of 0 or below is treated as new.
            If Help.Id <= 0 Then Return Insert(Help)
            Dim Values = Columns.Select(Function(c) GetType(CLS_TabEstInfo).GetProperty(c).GetValue(Help)).Select(Function(v) If(v, CObj(""))).Concat({CObj(Help.Id)}).ToArray()
            ' The SET list pairs each column with its index, ending with "Header6 = @p16". The Id
            ' is appended as the last value, so the statement ends "WHERE Id = @p17", since
            ' Columns.Length is 17.
            CLS_BaseDataObject.Execute(String.Format("UPDATE dbCONF_AYUDAS SET {0} WHERE Id = @p{1}", String.Join(", ", Columns.Select(Function(c, i) String.Format("{0} = @p{1}", c, i))), Columns.Length),
                                       Connection, CLS_BaseDataObject.Params(Values))
            Return Help.Id
        End Function

        Public Function Delete(ByVal Id As Integer) As Integer
            Return CLS_BaseDataObject.Execute("DELETE FROM dbCONF_AYUDAS WHERE Id = @p0", Connection, CLS_BaseDataObject.Params(Id))
        End Function

        ''' <summary>
        ''' The rows of the help: its columns under their headers, of the table's live documents, filtered.
        ''' </summary>
        Public Function GetHelpTable(ByVal Help As CLS_TabEstInfo, ByVal Filter As String) As DataTable
            ' A missing help yields an empty table with no columns rather than Nothing.
            If Help Is Nothing Then Return New DataTable()
            Dim Fields = {Help.Field1, Help.Field2, Help.Field3, Help.Field4, Help.Field5, Help.Field6}
            Dim Headers = {Help.Header1, Help.Header2, Help.Header3, Help.Header4, Help.Header5, Help.Header6}
            ' Each non-empty field is bracketed and aliased. For example, Field1 "CLAVE" with
            ' Header1 "Clave" gives "[CLAVE] AS [Clave]", and a Field2 with an empty header is
            ' aliased to itself.
            Dim Selected = Enumerable.Range(0, 6).Where(Function(i) Not String.IsNullOrEmpty(Fields(i))).Select(Function(i) String.Format("[{0}] AS [{1}]", Fields(i), If(String.IsNullOrEmpty(Headers(i)), Fields(i), Headers(i))))
            ' The help's own filter comes first, then the caller's. Blank ones are dropped. Each
            ' is parenthesized so an OR inside one cannot escape the AND joining them.
            Dim Conditions = {Help.Filter, Filter}.Where(Function(f) Not String.IsNullOrWhiteSpace(f)).Select(Function(f) "(" & f & ")").ToList()
            ' When the table has a NUM_DOC column, "NUM_DOC > 0" is put first. With Filter "A=1"
            ' and a help filter "B=2", the result is "WHERE NUM_DOC > 0 AND (B=2) AND (A=1)".
            If CLS_BaseDataObject.TableSchema(Help.TableName, Connection).Columns.Contains("NUM_DOC") Then Conditions.Insert(0, "NUM_DOC > 0")
            Return CLS_BaseDataObject.Query(String.Format("SELECT {0} FROM {1}{2}", String.Join(", ", Selected), Help.TableName, If(Conditions.Count = 0, "", " WHERE " & String.Join(" AND ", Conditions))), Connection, Nothing)
        End Function

        ''' <summary>
        ''' The id of the help of the code, created on the header table of the book the first time.
        ''' </summary>
        Friend Function GetOrCreateHelp(ByVal Code As String, ByVal BookName As String, ByVal Field1 As String, ByVal Header1 As String, ByVal Field2 As String, ByVal Header2 As String, Optional ByVal Filter As String = "") As Integer
            ' An existing help of the code is reused. Otherwise one is inserted with the code as
            ' its description, the table name that CLS_MAESTRA gives for the book, and two
            ' columns.
            Dim Id As Integer = GetHelpId(Code)
            If Id > 0 Then Return Id
            Return Insert(New CLS_TabEstInfo With {.Code = Code, .Description = Code, .TableName = New eBOOK.DataLayer.CLS_MAESTRA() With {.ConnectionString = ConnectionString}.GetHeaderTableName(BookName),
                                                   .Field1 = Field1, .Header1 = Header1, .Field2 = Field2, .Header2 = Header2, .Filter = Filter})
        End Function

        ''' <summary>
        ''' The id of the help of a field of a book (its values, with the description field beside), created the first time.
        ''' </summary>
        Public Function GetBindingId(ByVal BookName As String, ByVal FieldName As String, ByVal FieldDescription As String) As Integer
            ' The code is built from book and field. For example, book "VENTAS" and field
            ' "CLIENTE" give "AYUDA-VENTAS-CLIENTE-", so each field of each book gets its own
            ' help. The field and its description are columns 1 and 2, each headed by its own
            ' name.
            Return GetOrCreateHelp(String.Format("AYUDA-{0}-{1}-", BookName, FieldName), BookName, FieldName, FieldName, FieldDescription, FieldDescription)
        End Function

    End Class

    ''' <summary>
    ''' The helps under the name of their table (TAB_EST).
    ''' </summary>
    Public Class CLS_TAB_EST
        Inherits CLS_HELP
    End Class

    ''' <summary>
    ''' Files kept in a file field of a book document (dbARCHIVOS by book, section, document and field).
    ''' </summary>
    Public Class CLS_FileFieldAttachmentBAL

        Public Property ConnectionString As String

        Private ReadOnly Property Connection As String
            Get
                Return If(String.IsNullOrEmpty(ConnectionString), PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, ConnectionString)
            End Get
        End Property

        ''' <summary>
        ''' The newest row for the four keys, or Nothing. GetFileName and GetFileData each run this
        ''' query separately.
        ''' </summary>
        Private Function Read(ByVal BookId As Integer, ByVal Section As String, ByVal NumDoc As Integer, ByVal FieldName As String) As DataRow
            Return CLS_BaseDataObject.Query("SELECT FileName, FileData FROM dbARCHIVOS WHERE BookId = @p0 AND Section = @p1 AND NumDoc = @p2 AND FieldName = @p3 ORDER BY Id DESC", Connection,
                                            CLS_BaseDataObject.Params(BookId, Section, NumDoc, FieldName)).Rows.Cast(Of DataRow).FirstOrDefault()
        End Function

        ''' <summary>
        ''' The name of the file of the field, an empty string when it has none.
        ''' </summary>
        Public Function GetFileName(ByVal BookId As Integer, ByVal Section As String, ByVal NumDoc As Integer, ByVal FieldName As String) As String
            Dim Row = Read(BookId, Section, NumDoc, FieldName)
            ' A missing row and a null name both give an empty string.
            Return If(Row Is Nothing OrElse IsDBNull(Row("FileName")), String.Empty, CStr(Row("FileName")))
        End Function

        Public Function GetFileData(ByVal BookId As Integer, ByVal Section As String, ByVal NumDoc As Integer, ByVal FieldName As String) As Byte()
            Dim Row = Read(BookId, Section, NumDoc, FieldName)
            ' Nothing when the field has no row or the row holds no data.
            Return If(Row Is Nothing OrElse IsDBNull(Row("FileData")), Nothing, CType(Row("FileData"), Byte()))
        End Function

        ''' <summary>
        ''' Keeps the file (path or bytes) in the field, in place of the one it had.
        ''' </summary>
        Public Function UploadFile(ByVal BookId As Integer, ByVal Section As String, ByVal NumDoc As Integer, ByVal FieldName As String, ByVal User As String, ByVal File As Object) As Integer
            ' File is either a byte array or a path, and a path is read from disk here.
            Dim Data As Byte() = If(TypeOf File Is Byte(), CType(File, Byte()), IO.File.ReadAllBytes(CStr(File)))
            ' A path keeps its file name, for example "C:\in\plano.pdf" gives "plano.pdf". Bytes
            ' take the field name as their file name.
            Dim Name As String = If(TypeOf File Is String, IO.Path.GetFileName(CStr(File)), FieldName)
            ' The old rows for the same book, section, document and field are deleted before the
            ' insert, so the field keeps only the file just uploaded. The result is the insert's
            ' row count.
            CLS_BaseDataObject.Execute("DELETE FROM dbARCHIVOS WHERE BookId = @p0 AND Section = @p1 AND NumDoc = @p2 AND FieldName = @p3", Connection, CLS_BaseDataObject.Params(BookId, Section, NumDoc, FieldName))
            Return CLS_BaseDataObject.Execute("INSERT INTO dbARCHIVOS (BookId, Section, NumDoc, FieldName, FileName, FileData, AttachDate, Usuario) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)", Connection,
                                              CLS_BaseDataObject.Params(BookId, Section, NumDoc, FieldName, Name, Data, Now, If(User, "")))
        End Function

    End Class

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer

    ''' <summary>
    ''' The attached files under the name the data layer uses.
    ''' </summary>
    Public Class CLS_FileAttach
        Inherits eBOOK.BusinessLayer.CLS_FileAttach
    End Class

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer

    ''' <summary>
    ''' Files attached to a record of a program section (dbARCHIVOS by ProgramSec and IdSec).
    ''' </summary>
    Public Class CLS_FileAttach

        Public Property ConnectionString As String

        Private ReadOnly Property Connection As String
            Get
                Return If(String.IsNullOrEmpty(ConnectionString), PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, ConnectionString)
            End Get
        End Property

        ''' <summary>
        ''' The file of the record (with its data when WithData); an empty one (Id 0, no FileName) when it has none, as its
        ''' callers read it.
        ''' </summary>
        Public Function GetFileAttach(ByVal ProgramSec As String, ByVal IdSec As Integer, ByVal WithData As Boolean) As eBook.EntityObjects.CLS_FileAttachInfo
            ' Rows are matched by ProgramSec and IdSec, and only the newest is used. FileData is
            ' always selected but kept only when WithData is true.
            Dim Row = CLS_BaseDataObject.Query("SELECT Id, ProgramSec, IdSec, FileName, ContentType, AttachDate, FileData FROM dbARCHIVOS WHERE ProgramSec = @p0 AND IdSec = @p1 ORDER BY Id DESC", Connection,
                                               CLS_BaseDataObject.Params(ProgramSec, IdSec)).Rows.Cast(Of DataRow).FirstOrDefault()
            ' With no row, an object is returned rather than Nothing. It has Id 0, the keys asked
            ' for, empty FileName and ContentType, and FileSize 0.
            If Row Is Nothing Then Return New eBook.EntityObjects.CLS_FileAttachInfo With {.ProgramSec = ProgramSec, .IdSec = IdSec, .FileName = "", .ContentType = ""}
            Return New eBook.EntityObjects.CLS_FileAttachInfo With {.Id = CInt(Row("Id")), .ProgramSec = CStr(Row("ProgramSec")), .IdSec = CInt(Row("IdSec")),
                                                                    .FileName = If(IsDBNull(Row("FileName")), "", CStr(Row("FileName"))), .ContentType = If(IsDBNull(Row("ContentType")), "", CStr(Row("ContentType"))),
                                                                    .AttachDate = If(IsDBNull(Row("AttachDate")), Now, CDate(Row("AttachDate"))),
                                                                    .FileData = If(WithData AndAlso Not IsDBNull(Row("FileData")), CType(Row("FileData"), Byte()), Nothing)}
        End Function

        Public Function GetFileData(ByVal Id As Integer) As Byte()
            Dim Result = CLS_BaseDataObject.Scalar("SELECT FileData FROM dbARCHIVOS WHERE Id = @p0", Connection, CLS_BaseDataObject.Params(Id))
            ' Nothing both when the Id does not exist and when its data is null.
            Return If(Result Is Nothing OrElse IsDBNull(Result), Nothing, CType(Result, Byte()))
        End Function

        ''' <summary>
        ''' Saves the file (new when its Id is 0); its id.
        ''' </summary>
        Public Function Save(ByVal File As eBook.EntityObjects.CLS_FileAttachInfo) As Integer
            ' One value list serves both statements. @p6 is the Id, used only by the UPDATE. Null
            ' data is sent as DBNull.Value.
            Dim Values = CLS_BaseDataObject.Params(If(File.ProgramSec, ""), File.IdSec, If(File.FileName, ""), If(File.ContentType, ""), If(File.FileData, CObj(DBNull.Value)), File.AttachDate, File.Id)
            ' An existing row is updated and keeps its Id. A zero Id, or a positive one that
            ' matches no row, falls through to the INSERT.
            If File.Id > 0 AndAlso CLS_BaseDataObject.Execute("UPDATE dbARCHIVOS SET ProgramSec = @p0, IdSec = @p1, FileName = @p2, ContentType = @p3, FileData = @p4, AttachDate = @p5 WHERE Id = @p6", Connection, Values) > 0 Then Return File.Id
            CLS_BaseDataObject.Execute("INSERT INTO dbARCHIVOS (ProgramSec, IdSec, FileName, ContentType, FileData, AttachDate) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", Connection, Values)
            ' The new Id is the highest one among files of the same ProgramSec and IdSec. It is
            ' written back to File so the caller's object holds it.
            File.Id = CInt(CLS_BaseDataObject.Scalar("SELECT MAX(Id) FROM dbARCHIVOS WHERE ProgramSec = @p0 AND IdSec = @p1", Connection, CLS_BaseDataObject.Params(If(File.ProgramSec, ""), File.IdSec)))
            Return File.Id
        End Function

    End Class

End Namespace
