Imports System.Reflection
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer

Namespace LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

    ''' <summary>
    ''' The documents of a book as objects of T: each public property of T with a simple type (text, number, date,
    ''' yes/no) is a header field of the book, Id is its document number (NUM_DOC). The default books (companies,
    ''' clients, suppliers, accounts…) and the internal books (connections, mail templates…) keep their objects this
    ''' way; the book is created from the fields of T the first time that an object is saved.
    ''' </summary>
    Friend Class CLS_BookEntity(Of T As New)

        ''' <summary>
        ''' Name under which the book is looked up, written through Functions and given to the
        ''' returned DataTable; it is also the template's description.
        ''' </summary>
        Public ReadOnly BookName As String
        Public ReadOnly Description As String
        ''' <summary>
        ''' The raw value, possibly empty, is what CLS_MAESTRA and CLS_Book receive; queries and
        ''' writes run on Connection instead.
        ''' </summary>
        Public Property ConnectionString As String

        Public Sub New(ByVal BookName As String, ByVal Description As String, Optional ByVal ConnectionString As String = Nothing)
            Me.BookName = BookName
            Me.Description = Description
            Me.ConnectionString = ConnectionString
        End Sub

        ''' <summary>
        ''' An empty or Nothing ConnectionString falls back to the system connection string.
        ''' </summary>
        Private ReadOnly Property Connection As String
            Get
                Return If(String.IsNullOrEmpty(ConnectionString), PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, ConnectionString)
            End Get
        End Property

        ''' <summary>
        ''' Rebuilt by reflection on each access. Id in any letter case is left out, as are
        ''' indexers, properties that cannot be both read and written, and types that FieldType maps
        ''' to Nothing. The remaining order sets layout positions and parameter numbers.
        ''' </summary>
        Private Shared ReadOnly Property Fields As List(Of PropertyInfo)
            Get
                Return GetType(T).GetProperties(BindingFlags.Public Or BindingFlags.Instance).
                    Where(Function(p) p.CanRead AndAlso p.CanWrite AndAlso p.GetIndexParameters().Length = 0 AndAlso Not String.Equals(p.Name, "Id", StringComparison.OrdinalIgnoreCase) AndAlso FieldType(p.PropertyType) IsNot Nothing).ToList()
            End Get
        End Property

        ''' <summary>
        ''' Nullable types are unwrapped first, so Integer? gives NUMERO. Enums count as numbers.
        ''' Any other type gives Nothing, which drops the property from Fields.
        ''' </summary>
        Private Shared Function FieldType(ByVal Type As Type) As String
            Type = If(Nullable.GetUnderlyingType(Type), Type)
            If Type Is GetType(String) OrElse Type Is GetType(Char) Then Return "TEXTO"
            If Type Is GetType(Date) Then Return "FECHA"
            If Type Is GetType(Boolean) Then Return "SINO"
            If Type.IsEnum OrElse {GetType(Integer), GetType(Long), GetType(Short), GetType(Decimal), GetType(Double), GetType(Single), GetType(Byte)}.Contains(Type) Then Return "NUMERO"
            Return Nothing
        End Function

        ''' <summary>
        ''' The structure of the book: one header field per property of T.
        ''' </summary>
        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Dim Template As New CLS_Template With {.Description = BookName, .Version = "1.0.0.0", .Fields = New CLS_Template_Field_Collection()}
            Dim Position As Integer = 0
            For Each Field In Fields
                ' Text fields get length 4001 and the other types 0. Each field sits 20 units
                ' below the previous one, so the third field (Position 2) gets Coord_Y 40 and
                ' TabIndex 8.
                Template.Fields.Add(New CLS_Template_Fields With {.FieldName = Field.Name, .Description = Field.Name, .FieldType = FieldType(Field.PropertyType), .SectionType = "E"c,
                                                                  .Length = If(FieldType(Field.PropertyType) = "TEXTO", 4001, 0), .Coord_X = 5, .Coord_Y = Position * 20, .TabIndex = Position * 4, .Width = 200})
                Position += 1
            Next
            Return New CLS_BookStructure(AssemblyName, New CLS_BookInfo With {.Name = BookName, .Description = Description}, Description, Template)
        End Function

        ''' <summary>
        ''' The header rows of the live documents (NUM_DOC &gt; 0) that meet the condition (on the columns, values @p0…).
        ''' </summary>
        Public Function GetTable(ByVal Condition As String, ByVal ParamArray Values() As Object) As DataTable
            ' When the book has no header table yet (nothing saved), an empty table named BookName
            ' with no columns comes back, so FindAll gives an empty list.
            Dim Table As String = New CLS_MAESTRA() With {.ConnectionString = ConnectionString}.GetHeaderTableName(BookName)
            If String.IsNullOrEmpty(Table) Then Return New DataTable(BookName)
            ' Condition goes into the SQL as written, inside parentheses after NUM_DOC > 0. Values
            ' become @p0, @p1… in order. Rows made negative by Delete never match.
            Dim Result = CLS_BaseDataObject.Query(String.Format("SELECT * FROM {0} WHERE NUM_DOC > 0{1} ORDER BY NUM_DOC", Table, If(String.IsNullOrEmpty(Condition), "", " AND (" & Condition & ")")),
                                                  Connection, CLS_BaseDataObject.Params(Values))
            Result.TableName = BookName
            Return Result
        End Function

        Public Function GetTable() As DataTable
            Return GetTable(Nothing)
        End Function

        Public Function FindAll() As List(Of T)
            Return FindAll(Nothing)
        End Function

        Public Function FindFirst() As T
            Return FindFirst(Nothing)
        End Function

        Public Function FindAll(ByVal Condition As String, ByVal ParamArray Values() As Object) As List(Of T)
            ' Each row becomes a new T through ToEntity, kept in NUM_DOC order.
            Return GetTable(Condition, Values).Rows.Cast(Of DataRow).Select(AddressOf ToEntity).ToList()
        End Function

        Public Function FindFirst(ByVal Condition As String, ByVal ParamArray Values() As Object) As T
            ' Takes the lowest live NUM_DOC; with no match it returns the default of T.
            Return FindAll(Condition, Values).FirstOrDefault()
        End Function

        ''' <summary>
        ''' The objects whose fields equal the non-empty text and non-zero number fields of the example.
        ''' </summary>
        Public Function FindBy(ByVal Example As T) As List(Of T)
            Dim Conditions As New List(Of String)
            Dim Values As New List(Of Object)
            Dim IdProperty = GetType(T).GetProperty("Id")
            ' Id is converted with CInt; only a positive Id filters by document number.
            If IdProperty IsNot Nothing AndAlso CInt(IdProperty.GetValue(Example)) > 0 Then
                Conditions.Add("NUM_DOC = @p0")
                Values.Add(IdProperty.GetValue(Example))
            End If
            For Each Field In Fields
                Dim Value = Field.GetValue(Example)
                ' Booleans and dates are always skipped, since their defaults (False,
                ' Date.MinValue) cannot be told from a value that was set.
                If Value Is Nothing OrElse (TypeOf Value Is String AndAlso CStr(Value) = "") OrElse TypeOf Value Is Boolean OrElse TypeOf Value Is Date Then Continue For
                ' Zero numbers are skipped, including enums whose value is 0.
                If Not TypeOf Value Is String AndAlso Not TypeOf Value Is Char AndAlso Convert.ToDecimal(Value) = 0 Then Continue For
                ' Parameter numbers follow Values.Count. For example, Id 7, Name "Ana" and Amount
                ' 0 give "NUM_DOC = @p0 AND [Name] = @p1" with values {7, "Ana"}.
                Conditions.Add(String.Format("[{0}] = @p{1}", Field.Name, Values.Count))
                Values.Add(If(TypeOf Value Is [Enum], CObj(Convert.ToInt32(Value)), Value))
            Next
            ' With no conditions the joined text is empty, which GetTable treats as no filter, so
            ' every live document is returned.
            Return FindAll(String.Join(" AND ", Conditions), Values.ToArray())
        End Function

        Private Function ToEntity(ByVal Row As DataRow) As T
            Dim Item As New T()
            Dim IdProperty = GetType(T).GetProperty("Id")
            ' NUM_DOC is converted to the type of Id.
            If IdProperty IsNot Nothing AndAlso IdProperty.CanWrite Then IdProperty.SetValue(Item, Convert.ChangeType(Row("NUM_DOC"), IdProperty.PropertyType))
            For Each Field In Fields
                ' A missing column or a DBNull leaves the property at the value New T gave it.
                If Not Row.Table.Columns.Contains(Field.Name) OrElse IsDBNull(Row(Field.Name)) Then Continue For
                Dim Type As Type = If(Nullable.GetUnderlyingType(Field.PropertyType), Field.PropertyType)
                ' Enums are stored as integers by Save, so they are rebuilt with Enum.ToObject.
                ' The type is unwrapped first, since ChangeType is given the underlying type
                ' rather than the Nullable one.
                Field.SetValue(Item, If(Type.IsEnum, [Enum].ToObject(Type, Convert.ToInt32(Row(Field.Name))), Convert.ChangeType(Row(Field.Name), Type)))
            Next
            Return Item
        End Function

        ''' <summary>
        ''' Saves the object as a new document (Id 0, which takes its number) or over its document; its Id.
        ''' </summary>
        Public Function Save(ByVal Item As T) As Integer
            Dim Book As New CLS_Book() With {.ConnectionString = ConnectionString}
            ' Runs before every write, using the structure built from the current properties of T,
            ' so the book matches T before Functions inserts or updates.
            Book.VerifyBookStruct(GetBookStructure(String.Empty), False)
            ' Enum values are written as Int32, matching how FindBy and ToEntity handle them.
            Dim Values = Fields.Select(Function(f) New CLS_FieldValues(f.Name, If(TypeOf f.GetValue(Item) Is [Enum], CObj(Convert.ToInt32(f.GetValue(Item))), f.GetValue(Item)),
                                                                         Kind(FieldType(f.PropertyType)))).ToList()
            Dim IdProperty = GetType(T).GetProperty("Id")
            ' With no Id property the object is always inserted as a new document.
            Dim Id As Integer = If(IdProperty Is Nothing, 0, CInt(IdProperty.GetValue(Item)))
            If Id > 0 Then
                Functions.UpdateinBook(BookName, Values, Nothing, Id, Connection)
            Else
                Id = Functions.InsertinBook(BookName, Values, Nothing, Connection)
                ' The new number is written back into Item, so a second Save of the same object
                ' updates it instead of inserting again.
                If IdProperty IsNot Nothing AndAlso IdProperty.CanWrite Then IdProperty.SetValue(Item, Convert.ChangeType(Id, IdProperty.PropertyType))
            End If
            Return Id
        End Function

        ''' <summary>
        ''' Marks the document deleted (negative NUM_DOC, as the code deletes documents).
        ''' </summary>
        Public Function Delete(ByVal Id As Integer) As Integer
            Dim Table As String = New CLS_MAESTRA() With {.ConnectionString = ConnectionString}.GetHeaderTableName(BookName)
            ' When the book has no header table there is nothing to mark, and 0 is returned.
            If String.IsNullOrEmpty(Table) Then Return 0
            ' Only the header row changes; NUM_DOC 5 becomes -5, so it drops out of GetTable. A
            ' second Delete(5) finds no row with NUM_DOC 5.
            Return CLS_BaseDataObject.Execute(String.Format("UPDATE {0} SET NUM_DOC = NUM_DOC * -1 WHERE NUM_DOC = @p0", Table), Connection, CLS_BaseDataObject.Params(Id))
        End Function

        ''' <summary>
        ''' Anything other than NUMERO, FECHA or SINO, including TEXTO and Nothing, maps to Texto.
        ''' </summary>
        Private Shared Function Kind(ByVal TemplateType As String) As ModEnums.FieldType
            Select Case TemplateType
                Case "NUMERO" : Return ModEnums.FieldType.Numero
                Case "FECHA" : Return ModEnums.FieldType.Fecha
                Case "SINO" : Return ModEnums.FieldType.SINO
                Case Else : Return ModEnums.FieldType.Texto
            End Select
        End Function

    End Class

End Namespace
