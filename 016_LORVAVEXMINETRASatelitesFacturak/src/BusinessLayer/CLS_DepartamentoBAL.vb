Namespace BusinessLayer

    ''' <summary>The accounting departments (book eDepartamento of the receivables database), each with its ledger account.</summary>
    Public Class CLS_DepartamentoBAL

        Public Const BookName As String = "eDepartamento"

        ''' <summary>The departments for a help, or Nothing when the database has no department book.</summary>
        Public Shared Function GetSimpleHelpTable(ByVal ConnectionString As String) As DataTable
            If String.IsNullOrEmpty(New CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA() With {.ConnectionString = ConnectionString}.GetHeaderTableName(BookName)) Then Return Nothing
            Return New CoreFoundation.eBook.BusinessLayer.CLS_BookDataset(BookName, String.Empty, String.Empty, ConnectionString).HeaderTable
        End Function

    End Class

End Namespace
