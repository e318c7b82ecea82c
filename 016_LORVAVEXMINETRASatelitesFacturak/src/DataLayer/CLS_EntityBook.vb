Imports System.Reflection
Imports LORVAVEX.PROCNASA.DataAccess

Namespace DataLayer

    ''' <summary>
    ''' Libro de eBook cuyos campos de encabezado son las propiedades simples de una entidad: da su estructura
    ''' (plantilla para crear el libro), lee sus renglones y los graba. Id se guarda como NUM_DOC.
    ''' </summary>
    Partial Friend Class CLS_EntityBook(Of T As New)

        ''' <summary>
        ''' Set once in the constructor. Every table lookup resolves the active book by this name
        ''' through HeaderTableName.
        ''' </summary>
        Public ReadOnly Property BookName As String
        Public Property ConnectionString As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString

        Public Sub New(ByVal BookName As String)
            Me.BookName = BookName
        End Sub

        ''' <summary>
        ''' Nullable is unwrapped first. Decimal, Date and String are not primitive, so they are
        ''' listed apart from IsPrimitive.
        ''' </summary>
        Private Shared Function Simple(ByVal Type As Type) As Boolean
            Dim t As Type = If(Nullable.GetUnderlyingType(Type), Type)
            Return t.IsPrimitive OrElse t.IsEnum OrElse t Is GetType(String) OrElse t Is GetType(Decimal) OrElse t Is GetType(Date)
        End Function

        Public Shared ReadOnly Property Fields As List(Of PropertyInfo)
            Get
                ' These are the readable, writable, non-indexed, simple public instance
                ' properties. Id is left out because it is stored as NUM_DOC, and Usuario in any
                ' casing because it is stored as USUARIO. The list is rebuilt by reflection on
                ' each access. Save binds @p i to the i-th property of this list, and GetStructure
                ' lays out the fields in the same order.
                Return GetType(T).GetProperties(BindingFlags.Public Or BindingFlags.Instance).Where(
                    Function(p) p.CanRead AndAlso p.CanWrite AndAlso p.GetIndexParameters().Length = 0 AndAlso Simple(p.PropertyType) AndAlso p.Name <> "Id" AndAlso
                                Not String.Equals(p.Name, "Usuario", StringComparison.OrdinalIgnoreCase)).ToList()
            End Get
        End Property

        ''' <summary>La propiedad Usuario de la entidad, que se guarda en la columna USUARIO de todo libro.</summary>
        Private Shared ReadOnly Property Owner As PropertyInfo
            Get
                ' The lookup ignores case, matching the exclusion in Fields. It is Nothing when
                ' the entity has no such property.
                Return GetType(T).GetProperty("Usuario", BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
            End Get
        End Property

        Public Function TableName() As String
            ' This is empty when no active book has this name; GetTable, Save and SaveCreatingBook
            ' check for that.
            Return HeaderTableName(ConnectionString, BookName)
        End Function

        Public Function Read(ByVal Row As DataRow) As T
            Dim entity As New T
            Dim idProperty As PropertyInfo = GetType(T).GetProperty("Id")
            ' ChangeType lets Id be any numeric type that NUM_DOC converts to.
            If idProperty IsNot Nothing AndAlso Row.Table.Columns.Contains("NUM_DOC") AndAlso Not IsDBNull(Row("NUM_DOC")) Then
                idProperty.SetValue(entity, Convert.ChangeType(Row("NUM_DOC"), idProperty.PropertyType))
            End If
            For Each p As PropertyInfo In Fields
                ' A missing column or a null value leaves the property at the default of the new
                ' T.
                If Not Row.Table.Columns.Contains(p.Name) OrElse IsDBNull(Row(p.Name)) Then Continue For
                Dim t As Type = If(Nullable.GetUnderlyingType(p.PropertyType), p.PropertyType)
                Dim value As Object = Row(p.Name)
                If t.IsEnum Then
                    value = [Enum].ToObject(t, Convert.ToInt32(value))
                ElseIf t Is GetType(Boolean) Then
                    ' A numeric text that is not zero, or the text "True", gives True. For example
                    ' 1 gives True, "0" gives False, and "True" has a Val of 0 but matches the
                    ' text test.
                    value = Val(value.ToString()) <> 0 OrElse String.Equals(value.ToString(), "True", StringComparison.OrdinalIgnoreCase)
                Else
                    ' Conversion goes to the underlying type, so a column typed float or int still
                    ' fills a Decimal or Nullable property.
                    value = Convert.ChangeType(value, t)
                End If
                p.SetValue(entity, value)
            Next
            If Owner IsNot Nothing AndAlso Row.Table.Columns.Contains("USUARIO") AndAlso Not IsDBNull(Row("USUARIO")) Then Owner.SetValue(entity, Row("USUARIO").ToString())
            Return entity
        End Function

        Public Function GetTable(ByVal Where As String, ByVal ParamArray Values As Object()) As DataTable
            Dim table As String = TableName()
            If String.IsNullOrEmpty(table) Then Return New DataTable()
            ' Documents with a number of 0 or less are excluded. Where is appended as raw SQL
            ' after "and", and its @p0, @p1… placeholders take Values in order.
            Dim sql As String = String.Format("select * from {0} where NUM_DOC > 0", table)
            If Not String.IsNullOrEmpty(Where) Then sql &= " and " & Where
            Return QueryTable(ConnectionString, sql & " order by NUM_DOC", Values)
        End Function

        Public Function GetAll(ByVal Where As String, ByVal ParamArray Values As Object()) As List(Of T)
            Return (From row As DataRow In GetTable(Where, Values).Rows Select Read(row)).ToList()
        End Function

        ''' <summary>Graba la entidad: actualiza el renglón Id si existe, si no lo inserta con el siguiente NUM_DOC. Devuelve el Id.</summary>
        Public Function Save(ByVal Entity As T, ByVal Id As Integer) As Integer
            Dim table As String = TableName()
            ' Save never creates the book; SaveCreatingBook creates it first.
            If String.IsNullOrEmpty(table) Then Throw New Exception(String.Format("No existe el libro {0}.", BookName))
            Dim names As New List(Of String)
            Dim values As New List(Of Object)
            For Each p As PropertyInfo In Fields
                Dim value As Object = p.GetValue(Entity)
                If value IsNot Nothing AndAlso value.GetType().IsEnum Then value = Convert.ToInt32(value)
                If TypeOf value Is Boolean Then value = If(CBool(value), 1, 0)
                ' Date.MinValue is treated as no date, and CreateCommand sends Nothing as DBNull.
                If TypeOf value Is Date AndAlso CDate(value) = Date.MinValue Then value = Nothing
                names.Add(p.Name)
                values.Add(value)
            Next
            ' The entity's Usuario is used when it has a value, otherwise the logged-in user's
            ' Login.
            Dim user As String = If(If(Owner Is Nothing, Nothing, CStr(Owner.GetValue(Entity))), LORVAVEX.PROCNASA.[GLOBAL].gUsuario.Login)
            ' An update happens only for a positive Id whose row exists. A positive Id with no row
            ' is inserted under that same number.
            If Id > 0 AndAlso CInt(Scalar(ConnectionString, String.Format("select count(*) from {0} where NUM_DOC = @p0", table), Id)) > 0 Then
                ' For properties A and B this gives "A = @p0, B = @p1". The user is then @p2 and
                ' the Id @p3. With no fields, only ULTIMOUSR is set. USUARIO and FHA_ALTA are left
                ' unchanged.
                Dim sets As String = String.Join(", ", names.Select(Function(n, i) String.Format("{0} = @p{1}", n, i)))
                values.Add(user) : values.Add(Id)
                Execute(ConnectionString, String.Format("update {0} set {1}{2}ULTIMOUSR = @p{3} where NUM_DOC = @p{4}", table, sets, If(sets = "", "", ", "), names.Count, names.Count + 1), values.ToArray())
                Return Id
            End If
            ' Documents deleted by the eBook framework stay in the book under their numbers made negative; new numbers follow those too.
            If Id <= 0 Then Id = CInt(Scalar(ConnectionString, String.Format("select isnull(max(abs(NUM_DOC)), 0) + 1 from {0}", table)))
            ' Each name carries a trailing ", " so the fixed columns can follow. With A and B this
            ' gives "A, B, " and "@p0, @p1, ". The user @p2 fills both USUARIO and ULTIMOUSR, and
            ' the Id is @p3.
            Dim columns As String = String.Join("", names.Select(Function(n) n & ", "))
            Dim marks As String = String.Join("", names.Select(Function(n, i) String.Format("@p{0}, ", i)))
            values.Add(user) : values.Add(Id)
            Execute(ConnectionString, String.Format("insert into {0} ({1}USUARIO, ULTIMOUSR, FHA_ALTA, NUM_DOC) values ({2}@p{3}, @p{3}, getdate(), @p{4})", table, columns, marks, names.Count, names.Count + 1), values.ToArray())
            ' Only the insert path moves the folio, and KeepBookFolio only raises it, never lowers
            ' it.
            KeepBookFolio(ConnectionString, BookName, Id)
            Return Id
        End Function

        Public Function Delete(ByVal Id As Integer) As Integer
            ' This removes the row itself rather than negating its number, and returns the count
            ' of rows deleted.
            Return Execute(ConnectionString, String.Format("delete from {0} where NUM_DOC = @p0", TableName()), Id)
        End Function

    End Class

End Namespace
