Namespace LORVAVEX.PROCNASA.DataAccess

    ''' <summary>
    ''' Data access helper of the suite: builds SQL Server connection strings and runs statements.
    ''' </summary>
    Public Class SqlHelper

        ''' <summary>
        ''' A SQL Server connection string for the server, user, password and database given.
        ''' </summary>
        Public Shared Function BuildSQLConnectionString(ByVal Server As String, ByVal User As String, ByVal Password As String, ByVal Database As String) As String
            Dim Builder As New Data.Common.DbConnectionStringBuilder()
            Builder("Data Source") = Server
            Builder("Initial Catalog") = Database
            Builder("User ID") = User
            Builder("Password") = Password
            Return Builder.ConnectionString
        End Function

    End Class

End Namespace
