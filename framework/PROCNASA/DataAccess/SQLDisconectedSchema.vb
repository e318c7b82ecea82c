Namespace LORVAVEX.PROCNASA.SQL

    ''' <summary>
    ''' Disconnected reads: the rows of a statement, filled into a table while the connection is open and handed back
    ''' once it is closed.
    ''' </summary>
    Public Class SQLDisconectedSchema

        Public Shared Function ExecuteDatatable(ByVal CommandText As String, ByVal ConnectionString As String) As DataTable
            Return DataAccess.SqlHelper.ExecuteDatatable(CommandText, ConnectionString)
        End Function

    End Class

End Namespace
