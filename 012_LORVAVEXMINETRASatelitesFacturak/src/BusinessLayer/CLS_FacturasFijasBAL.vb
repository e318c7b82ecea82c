' Makes sure the fixed-invoice book exists and reads its rows for a grid. When the book is absent,
' VerifyFacturasFijas creates it by copying the template of the first series whose book is an
' operations book and whose operation type is an Ingreso voucher. GetFacturasFijas queries the
' book through the system connection and adds computed columns under the names the grid expects,
' taken from NombresDeRejilla.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

Namespace BusinessLayer
Partial Public Class CLS_FacturasFijasBAL
    Public Const BookName As String = "eFact_FacturasFijas"

    ''' <summary>
    ''' Returns True when the book already exists or was just created with a positive id. Every
    ''' other path (no series, no qualifying series, or a non-positive id) leaves the default False.
    ''' </summary>
    Public Function VerifyFacturasFijas() As Boolean
        Dim m_BookBAL As New CLS_Book
        Dim m_CustomBookID As Integer
        If m_BookBAL.ChkifBookExists(BookName) = False Then
            Dim m_SerieBAL As New CLS_SerieBAL
            Dim m_Series As List(Of CLS_SerieInfo)
            m_Series = m_SerieBAL.GetSeries()
            If Not m_Series Is Nothing AndAlso m_Series.Count > 0 Then

                Dim m_Serie As CLS_SerieInfo = Nothing
                For Each item As CLS_SerieInfo In m_Series
                    ' A Nothing item passes both tests without being chosen, because each test
                    ' requires item IsNot Nothing.
                    If item IsNot Nothing AndAlso Not New CLS_OperacionDAO().IsOperationsBook(item.BookId) Then Continue For ' a series without an operations book has no template to copy
                    If item IsNot Nothing AndAlso (New CLS_TipoComprobanteBAL).GetTipoComprobante(item.OperationType).TipoCfd = TypeCFD.Ingreso Then
                        m_Serie = item
                        Exit For
                    End If
                Next

                If m_Serie IsNot Nothing Then

                    Dim m_Book As CLS_BookInfo = m_BookBAL.GetBook(m_Serie.BookId)
                    Dim m_Template As New CLS_Template(m_Book.TemplateId)

                    m_CustomBookID = CreateBook(BookName, "Pre-Facturas Fijas", True, m_Template, False, Procnasa.GLOBAL.CONFIG.SystemConnectionString)

                    If m_CustomBookID > 0 Then
                        Dim m_DAO As New CLS_OperacionDAO
                        m_DAO.CheckFields(BookName)
                        VerifyFacturasFijas = True
                    End If
                End If
            End If
        Else
            VerifyFacturasFijas = True
        End If
    End Function

    ''' <summary>Los renglones de la consulta dada; sin consulta, los encabezados del libro de facturas fijas.</summary>
    Public Function GetFacturasFijas(ByVal Sql As String) As DataTable
        Dim cnx As String = Procnasa.GLOBAL.CONFIG.SystemConnectionString
        ' An empty or Nothing query falls back to all header-table rows with NUM_DOC above zero.
        ' If the book has no header table, the result is an empty DataTable with no columns.
        If String.IsNullOrEmpty(Sql) Then
            Dim table As String = DataLayer.HeaderTableName(cnx, BookName)
            If String.IsNullOrEmpty(table) Then Return New DataTable()
            Sql = String.Format("select * from {0} where NUM_DOC > 0", table)
        End If
        Dim Facturas As DataTable = DataLayer.QueryTable(cnx, Sql)
        ' Each pair is (grid name, book column). An alias column, typed like its source and
        ' computed as [source], is added only when the source exists and the alias does not, so a
        ' query that already returns FechaEmision keeps its own column.
        For i As Integer = 0 To NombresDeRejilla.GetUpperBound(0)
            If Facturas.Columns.Contains(NombresDeRejilla(i, 1)) AndAlso Not Facturas.Columns.Contains(NombresDeRejilla(i, 0)) Then Facturas.Columns.Add(NombresDeRejilla(i, 0), Facturas.Columns(NombresDeRejilla(i, 1)).DataType, "[" & NombresDeRejilla(i, 1) & "]")
        Next
        ' El total en moneda nacional: el total por su tipo de cambio, 1 donde no lo tiene.
        If Facturas.Columns.Contains("TotalaPagar") AndAlso Facturas.Columns.Contains("Paridad") AndAlso Not Facturas.Columns.Contains("TotalMonedaNacional") Then Facturas.Columns.Add("TotalMonedaNacional", GetType(Decimal), "[TotalaPagar] * IIF(ISNULL([Paridad], 0) = 0, 1, [Paridad])")
        Return Facturas
    End Function

    ''' <summary>Los nombres con los que la rejilla de facturas fijas (xRALVONEX) lee las columnas de su libro.</summary>
    Private Shared ReadOnly NombresDeRejilla As String(,) = {{"FechaEmision", "FHA_ALTA"}, {"CveMoneda", "Moneda"}, {"CveUsuario", "USUARIO"}, {"Total", "TotalaPagar"},
        {"Subtotal", "TOT_Importe"}, {"Impuesto", "IVACalculado"}, {"TipoCambio", "Paridad"}}
End Class
End Namespace
