Imports System.Data.Common
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer

Namespace LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer

    ''' <summary>
    ''' Base of the data objects of the books: runs statements on its ConnectionString (the system database of the
    ''' project when not set) through SqlHelper, and reads the names and columns of the books' tables.
    ''' </summary>
    Public Class CLS_BaseDataObject

        Private m_ConnectionString As String

        Public Property ConnectionString As String
            Get
                If String.IsNullOrEmpty(m_ConnectionString) Then Return PROCNASA.[GLOBAL].CONFIG.SystemConnectionString
                Return m_ConnectionString
            End Get
            Set(ByVal value As String)
                m_ConnectionString = value
            End Set
        End Property

        Public Function ExecuteDatatable(ByVal CommandText As String, Optional ByVal Parameters As Hashtable = Nothing, Optional ByVal Unused As Object = Nothing) As DataTable
            Return Query(CommandText, ConnectionString, Parameters)
        End Function

        Public Function ExecuteNonQuery(ByVal CommandText As String, Optional ByVal Parameters As Hashtable = Nothing, Optional ByVal Unused As Object = Nothing) As Integer
            Return Execute(CommandText, ConnectionString, Parameters)
        End Function

        Public Function ExecuteScalar(ByVal CommandText As String, Optional ByVal Parameters As Hashtable = Nothing, Optional ByVal Unused As Object = Nothing) As Object
            Return Scalar(CommandText, ConnectionString, Parameters)
        End Function

        ''' <summary>
        ''' The columns of the header table of the book (no rows), or Nothing when the book doesn't exist.
        ''' </summary>
        Public Function GetHeaderTableSchema(ByVal BookName As String) As DataTable
            Return TableSchema(New eBOOK.DataLayer.CLS_MAESTRA() With {.ConnectionString = ConnectionString}.GetHeaderTableName(BookName), ConnectionString)
        End Function

        ''' <summary>
        ''' The header table of the book on another database.
        ''' </summary>
        Public Function GetHeaderTableNameConcentrador(ByVal BookId As Integer, ByVal RemoteConnectionString As String) As String
            Return New eBOOK.DataLayer.CLS_MAESTRA() With {.ConnectionString = RemoteConnectionString}.GetHeaderTableName(BookId)
        End Function

        ''' <summary>
        ''' Adds the field to the template of the book (TemplateId) when the template has no field of that name;
        ''' Position places it (Y = 20 per position, tab index = 4 per position). The number of fields added.
        ''' </summary>
        Public Function CheckFieldinTemplate(ByVal Position As Integer, ByVal Type As eBOOK.DataLayer.ModEnums.FieldType, ByVal FieldName As String, ByVal TemplateId As Integer, ByVal Documentation As String, ByVal Length As Integer) As Integer
            Return CheckFieldinTemplate(Position, Type, FieldName, FieldName, TemplateId, Documentation, Length, 112, False, 0, String.Empty)
        End Function

        Public Function CheckFieldinTemplate(ByVal Position As Integer, ByVal Type As eBOOK.DataLayer.ModEnums.FieldType, ByVal FieldName As String, ByVal Description As String, ByVal TemplateId As Integer, ByVal Documentation As String,
                                             ByVal Length As Integer, ByVal Width As Integer, ByVal IsBaseField As Boolean, ByVal Column As Integer, ByVal BaseOrder As String) As Integer
            If TemplateId <= 0 Then Return 0
            Dim Exists = Scalar("SELECT COUNT(*) FROM dbDOC_GRL01 WHERE CVE_DOC = @p0 AND NOMBRE = @p1", ConnectionString, Params(TemplateId, FieldName))
            If CInt(Exists) > 0 Then Return 0
            Dim Field As New eBook.BusinessLayer.CLS_Template_Fields With {
                .FieldName = FieldName, .Description = Description, .FieldType = eBOOK.DataLayer.ModEnums.TemplateType(Type), .Length = Length, .Width = Width,
                .Coord_X = 5 + Column * 200, .Coord_Y = Position * 20, .TabIndex = Position * 4, .SectionType = "E"c, .Documentation = Documentation,
                .BaseField = If(IsBaseField, Val(BaseOrder), 0)}
            eBook.BusinessLayer.CLS_Template.InsertField(TemplateId, Field, ConnectionString)
            Return 1
        End Function

        ''' <summary>
        ''' The columns (no rows) of a table, or Nothing when the name is empty.
        ''' </summary>
        Friend Shared Function TableSchema(ByVal TableName As String, ByVal ConnectionString As String) As DataTable
            If String.IsNullOrEmpty(TableName) Then Return Nothing
            Return Query(String.Format("SELECT * FROM {0} WHERE 1 = 0", TableName), ConnectionString, Nothing)
        End Function

#Region " Statements with parameters (@p0, @p1…)"

        Friend Shared Function Params(ByVal ParamArray Values() As Object) As Hashtable
            Dim Result As New Hashtable()
            For i As Integer = 0 To Values.Length - 1
                Result("@p" & i) = Values(i)
            Next
            Return Result
        End Function

        Friend Shared Function Query(ByVal CommandText As String, ByVal ConnectionString As String, ByVal Parameters As Hashtable) As DataTable
            Return SqlHelper.Execute(CommandText, ConnectionString, 30, CommandType.Text, Parameters, Nothing,
                                     Function(Command)
                                         Dim Table As New DataTable()
                                         Using Reader As DbDataReader = Command.ExecuteReader()
                                             Table.Load(Reader)
                                         End Using
                                         Return Table
                                     End Function)
        End Function

        Friend Shared Function Execute(ByVal CommandText As String, ByVal ConnectionString As String, ByVal Parameters As Hashtable) As Integer
            Return SqlHelper.Execute(CommandText, ConnectionString, 30, CommandType.Text, Parameters, Nothing, Function(Command) Command.ExecuteNonQuery())
        End Function

        Friend Shared Function Scalar(ByVal CommandText As String, ByVal ConnectionString As String, ByVal Parameters As Hashtable) As Object
            Return SqlHelper.Execute(CommandText, ConnectionString, 30, CommandType.Text, Parameters, Nothing, Function(Command) Command.ExecuteScalar())
        End Function

#End Region

    End Class


    ''' <summary>
    ''' Types of the values of a book field (CLS_FieldValues): several names stand for the same kind.
    ''' </summary>
    Public Module ModEnums

        Public Enum FieldType
            Texto = 0
            Caracter = 1
            [Char] = 2
            [String] = 3
            string_data = 4
            Clave = 5
            Numero = 10
            Numerico = 11
            Number = 12
            decimal_data = 13
            eTypeNumeric = 14
            Fecha = 20
            DateTime = 21
            SINO = 30
        End Enum

        ''' <summary>
        ''' The template type (TEXTO, NUMERO, FECHA, SINO) of a value type.
        ''' </summary>
        Friend Function TemplateType(ByVal Type As FieldType) As String
            Select Case CInt(Type)
                Case 10 To 19 : Return "NUMERO"
                Case 20 To 29 : Return "FECHA"
                Case 30 : Return "SINO"
                Case Else : Return "TEXTO"
            End Select
        End Function

    End Module

    ''' <summary>
    ''' Registry of the books' tables (dbMAESTRA): the header and detail table of a book, by name or id.
    ''' </summary>
    Public Class CLS_MAESTRA
        Inherits CLS_BaseDataObject

        ''' <summary>
        ''' The header table (dbENC&lt;id&gt;) of the active book of that name, or an empty string.
        ''' </summary>
        Public Function GetHeaderTableName(ByVal BookName As String) As String
            Return TableName("TAB_ENC", "b.DES_BLOQ = @p0 AND b.ESTATUS = 'A'", BookName)
        End Function

        Public Function GetHeaderTableName(ByVal BookId As Integer) As String
            Return TableName("TAB_ENC", "b.CVE_BLOQ = @p0", BookId)
        End Function

        Public Function GetDetailTableName(ByVal BookName As String) As String
            Return TableName("TAB_DET", "b.DES_BLOQ = @p0 AND b.ESTATUS = 'A'", BookName)
        End Function

        Public Function GetDetailTableName(ByVal BookId As Integer) As String
            Return TableName("TAB_DET", "b.CVE_BLOQ = @p0", BookId)
        End Function

        Private Function TableName(ByVal Column As String, ByVal Condition As String, ByVal Key As Object) As String
            Dim Result = Scalar(String.Format("SELECT m.{0} FROM dbCONF_BLOQ b INNER JOIN dbMAESTRA m ON m.CVE_BLOQ = b.CVE_BLOQ WHERE {1} ORDER BY b.CVE_BLOQ DESC", Column, Condition),
                                ConnectionString, Params(Key))
            If Result Is Nothing OrElse IsDBNull(Result) Then Return String.Empty
            Return CStr(Result).Trim()
        End Function

    End Class

    ''' <summary>
    ''' The book registry (dbCONF_BLOQ) by name.
    ''' </summary>
    Public Class CLS_Conf_Bloq
        Inherits CLS_BaseDataObject

        Public Function GetBookId(ByVal BookName As String) As Integer
            Dim Result = Scalar("SELECT CVE_BLOQ FROM dbCONF_BLOQ WHERE DES_BLOQ = @p0 AND ESTATUS = 'A' ORDER BY CVE_BLOQ DESC", ConnectionString, Params(BookName))
            Return If(Result Is Nothing OrElse IsDBNull(Result), 0, CInt(Result))
        End Function

    End Class

    ''' <summary>
    ''' Writes a document of a book: InsertinBook adds the header (and detail) rows with the next document number of
    ''' the book; UpdateinBook changes the header fields of a document, and its lines when lines are given.
    ''' </summary>
    Public Module Functions

        ''' <summary>
        ''' The header table of the active book of that name.
        ''' </summary>
        Public Function GetHeaderTableName(ByVal BookName As String, Optional ByVal ConnectionString As String = Nothing) As String
            Return New eBOOK.DataLayer.CLS_MAESTRA() With {.ConnectionString = ConnectionString}.GetHeaderTableName(BookName)
        End Function

        ''' <summary>
        ''' The document number of the new document (its header row, and one detail row per list of Details).
        ''' </summary>
        Public Function InsertinBook(ByVal Book As Object, ByVal Header As List(Of CLS_FieldValues), ByVal Details As List(Of List(Of CLS_FieldValues)), Optional ByVal ConnectionString As String = Nothing) As Integer
            Dim BookId As Integer = ResolveBook(Book, ConnectionString)
            If String.IsNullOrEmpty(ConnectionString) Then ConnectionString = PROCNASA.[GLOBAL].CONFIG.SystemConnectionString
            Dim Maestra As New eBOOK.DataLayer.CLS_MAESTRA() With {.ConnectionString = ConnectionString}
            Dim NumDoc As Integer = eBook.BusinessLayer.CLS_Book.NextDocumentNumber(BookId, ConnectionString)
            Dim Fixed As New List(Of CLS_FieldValues) From {
                New CLS_FieldValues("NUM_DOC", NumDoc, FieldType.Numero), New CLS_FieldValues("CVE_BLOQ", BookId, FieldType.Numero),
                New CLS_FieldValues("FHA_ALTA", Now, FieldType.Fecha), New CLS_FieldValues("USUARIO", PROCNASA.[GLOBAL].CONFIG.Username, FieldType.Texto)}
            InsertRow(Maestra.GetHeaderTableName(BookId), Fixed.Concat(Header.Where(Function(f) Not IsFixed(f.FieldName))), ConnectionString)
            If Details IsNot Nothing Then
                Dim Line As Integer = 0
                For Each Detail In Details
                    Line += 1
                    InsertLine(Maestra.GetDetailTableName(BookId), BookId, NumDoc, Line, Detail, ConnectionString)
                Next
            End If
            Return NumDoc
        End Function

        ''' <summary>
        ''' Sets the header fields of the document NumDoc, and with Details its lines; the number of header rows changed.
        ''' </summary>
        Public Function UpdateinBook(ByVal Book As Object, ByVal Header As List(Of CLS_FieldValues), ByVal Details As List(Of List(Of CLS_FieldValues)), ByVal NumDoc As Integer, Optional ByVal ConnectionString As String = Nothing) As Integer
            Dim BookId As Integer = ResolveBook(Book, ConnectionString)
            If String.IsNullOrEmpty(ConnectionString) Then ConnectionString = PROCNASA.[GLOBAL].CONFIG.SystemConnectionString
            Dim Fields = Header.Where(Function(f) Not IsFixed(f.FieldName)).ToList()
            Fields.Add(New CLS_FieldValues("ULTIMOUSR", PROCNASA.[GLOBAL].CONFIG.Username, FieldType.Texto))
            Dim Maestra As New eBOOK.DataLayer.CLS_MAESTRA() With {.ConnectionString = ConnectionString}
            Dim Result As Integer = UpdateRow(Maestra.GetHeaderTableName(BookId), Fields, ConnectionString, NumDoc)
            If Details IsNot Nothing AndAlso Details.Count > 0 Then
                ' Each line given rewrites the document's line in its place (its other columns stay); further lines are added, lines beyond them go.
                Dim Table As String = Maestra.GetDetailTableName(BookId)
                Dim Lines = CLS_BaseDataObject.Query(String.Format("SELECT NUM_REN FROM {0} WHERE NUM_DOC = @p0 ORDER BY NUM_REN", Table), ConnectionString, CLS_BaseDataObject.Params(NumDoc)).Rows.Cast(Of DataRow)().Select(Function(r) CInt(r(0))).ToList()
                Dim Last As Integer = If(Lines.Count = 0, 0, Lines.Last())
                For Index As Integer = 0 To Details.Count - 1
                    Dim LineFields = Details(Index).Where(Function(f) Not IsFixed(f.FieldName)).ToList()
                    If Index >= Lines.Count Then
                        Last += 1
                        InsertLine(Table, BookId, NumDoc, Last, LineFields, ConnectionString)
                    ElseIf LineFields.Count > 0 Then
                        UpdateRow(Table, LineFields, ConnectionString, NumDoc, Lines(Index))
                    End If
                Next
                For Each Line In Lines.Skip(Details.Count)
                    CLS_BaseDataObject.Execute(String.Format("DELETE FROM {0} WHERE NUM_DOC = @p0 AND NUM_REN = @p1", Table), ConnectionString, CLS_BaseDataObject.Params(NumDoc, Line))
                Next
            End If
            Return Result
        End Function

        ''' <summary>Sets the fields of the row NUM_DOC = Keys(0) (and NUM_REN = Keys(1)); the number of rows changed.</summary>
        Private Function UpdateRow(ByVal Table As String, ByVal Fields As List(Of CLS_FieldValues), ByVal ConnectionString As String, ByVal ParamArray Keys() As Integer) As Integer
            Dim Values As New List(Of Object)
            Dim Sets As New List(Of String)
            For Each Field In Fields
                Sets.Add(String.Format("[{0}] = @p{1}", Field.FieldName, Values.Count))
                Values.Add(Field.DbValue)
            Next
            Dim Where = Keys.Select(Function(k, i) String.Format("{0} = @p{1}", If(i = 0, "NUM_DOC", "NUM_REN"), Values.Count + i)).ToList()
            Values.AddRange(Keys.Cast(Of Object)())
            Return CLS_BaseDataObject.Execute(String.Format("UPDATE {0} SET {1} WHERE {2}", Table, String.Join(", ", Sets), String.Join(" AND ", Where)),
                                              ConnectionString, CLS_BaseDataObject.Params(Values.ToArray()))
        End Function

        Private Function IsFixed(ByVal Name As String) As Boolean
            Return eBook.BusinessLayer.CLS_Book.IsFixedColumn(Name)
        End Function

        Private Function ResolveBook(ByVal Book As Object, ByVal ConnectionString As String) As Integer
            If TypeOf Book Is String AndAlso Not IsNumeric(Book) Then
                Dim Id As Integer = New CLS_Conf_Bloq() With {.ConnectionString = ConnectionString}.GetBookId(CStr(Book))
                If Id <= 0 Then Throw New Exception(String.Format("No existe el libro {0}.", Book))
                Return Id
            End If
            Return CInt(Book)
        End Function

        ''' <summary>Writes the line Line of the document NumDoc of the book BookId in its detail table Table.</summary>
        Private Sub InsertLine(ByVal Table As String, ByVal BookId As Integer, ByVal NumDoc As Integer, ByVal Line As Integer, ByVal Fields As IEnumerable(Of CLS_FieldValues), ByVal ConnectionString As String)
            Dim Keys As New List(Of CLS_FieldValues) From {
                New CLS_FieldValues("NUM_DOC", NumDoc, FieldType.Numero), New CLS_FieldValues("NUM_REN", Line, FieldType.Numero),
                New CLS_FieldValues("CVE_BLOQ", BookId, FieldType.Numero)}
            InsertRow(Table, Keys.Concat(Fields.Where(Function(f) Not IsFixed(f.FieldName))), ConnectionString)
        End Sub

        Private Sub InsertRow(ByVal Table As String, ByVal Fields As IEnumerable(Of CLS_FieldValues), ByVal ConnectionString As String)
            Dim List = Fields.ToList()
            Dim Names = List.Select(Function(f) "[" & f.FieldName & "]")
            Dim Marks = List.Select(Function(f, i) "@p" & i)
            CLS_BaseDataObject.Execute(String.Format("INSERT INTO {0} ({1}) VALUES ({2})", Table, String.Join(", ", Names), String.Join(", ", Marks)),
                                       ConnectionString, CLS_BaseDataObject.Params(List.Select(Function(f) f.DbValue).ToArray()))
        End Sub

    End Module

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer

    ''' <summary>
    ''' A field of a book document and its value (InsertinBook, UpdateinBook).
    ''' </summary>
    Public Class CLS_FieldValues

        Public Property FieldName As String
        Public Property Value As Object
        Public Property Type As eBOOK.DataLayer.ModEnums.FieldType

        Public Sub New(ByVal FieldName As String, ByVal Value As Object)
            Me.New(FieldName, Value, eBOOK.DataLayer.ModEnums.FieldType.Texto)
        End Sub

        Public Sub New(ByVal FieldName As String, ByVal Value As Object, ByVal Type As eBOOK.DataLayer.ModEnums.FieldType)
            Me.FieldName = FieldName
            Me.Value = Value
            Me.Type = Type
        End Sub

        ''' <summary>
        ''' The value as the column takes it: numbers and dates converted from their text, empty ones as NULL.
        ''' </summary>
        Friend ReadOnly Property DbValue As Object
            Get
                If Value Is Nothing OrElse IsDBNull(Value) Then Return DBNull.Value
                Select Case eBOOK.DataLayer.ModEnums.TemplateType(Type)
                    Case "NUMERO"
                        If TypeOf Value Is String Then Return If(String.IsNullOrWhiteSpace(CStr(Value)), CObj(0D), CObj(CDec(Val(CStr(Value)))))
                        Return CDec(Value)
                    Case "FECHA"
                        If TypeOf Value Is String AndAlso String.IsNullOrWhiteSpace(CStr(Value)) Then Return DBNull.Value
                        Return CDate(Value)
                    Case "SINO"
                        Return CBool(Value)
                    Case Else
                        Return Value.ToString()
                End Select
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Connection data of a warehouse (016 CLS_AlmacenDAO).
    ''' </summary>
    Public Class CLS_AlmacenInfo
        Public Property Id As Integer
        Public Property SerieFactura As String
        Public Property IDAlmacen As String
        Public Property NombreAlmacen As String
        Public Property Servidor As String
        Public Property UsuarioConexion As String
        Public Property Pass As String
        Public Property BaseDatos As String
        Public Property Departamento As String
        Public Property Documento As String
    End Class

End Namespace
