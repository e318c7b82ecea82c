Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports CLS_BaseDataObject = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BaseDataObject

Namespace LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

    ''' <summary>
    ''' One document of a book: its header row (dtEnc) and detail rows (dtDet). SetNumDocto reads a document,
    ''' ImportDocument takes one of another book as a new document of this one; Save writes a new document (with the
    ''' next number of the book) or the changes of the one read, Update writes the changes of the one read, Delete marks it deleted.
    ''' </summary>
    Public Class CLS_Book_Document

        Public ReadOnly Book As CLS_BookInfo
        Public Property ConnectionString As String
        Public Property dtEnc As DataTable
        Public Property dtDet As DataTable
        Public Property NumDocto As Integer

        Public Sub New(ByVal Book As CLS_BookInfo)
            If Book Is Nothing Then Throw New ArgumentNullException(NameOf(Book), "El libro no existe.")
            Me.Book = Book
        End Sub

        Private ReadOnly Property Connection As String
            Get
                Return If(String.IsNullOrEmpty(ConnectionString), PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, ConnectionString)
            End Get
        End Property

        ''' <summary>
        ''' Reads the document NumDoc of the book; a number with no document leaves a new one (NumDocto 0), which Save writes.
        ''' </summary>
        Public Sub SetNumDocto(ByVal NumDoc As Integer)
            dtEnc = Read(Book.HeaderTableName, NumDoc)
            dtDet = Read(Book.DetailTableName, NumDoc)
            NumDocto = If(dtEnc.Rows.Count = 0, 0, NumDoc)
        End Sub

        Private Function Read(ByVal Table As String, ByVal NumDoc As Integer) As DataTable
            Return CLS_BaseDataObject.Query(String.Format("SELECT * FROM {0} WHERE NUM_DOC = @p0{1}", Table, If(Table = Book.DetailTableName, " ORDER BY NUM_REN", "")), Connection, CLS_BaseDataObject.Params(NumDoc))
        End Function

        ''' <summary>
        ''' Reads the document NumDoc of the book SourceBookId as a new, unsaved document of this book.
        ''' </summary>
        Public Sub ImportDocument(ByVal SourceBookId As Integer, ByVal NumDoc As Integer)
            Dim Source = New CLS_Book() With {.ConnectionString = ConnectionString}.GetBook(SourceBookId)
            If Source Is Nothing Then Throw New Exception(String.Format("No existe el libro {0}.", SourceBookId))
            NumDocto = 0
            dtEnc = Read(Source.HeaderTableName, NumDoc)
            dtDet = Read(Source.DetailTableName, NumDoc)
        End Sub

        ''' <summary>
        ''' Writes the header and detail rows as a new document of the book (the changes of the document read, when one
        ''' was read by its number); its number.
        ''' </summary>
        Public Function Save() As Integer
            If NumDocto > 0 Then
                Update()
                Return NumDocto
            End If
            NumDocto = CLS_Book.NextDocumentNumber(Book.Id, Connection)
            Dim Line As Integer = 0
            For Each Row As DataRow In dtEnc.Rows.Cast(Of DataRow).Take(1)
                Insert(Book.HeaderTableName, Row, Nothing)
            Next
            If dtDet IsNot Nothing Then
                For Each Row As DataRow In dtDet.Rows.Cast(Of DataRow).Where(Function(r) r.RowState <> DataRowState.Deleted)
                    Line += 1
                    Insert(Book.DetailTableName, Row, Line)
                Next
            End If
            SetNumDocto(NumDocto)
            Return NumDocto
        End Function

        Private Sub Insert(ByVal Table As String, ByVal Row As DataRow, ByVal Line As Object)
            Dim Columns = BookRows.Columns(Table, Connection)
            Dim Values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            For Each Column As DataColumn In Row.Table.Columns
                If Columns.Contains(Column.ColumnName) Then Values(Column.ColumnName) = Row(Column)
            Next
            Values("NUM_DOC") = NumDocto
            ' A book with a NumDocto field holds there the number of each document written.
            If Columns.Contains("NumDocto") Then Values("NumDocto") = NumDocto
            Values("CVE_BLOQ") = Book.Id
            Values("FHA_ALTA") = Now
            Values("USUARIO") = PROCNASA.[GLOBAL].CONFIG.Username
            If Line IsNot Nothing Then Values("NUM_REN") = Line
            CLS_BaseDataObject.Execute(String.Format("INSERT INTO {0} ({1}) VALUES ({2})", Table, String.Join(", ", Values.Keys.Select(Function(k) "[" & k & "]")),
                                                     String.Join(", ", Values.Keys.Select(Function(k, i) "@p" & i))), Connection, CLS_BaseDataObject.Params(Values.Values.ToArray()))
        End Sub

        ''' <summary>
        ''' Writes the header fields and the detail rows of the document read.
        ''' </summary>
        Public Function Update() As Integer
            Dim Result As Integer = 0
            For Each Row As DataRow In dtEnc.Rows
                Result += BookRows.UpdateRow(Book.HeaderTableName, Row, Connection, "NUM_DOC")
            Next
            If dtDet IsNot Nothing Then
                For Each Row As DataRow In dtDet.Rows.Cast(Of DataRow).ToList()
                    Select Case Row.RowState
                        Case DataRowState.Added
                            Dim Line = CLS_BaseDataObject.Scalar(String.Format("SELECT MAX(NUM_REN) FROM {0} WHERE NUM_DOC = @p0", Book.DetailTableName), Connection, CLS_BaseDataObject.Params(NumDocto))
                            Insert(Book.DetailTableName, Row, If(IsDBNull(Line) OrElse Line Is Nothing, 1, CInt(Line) + 1))
                        Case DataRowState.Deleted
                            CLS_BaseDataObject.Execute(String.Format("DELETE FROM {0} WHERE NUM_DOC = @p0 AND NUM_REN = @p1", Book.DetailTableName), Connection,
                                                       CLS_BaseDataObject.Params(NumDocto, Row("NUM_REN", DataRowVersion.Original)))
                        Case Else
                            Result += BookRows.UpdateRow(Book.DetailTableName, Row, Connection, "NUM_DOC", "NUM_REN")
                    End Select
                Next
            End If
            SetNumDocto(NumDocto)
            Return Result
        End Function

        ''' <summary>
        ''' Marks the document deleted (negative NUM_DOC in its header and detail).
        ''' </summary>
        Public Function Delete() As Integer
            CLS_BaseDataObject.Execute(String.Format("UPDATE {0} SET NUM_DOC = NUM_DOC * -1 WHERE NUM_DOC = @p0", Book.DetailTableName), Connection, CLS_BaseDataObject.Params(NumDocto))
            Return CLS_BaseDataObject.Execute(String.Format("UPDATE {0} SET NUM_DOC = NUM_DOC * -1 WHERE NUM_DOC = @p0", Book.HeaderTableName), Connection, CLS_BaseDataObject.Params(NumDocto))
        End Function

        ''' <summary>
        ''' Copies the document read, with the values given to it since (its empty numbers as 0), as a new document of the book BookId; its number there.
        ''' </summary>
        Public Function CopyDocumentTo(ByVal BookId As Integer) As Integer
            Dim Target As New CLS_Book_Document(New CLS_Book() With {.ConnectionString = ConnectionString}.GetBook(BookId)) With {.ConnectionString = ConnectionString, .dtEnc = dtEnc.Copy(), .dtDet = dtDet?.Copy()}
            Target.SetEmptyNumbersToZero()
            Return Target.Save()
        End Function

        ''' <summary>
        ''' Sets the numbers left empty in the header and detail rows to 0, as a document written with its values (an operation captured) holds them.
        ''' </summary>
        Public Sub SetEmptyNumbersToZero()
            For Each Table In {dtEnc, dtDet}.Where(Function(t) t IsNot Nothing)
                For Each Column In Table.Columns.Cast(Of DataColumn).Where(Function(c) {GetType(Decimal), GetType(Double), GetType(Single)}.Contains(c.DataType))
                    For Each Row In Table.Rows.Cast(Of DataRow).Where(Function(r) r.RowState <> DataRowState.Deleted AndAlso IsDBNull(r(Column)))
                        Row(Column) = 0
                    Next
                Next
            Next
        End Sub

    End Class

    ''' <summary>
    ''' The live documents of a book (by name or id) that meet a filter, as a table whose changes Update writes.
    ''' </summary>
    Public Class CLS_BookDataset

        Public Property HeaderTable As DataTable
        Private ReadOnly BookKey As Object
        Private ReadOnly TableName As String
        Private ReadOnly Connection As String

        Public Sub New(ByVal Book As Object)
            Me.New(Book, String.Empty)
        End Sub

        Public Sub New(ByVal Book As Object, ByVal Filter As String)
            Me.New(Book, String.Empty, Filter, Nothing)
        End Sub

        ''' <summary>
        ''' Name names the table of the rows read (HeaderTable); Filter is a condition on the columns of the header table, named FEDCFDI in it.
        ''' </summary>
        Public Sub New(ByVal Book As Object, ByVal Name As String, ByVal Filter As String, ByVal ConnectionString As String)
            Connection = If(String.IsNullOrEmpty(ConnectionString), PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, ConnectionString)
            Dim Maestra As New eBOOK.DataLayer.CLS_MAESTRA() With {.ConnectionString = Connection}
            TableName = If(TypeOf Book Is String AndAlso Not IsNumeric(Book), Maestra.GetHeaderTableName(CStr(Book)), Maestra.GetHeaderTableName(CInt(Book)))
            If String.IsNullOrEmpty(TableName) Then Throw New Exception(String.Format("No existe el libro {0}.", Book))
            BookKey = Book
            HeaderTable = CLS_BaseDataObject.Query(String.Format("SELECT * FROM {0} FEDCFDI WHERE NUM_DOC > 0{1} ORDER BY NUM_DOC", TableName, If(String.IsNullOrWhiteSpace(Filter), "", " AND (" & Filter & ")")), Connection, Nothing)
            If Not String.IsNullOrEmpty(Name) Then HeaderTable.TableName = Name
        End Sub

        ''' <summary>
        ''' Writes the changed rows of HeaderTable, the added ones as new documents; the number of rows written.
        ''' </summary>
        Public Function Update() As Integer
            Dim Result As Integer = 0
            For Each Row As DataRow In HeaderTable.Rows
                If Row.RowState = DataRowState.Modified Then Result += BookRows.UpdateRow(TableName, Row, Connection, "NUM_DOC")
                If Row.RowState = DataRowState.Added Then
                    Row("NUM_DOC") = eBOOK.DataLayer.Functions.InsertinBook(BookKey, HeaderTable.Columns.Cast(Of DataColumn).Where(Function(c) Not IsDBNull(Row(c))).Select(Function(c) New Common.DataLayer.CLS_FieldValues(c.ColumnName, Row(c))).ToList(), Nothing, Connection)
                    Result += 1
                End If
            Next
            HeaderTable.AcceptChanges()
            Return Result
        End Function

    End Class

    Friend Module BookRows

        Friend Function Columns(ByVal Table As String, ByVal Connection As String) As HashSet(Of String)
            Return New HashSet(Of String)(CLS_BaseDataObject.TableSchema(Table, Connection).Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName), StringComparer.OrdinalIgnoreCase)
        End Function

        ''' <summary>
        ''' Writes the columns of the row (but its keys and the creation data) to the row of the table with its keys.
        ''' </summary>
        Friend Function UpdateRow(ByVal Table As String, ByVal Row As DataRow, ByVal Connection As String, ByVal ParamArray Keys() As String) As Integer
            Dim Fixed = Keys.Concat({"CVE_BLOQ", "FHA_ALTA", "USUARIO", "ULTIMOUSR"}).ToList()
            Dim Names = Row.Table.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).Where(Function(n) Not Fixed.Contains(n, StringComparer.OrdinalIgnoreCase)).ToList()
            Dim Values As New List(Of Object)(Names.Select(Function(n) Row(n)))
            Values.Add(PROCNASA.[GLOBAL].CONFIG.Username)
            Dim Sets = Names.Select(Function(n, i) String.Format("[{0}] = @p{1}", n, i)).Concat({"ULTIMOUSR = @p" & Names.Count})
            Dim Where = Keys.Select(Function(k, i) String.Format("{0} = @p{1}", k, Names.Count + 1 + i))
            Values.AddRange(Keys.Select(Function(k) If(Row.HasVersion(DataRowVersion.Original), Row(k, DataRowVersion.Original), Row(k))))
            Return CLS_BaseDataObject.Execute(String.Format("UPDATE {0} SET {1} WHERE {2}", Table, String.Join(", ", Sets), String.Join(" AND ", Where)), Connection, CLS_BaseDataObject.Params(Values.ToArray()))
        End Function

    End Module

End Namespace
