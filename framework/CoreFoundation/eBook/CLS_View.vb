Namespace LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

    ''' <summary>
    ''' A book's live documents as a help shows them: the book's own columns, without those every book table has.
    ''' </summary>
    Public Class CLS_View

        ''' <summary>The documents of the book BookId (none for no book).</summary>
        Public Shared Function GetSimpleHelpTable(Optional ByVal BookId As Integer = 0) As DataTable
            If BookId <= 0 Then Return New DataTable()
            Dim Table As DataTable = New CLS_BookDataset(BookId).HeaderTable
            For Each Column In Table.Columns.Cast(Of DataColumn).Where(Function(c) CLS_Book.IsFixedColumn(c.ColumnName)).ToList()
                Table.Columns.Remove(Column)
            Next
            Return Table
        End Function

    End Class

End Namespace
