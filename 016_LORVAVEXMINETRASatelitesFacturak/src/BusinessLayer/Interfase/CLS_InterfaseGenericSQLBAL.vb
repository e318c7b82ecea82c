Namespace BusinessLayer.Interfase

    ''' <summary>
    ''' The interchange tables of the generic SQL interface in its database (DataLayer.Interfaces.CLS_GenericSQLInterfaseDAO):
    ''' created where they are missing, for the CFDI version configured.
    ''' </summary>
    Public Class CLS_InterfaseGenericSQLBAL

        Public Shared Sub CreateDatabaseTables(ByVal ConnectionString As String)
            Call New DataLayer.Interfaces.CLS_GenericSQLInterfaseDAO(ConnectionString).CreateTables()
        End Sub

        ''' <summary>Creates the interchange tables that the database lacks; True when they are there.</summary>
        Public Shared Function VerifyDatabaseTables33(ByVal ConnectionString As String) As Boolean
            CreateDatabaseTables(ConnectionString)
            Return True
        End Function

        Public Shared Function VerifyDatabaseTables40(ByVal ConnectionString As String) As Boolean
            CreateDatabaseTables(ConnectionString)
            Return True
        End Function

    End Class

End Namespace
