Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer

Namespace LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

    ''' <summary>
    ''' The books of the project: a book is a row of dbCONF_BLOQ (name, template, folios), its tables in dbMAESTRA,
    ''' and a header table dbENC&lt;id&gt; and detail table dbDET&lt;id&gt; with the fixed columns of every document
    ''' (NUM_DOC, CVE_BLOQ, FHA_ALTA, USUARIO, ULTIMOUSR; NUM_REN in the detail) and one column per template field
    ''' of the section (E header, D detail).
    ''' </summary>
    Public Class CLS_Book

        Public Property ConnectionString As String

        Private m_Book As CLS_BookInfo

        Private ReadOnly Property Connection As String
            Get
                Return If(String.IsNullOrEmpty(ConnectionString), PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, ConnectionString)
            End Get
        End Property

        ''' <summary>
        ''' The active book of that name (or the book of that id), Nothing when there is none; the last one read is
        ''' the book of Id, HeaderTableName and BookIsCreated.
        ''' </summary>
        Public Function GetBook(ByVal BookName As String) As CLS_BookInfo
            m_Book = ReadBook("b.DES_BLOQ = @p0 AND b.ESTATUS = 'A'", BookName)
            Return m_Book
        End Function

        Public Function GetBook(ByVal BookId As Integer) As CLS_BookInfo
            m_Book = ReadBook("b.CVE_BLOQ = @p0", BookId)
            Return m_Book
        End Function

        Public ReadOnly Property Id As Integer
            Get
                Return If(m_Book Is Nothing, 0, m_Book.Id)
            End Get
        End Property

        Public ReadOnly Property HeaderTableName As String
            Get
                Return If(m_Book Is Nothing, String.Empty, m_Book.HeaderTableName)
            End Get
        End Property

        Public Function BookIsCreated() As Boolean
            Return m_Book IsNot Nothing AndAlso m_Book.Id > 0
        End Function

        Private Function ReadBook(ByVal Condition As String, ByVal Key As Object) As CLS_BookInfo
            Dim Table = CLS_BaseDataObject.Query("SELECT b.CVE_BLOQ, b.DES_BLOQ, b.DESCRIPCION, b.CVE_DOC, b.ESTATUS, b.BLQxMES, b.FOLIO_INI, b.FOLIO_ACT, b.MODULO, b.ULTIMOUSR, m.TAB_ENC, m.TAB_DET " &
                                                 "FROM dbCONF_BLOQ b LEFT OUTER JOIN dbMAESTRA m ON m.CVE_BLOQ = b.CVE_BLOQ WHERE " & Condition & " ORDER BY b.CVE_BLOQ DESC",
                                                 Connection, CLS_BaseDataObject.Params(Key))
            If Table.Rows.Count = 0 Then Return Nothing
            Dim Row = Table.Rows(0)
            Return New CLS_BookInfo With {
                .Id = CInt(Row("CVE_BLOQ")), .Name = CStr(Row("DES_BLOQ")).Trim(), .Description = Text(Row("DESCRIPCION")), .TemplateId = CInt(Row("CVE_DOC")),
                .Status = If(CStr(Row("ESTATUS")) = "A", CLS_BookInfo.eStatus.Activo, CLS_BookInfo.eStatus.Inactivo), .PerMonth = Text(Row("BLQxMES")).Trim() = "Si",
                .InitialFolio = CInt(Row("FOLIO_INI")), .ActualFolio = CInt(Row("FOLIO_ACT")), .ModuleName = Text(Row("MODULO")), .IsForModule = Text(Row("MODULO")) <> "",
                .LastUser = Text(Row("ULTIMOUSR")), .HeaderTableName = Text(Row("TAB_ENC")).Trim(), .DetailTableName = Text(Row("TAB_DET")).Trim()}
        End Function

        Private Shared Function Text(ByVal Value As Object) As String
            Return If(Value Is Nothing OrElse IsDBNull(Value), String.Empty, CStr(Value))
        End Function

        ''' <summary>
        ''' The id of the active book of that name, 0 when there is none.
        ''' </summary>
        Public Function GetId(ByVal BookName As String) As Integer
            Dim Book = ReadBook("b.DES_BLOQ = @p0 AND b.ESTATUS = 'A'", BookName)
            Return If(Book Is Nothing, 0, Book.Id)
        End Function

        Public Function GetBookId(ByVal BookName As String) As Integer
            Return GetId(BookName)
        End Function

        Public Function ChkifBookExists(ByVal BookName As String) As Boolean
            Return GetId(BookName) > 0
        End Function

        Public Function CheckIfBookExists(ByVal BookName As String) As Boolean
            Return ChkifBookExists(BookName)
        End Function

        ''' <summary>
        ''' Creates the book of the structure when it doesn't exist (BookExisted False); when it does, adds to its
        ''' template and tables the fields of the structure that they lack, and saves the structure's version. The id
        ''' of the book.
        ''' </summary>
        Public Function VerifyBookStruct(ByVal BookStructure As CLS_BookStructure, ByRef BookExisted As Boolean) As Integer
            Dim Book = GetBook(BookStructure.BookInfo.Name)
            BookExisted = Book IsNot Nothing
            If Not BookExisted Then Return CreateBook(BookStructure)
            Dim Template As New CLS_Template(Book.TemplateId) With {.ConnectionString = ConnectionString}
            Dim Saved As New HashSet(Of String)(Template.Fields.Select(Function(f) f.FieldName), StringComparer.OrdinalIgnoreCase)
            Dim Wanted As IEnumerable(Of CLS_Template_Fields) = If(BookStructure.Template?.Fields, New CLS_Template_Field_Collection())
            For Each Field In Wanted.Where(Function(f) Not Saved.Contains(f.FieldName))
                CLS_Template.InsertField(Template.Id, Field, Connection)
                Saved.Add(Field.FieldName)
            Next
            AddMissingColumns(Book.HeaderTableName, Wanted.Where(Function(f) f.SectionType <> "D"c))
            AddMissingColumns(Book.DetailTableName, Wanted.Where(Function(f) f.SectionType = "D"c))
            If BookStructure.Template IsNot Nothing AndAlso Not String.IsNullOrEmpty(BookStructure.Template.Version) AndAlso BookStructure.Template.Version <> Template.Version Then
                Template.Version = BookStructure.Template.Version
                Template.Update()
            End If
            Return Book.Id
        End Function

        Private Sub AddMissingColumns(ByVal Table As String, ByVal Fields As IEnumerable(Of CLS_Template_Fields))
            Dim Schema = CLS_BaseDataObject.TableSchema(Table, Connection)
            If Schema Is Nothing Then Return
            Dim Missing = Fields.Where(Function(f) Not Schema.Columns.Contains(f.FieldName) AndAlso Not IsFixedColumn(f.FieldName)).GroupBy(Function(f) f.FieldName, StringComparer.OrdinalIgnoreCase).Select(Function(g) g.First()).Select(Function(f) String.Format("[{0}] {1} NULL", f.FieldName, f.ColumnType)).ToList()
            If Missing.Count > 0 Then CLS_BaseDataObject.Execute(String.Format("ALTER TABLE {0} ADD {1}", Table, String.Join(", ", Missing)), Connection, Nothing)
        End Sub

        ''' <summary>
        ''' Registers the book of the structure with a template of its own (the structure's) and creates its tables;
        ''' the id of the new book.
        ''' </summary>
        Public Function CreateBook(ByVal BookStructure As CLS_BookStructure) As Integer
            Dim Template As CLS_Template = If(BookStructure.Template, New CLS_Template())
            Template.ConnectionString = ConnectionString
            If String.IsNullOrEmpty(Template.Description) Then Template.Description = BookStructure.BookInfo.Name
            Template.Insert()
            Dim Info = BookStructure.BookInfo
            If String.IsNullOrEmpty(Info.Description) Then Info.Description = BookStructure.Description
            If String.IsNullOrEmpty(Info.ModuleName) AndAlso Info.IsForModule Then Info.ModuleName = BookStructure.AssemblyName
            Return CreateBook(Info, Template, True)
        End Function

        ''' <summary>
        ''' Registers the book on the template given and creates its tables, with the template's columns or, when
        ''' WithFields is False, with the fixed columns alone; the id of the new book.
        ''' </summary>
        Friend Function CreateBook(ByVal Info As CLS_BookInfo, ByVal Template As CLS_Template, ByVal WithFields As Boolean) As Integer
            CLS_BaseDataObject.Execute("INSERT INTO dbCONF_BLOQ (DES_BLOQ, DESCRIPCION, CVE_DOC, ESTATUS, BLQxMES, FOLIO_INI, FOLIO_ACT, MODULO, ULTIMOUSR) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8)",
                                       Connection, CLS_BaseDataObject.Params(Info.Name, If(Info.Description, ""), Template.Id, If(Info.Status = CLS_BookInfo.eStatus.Activo, "A", "I"),
                                                                            If(Info.PerMonth, "Si", "No"), Info.InitialFolio, Math.Max(Info.ActualFolio, Info.InitialFolio),
                                                                            If(Info.IsForModule, If(Info.ModuleName, ""), ""), If(Info.LastUser, PROCNASA.[GLOBAL].CONFIG.Username)))
            Dim BookId As Integer = CInt(CLS_BaseDataObject.Scalar("SELECT MAX(CVE_BLOQ) FROM dbCONF_BLOQ WHERE DES_BLOQ = @p0", Connection, CLS_BaseDataObject.Params(Info.Name)))
            Dim Header As String = "dbENC" & BookId
            Dim Detail As String = "dbDET" & BookId
            CLS_BaseDataObject.Execute("INSERT INTO dbMAESTRA (CVE_BLOQ, TAB_ENC, TAB_DET) VALUES (@p0, @p1, @p2)", Connection, CLS_BaseDataObject.Params(BookId, Header, Detail))
            Dim Fields As IEnumerable(Of CLS_Template_Fields) = If(WithFields AndAlso Template.Fields IsNot Nothing, Template.Fields, New CLS_Template_Field_Collection()).
                Where(Function(f) Not IsFixedColumn(f.FieldName)).GroupBy(Function(f) If(f.SectionType = "D"c, "D:", "") & f.FieldName, StringComparer.OrdinalIgnoreCase).Select(Function(g) g.First())
            Dim Columns = Function(Section As Func(Of CLS_Template_Fields, Boolean)) String.Concat(Fields.Where(Section).Select(Function(f) String.Format(", [{0}] {1} NULL", f.FieldName, f.ColumnType)))
            CLS_BaseDataObject.Execute(String.Format("CREATE TABLE {0} (NUM_DOC INT NOT NULL PRIMARY KEY, CVE_BLOQ INT NOT NULL DEFAULT ({2}), FHA_ALTA DATETIME NULL, USUARIO NVARCHAR(50) NULL, ULTIMOUSR NVARCHAR(50) NULL{1})",
                                                     Header, Columns(Function(f) f.SectionType <> "D"c), BookId), Connection, Nothing)
            CLS_BaseDataObject.Execute(String.Format("CREATE TABLE {0} (NUM_DOC INT NOT NULL, NUM_REN INT NOT NULL, CVE_BLOQ INT NOT NULL DEFAULT ({2}), FHA_ALTA DATETIME NULL, USUARIO NVARCHAR(50) NULL, ULTIMOUSR NVARCHAR(50) NULL{1}, PRIMARY KEY (NUM_DOC, NUM_REN))",
                                                     Detail, Columns(Function(f) f.SectionType = "D"c), BookId), Connection, Nothing)
            Return BookId
        End Function

        ''' <summary>
        ''' The columns that every book table has (the document, its book, who made it and when).
        ''' </summary>
        Friend Shared Function IsFixedColumn(ByVal Name As String) As Boolean
            Return {"NUM_DOC", "NUM_REN", "CVE_BLOQ", "FHA_ALTA", "USUARIO", "ULTIMOUSR"}.Contains(If(Name, "").ToUpperInvariant())
        End Function

        ''' <summary>
        ''' Takes the next document number of the book (FOLIO_ACT + 1).
        ''' </summary>
        Friend Shared Function NextDocumentNumber(ByVal BookId As Integer, ByVal ConnectionString As String) As Integer
            CLS_BaseDataObject.Execute("UPDATE dbCONF_BLOQ SET FOLIO_ACT = FOLIO_ACT + 1 WHERE CVE_BLOQ = @p0", ConnectionString, CLS_BaseDataObject.Params(BookId))
            Return CInt(CLS_BaseDataObject.Scalar("SELECT FOLIO_ACT FROM dbCONF_BLOQ WHERE CVE_BLOQ = @p0", ConnectionString, CLS_BaseDataObject.Params(BookId)))
        End Function

    End Class

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

    ''' <summary>
    ''' Creation of books and the columns of their tables.
    ''' </summary>
    Public Module MOD_Funciones

        ''' <summary>
        ''' A book on the template given, with its columns; its id. A registered template is shared (as the books of a series
        ''' share theirs), a new one is registered first.
        ''' </summary>
        Public Function CreateBook(ByVal BookName As String, ByVal Description As String, ByVal Active As Boolean, ByVal Template As BusinessLayer.CLS_Template,
                                   ByVal PerMonth As Boolean, ByVal ConnectionString As String) As Integer
            Template.ConnectionString = ConnectionString
            If Template.Id <= 0 Then Template.Insert()
            Return New BusinessLayer.CLS_Book() With {.ConnectionString = ConnectionString}.CreateBook(NewInfo(BookName, Description, Active, PerMonth), Template, True)
        End Function

        ''' <summary>
        ''' A book on a new empty template of its name (panel height given); its id.
        ''' </summary>
        Public Function CreateBook(ByVal BookName As String, ByVal Description As String, ByVal Active As Boolean, ByVal PerMonth As Boolean,
                                   ByVal PnlHeight As Integer, ByVal ConnectionString As String) As Integer
            Dim Template As New BusinessLayer.CLS_Template With {.Description = BookName, .PnlHeight = PnlHeight, .ConnectionString = ConnectionString}
            Template.Insert()
            Return New BusinessLayer.CLS_Book() With {.ConnectionString = ConnectionString}.CreateBook(NewInfo(BookName, Description, Active, PerMonth), Template, False)
        End Function

        ''' <summary>
        ''' A book that shares the template TemplateId, with the fixed columns alone; its id.
        ''' </summary>
        Public Function CreateBookOnlyWithFixedFields(ByVal BookName As String, ByVal Description As String, ByVal PerMonth As Boolean,
                                                      ByVal TemplateId As Integer, ByVal ConnectionString As String) As Integer
            Dim Template As New BusinessLayer.CLS_Template(TemplateId) With {.ConnectionString = ConnectionString}
            Return New BusinessLayer.CLS_Book() With {.ConnectionString = ConnectionString}.CreateBook(NewInfo(BookName, Description, True, PerMonth), Template, False)
        End Function

        Private Function NewInfo(ByVal BookName As String, ByVal Description As String, ByVal Active As Boolean, ByVal PerMonth As Boolean) As CLS_BookInfo
            Return New CLS_BookInfo With {.Name = BookName, .Description = Description, .PerMonth = PerMonth,
                                          .Status = If(Active, CLS_BookInfo.eStatus.Activo, CLS_BookInfo.eStatus.Inactivo)}
        End Function

        ''' <summary>
        ''' The columns (no rows) of the header table of the book, Nothing when it doesn't exist.
        ''' </summary>
        Public Function GetHeaderTableSchema(ByVal BookName As String) As DataTable
            Return CLS_BaseDataObject.TableSchema(New CLS_MAESTRA().GetHeaderTableName(BookName), PROCNASA.[GLOBAL].CONFIG.SystemConnectionString)
        End Function

        Public Function GetDetailsTableSchema(ByVal BookName As String) As DataTable
            Return CLS_BaseDataObject.TableSchema(New CLS_MAESTRA().GetDetailTableName(BookName), PROCNASA.[GLOBAL].CONFIG.SystemConnectionString)
        End Function

        ''' <summary>
        ''' True for a SQL Server older than 2005 (product version below 9), whose long texts are TEXT.
        ''' </summary>
        Public Function SQLIsLowerThan2005(ByVal Version As String) As Boolean
            Dim Major As Integer
            Return Integer.TryParse(If(Version, "").Split("."c)(0), Major) AndAlso Major < 9
        End Function

    End Module

End Namespace
