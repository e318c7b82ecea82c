Imports LORVAVEX.PROCNASA.DataAccess

Namespace DataLayer

    ''' <summary>
    ''' Series de folios: renglones del libro efact_Folios (NUM_DOC = Id de la serie, Series, OperationType,
    ''' RFC, BookId del libro de operaciones de la serie, rango y siguiente folio).
    ''' </summary>
    Public Class CLS_SerieDAO

        ''' <summary>
        ''' Book name that gets resolved to a physical table on each call. GetHeaderTableName and
        ''' KeepBookFolio both receive it, so the table name is never hard-coded.
        ''' </summary>
        Public Const BookName As String = "efact_Folios"

        ''' <summary>
        ''' Starts as the system connection string when the object is created. Every query in the
        ''' class runs against this value, so set it before calling any method if another database
        ''' is meant.
        ''' </summary>
        Public Property ConnectionString As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString

        Public Function GetHeaderTableName() As String
            ' Callers treat an empty result as the book being absent. The read methods then return
            ' an empty list or table, while Save throws.
            Return DataLayer.HeaderTableName(ConnectionString, BookName)
        End Function

        ''' <summary>Series activas; Filter es una condición adicional sobre la serie (f) o su asignación a usuarios (us).</summary>
        Public Function GetSeriesComprobantes(Optional ByVal Filter As String = "") As List(Of CLS_SerieInfo)
            ' The table is resolved before any SQL is built, so a missing book gives an empty list
            ' instead of a query error.
            Dim table As String = GetHeaderTableName()
            Dim result As New List(Of CLS_SerieInfo)
            If String.IsNullOrEmpty(table) Then Return result
            ' "distinct" keeps one row per series when the optional user join below matches
            ' several assignment rows of the same series.
            Dim sql As String = String.Format("select distinct f.* from {0} f", table)
            If Not String.IsNullOrEmpty(Filter) Then
                ' The join is added only when a filter is given, so only a filter can refer to the
                ' us alias. If the eFact_UserSerie book is absent, no join is made and the filter
                ' may only use f.
                Dim userSerie As String = HeaderTableName(ConnectionString, "eFact_UserSerie")
                ' The left outer join keeps series that have no user assignment. Assignment rows
                ' with NUM_DOC of 0 or less never match.
                If Not String.IsNullOrEmpty(userSerie) Then sql &= String.Format(" left outer join {0} us on us.Serie = f.Series and us.NUM_DOC > 0", userSerie)
                ' Filter is pasted as raw SQL after "and", so it must be a complete condition. For
                ' example, "f.Active = 1" produces "... where f.NUM_DOC > 0 and f.Active = 1".
                sql &= " where f.NUM_DOC > 0 and " & Filter
            Else
                ' Rows whose NUM_DOC is 0 or negative are never returned.
                sql &= " where f.NUM_DOC > 0"
            End If
            ' Rows are ordered by series name and mapped one by one through GetEntityObject.
            For Each row As DataRow In SqlHelper.ExecuteDatatable(sql & " order by f.Series", ConnectionString).Rows
                result.Add(GetEntityObject(row))
            Next
            Return result
        End Function

        Public Function GetSeriesTable(ByVal Where As String, ByVal ParamArray Values As Object()) As DataTable
            Dim table As String = GetHeaderTableName()
            If String.IsNullOrEmpty(table) Then Return New DataTable()
            ' The same columns are exposed under several aliases. Id, IdSerie and SerieReciboId
            ' all equal NUM_DOC; Descripcion, Serie and SerieCBB all equal Series. Screens bound
            ' to any of these names see the same value, and f.* follows with the original columns.
            Dim sql As String = String.Format("select f.NUM_DOC as Id, f.Series as Descripcion, f.NUM_DOC as IdSerie, f.NUM_DOC as SerieReciboId, f.Series as Serie, f.Series as SerieCBB, f.OperationType as IdTipoComprobante, f.BookId as IdComprobanteVigente, f.* from {0} f where f.NUM_DOC > 0", table)
            ' An empty Where returns every series with NUM_DOC above zero. Values are handed to
            ' QueryTable together with the text.
            If Not String.IsNullOrEmpty(Where) Then sql &= " and " & Where
            Return QueryTable(ConnectionString, sql & " order by f.Series", Values)
        End Function

        ''' <summary>
        ''' Every column except NUM_DOC and Series goes through Field. A row that lacks a column
        ''' therefore still maps, with 0, "" or False in that property.
        ''' </summary>
        Public Function GetEntityObject(ByVal Row As DataRow) As CLS_SerieInfo
            Dim info As New CLS_SerieInfo
            With info
                ' NUM_DOC and Series are read directly, so both columns must exist in the row.
                .Id = ToInteger(Row("NUM_DOC"))
                .Serie = Row("Series").ToString().Trim()
                .OperationType = ToInteger(Field(Row, "OperationType"))
                .Rfc = Field(Row, "RFC").ToString()
                .BookId = ToInteger(Field(Row, "BookId"))
                ' Flags are True for any nonzero number. "", DBNull or a missing column give
                ' False, and a Boolean column maps True to 1.
                .Active = ToInteger(Field(Row, "Active")) <> 0
                .ApprovalNumber = ToInteger(Field(Row, "ApprovalNumber"))
                .ApprovalYear = ToInteger(Field(Row, "ApprovalYear"))
                ' Folio values pass through Val, so stored text "1500x" becomes 1500 and "abc"
                ' becomes 0.
                .FirstFolio = CLng(ToInteger(Field(Row, "FirstFolio")))
                .LastFolio = CLng(ToInteger(Field(Row, "LastFolio")))
                .NextFolio = CLng(ToInteger(Field(Row, "NextFolio")))
                .SerialKey = Field(Row, "SerialKey").ToString()
                .XmlFolios = Field(Row, "XmlFolios").ToString()
                .OmitirFactura = ToInteger(Field(Row, "OmitirFactura")) <> 0
                .IsRetencion = ToInteger(Field(Row, "IsRetencion")) <> 0
                .TimbraFactura = Field(Row, "TimbraFactura").ToString()
            End With
            Return info
        End Function

        ''' <summary>Da de alta o actualiza la serie; devuelve su Id.</summary>
        Public Function Save(ByVal Serie As CLS_SerieInfo) As Integer
            Dim table As String = GetHeaderTableName()
            ' Unlike the read methods, saving without the book throws, and the message includes
            ' the book name.
            If String.IsNullOrEmpty(table) Then Throw New Exception(String.Format("No existe el libro {0}.", BookName))
            ' The array order fixes @p0 to @p13 for both statements. Nothing strings become "" and
            ' booleans become 1 or 0. NextFolio is raised to at least FirstFolio: with FirstFolio
            ' 100 and NextFolio 0, 100 is stored.
            Dim values As Object() = {Serie.Serie, Serie.OperationType, If(Serie.Rfc, ""), Serie.BookId, If(Serie.Active, 1, 0), Serie.ApprovalNumber, Serie.ApprovalYear,
                                      Serie.FirstFolio, Serie.LastFolio, Math.Max(Serie.NextFolio, Serie.FirstFolio), If(Serie.SerialKey, ""), If(Serie.XmlFolios, ""),
                                      If(Serie.OmitirFactura, 1, 0), If(Serie.IsRetencion, 1, 0)}
            ' An Id above zero updates the existing row; zero or a negative Id inserts a new
            ' series.
            If Serie.Id > 0 Then
                ' The login is appended as @p14 and the Id as @p15. The update leaves USUARIO and
                ' FHA_ALTA untouched.
                Execute(ConnectionString, String.Format("update {0} set Series=@p0, OperationType=@p1, RFC=@p2, BookId=@p3, Active=@p4, ApprovalNumber=@p5, ApprovalYear=@p6, FirstFolio=@p7, LastFolio=@p8, NextFolio=@p9, SerialKey=@p10, XmlFolios=@p11, OmitirFactura=@p12, IsRetencion=@p13, ULTIMOUSR=@p14 where NUM_DOC=@p15", table),
                        values.Concat({CObj(LORVAVEX.PROCNASA.[GLOBAL].gUsuario.Login), CObj(Serie.Id)}).ToArray())
                Return Serie.Id
            End If
            ' The new Id is the current max(NUM_DOC) plus 1, so an empty table yields 1. Reading
            ' the Id and inserting the row are separate statements.
            Dim id As Integer = ToInteger(Scalar(ConnectionString, String.Format("select isnull(max(NUM_DOC), 0) + 1 from {0}", table)))
            ' @p14 fills both USUARIO and ULTIMOUSR, and @p15 supplies the new NUM_DOC.
            Execute(ConnectionString, String.Format("insert into {0} (NUM_DOC, Series, OperationType, RFC, BookId, Active, ApprovalNumber, ApprovalYear, FirstFolio, LastFolio, NextFolio, SerialKey, XmlFolios, OmitirFactura, IsRetencion, USUARIO, ULTIMOUSR, FHA_ALTA) values (@p15, @p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p14, getdate())", table),
                    values.Concat({CObj(LORVAVEX.PROCNASA.[GLOBAL].gUsuario.Login), CObj(id)}).ToArray())
            ' KeepBookFolio runs only after an insert, with the new Id; updates skip it.
            KeepBookFolio(ConnectionString, BookName, id)
            ' Writing the Id back means a second Save of the same object becomes an update.
            Serie.Id = id
            Return id
        End Function

        ''' <summary>
        ''' Avanza el siguiente folio de la serie sólo si sigue siendo el que se usó (Folio) y no pasa del último;
        ''' devuelve los renglones afectados (0 si otro proceso ya lo tomó o se acabaron los folios).
        ''' </summary>
        Public Function AdvanceFolio(ByVal SerieId As Integer, ByVal Folio As Long) As Integer
            ' The NextFolio <= LastFolio test applies to the value before the increment. With
            ' LastFolio 500 and NextFolio 500, the call succeeds and leaves 501. From then on
            ' every call returns 0.
            Return Execute(ConnectionString, String.Format("update {0} set NextFolio = NextFolio + 1 where NUM_DOC = @p0 and NextFolio = @p1 and NextFolio <= LastFolio", GetHeaderTableName()), SerieId, Folio)
        End Function

        Private Shared Function Field(ByVal Row As DataRow, ByVal Name As String) As Object
            ' A missing column and DBNull both return "" instead of Nothing. Callers can then call
            ' ToString on the result, and ToInteger turns it into 0.
            If Not Row.Table.Columns.Contains(Name) OrElse IsDBNull(Row(Name)) Then Return ""
            Return Row(Name)
        End Function

        Friend Shared Function ToInteger(ByVal Value As Object) As Long
            ' Nothing, DBNull, empty text and whitespace all give 0.
            If Value Is Nothing OrElse IsDBNull(Value) OrElse String.IsNullOrWhiteSpace(Value.ToString()) Then Return 0
            If TypeOf Value Is Boolean Then Return If(CBool(Value), 1, 0)
            ' Val reads the leading numeric part of the text and CLng rounds it. "12.7" becomes
            ' 13, "12.5" becomes 12 (rounding to even), and "abc" becomes 0.
            Return CLng(Val(Value.ToString()))
        End Function

    End Class

End Namespace
