Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.PROCNASA.DataAccess

Public Class ArgumentsTests

    <Fact>
    Public Sub ArgumentRequestReadsTheValueOfANamedArgument()
        ' As ValidaNET's launchers call it with the program's command line.
        Dim CommandLine As New ObjectModel.ReadOnlyCollection(Of String)({"admin", "secreto", "BBA", "URLDOC=http://127.0.0.1/ayuda?x=1"})
        Assert.Equal("http://127.0.0.1/ayuda?x=1", CLS_ExecutableArguments.ArgumentRequest(CommandLine, "urldoc"))
        Assert.Equal("", CLS_ExecutableArguments.ArgumentRequest(CommandLine, "OTRO"))
    End Sub

    <Fact>
    Public Sub BuildSQLConnectionStringNamesServerDatabaseAndLogin()
        Dim Builder As New Data.Common.DbConnectionStringBuilder() With {
            .ConnectionString = SqlHelper.BuildSQLConnectionString("127.0.0.1,14330", "sa", "p;w", "eBook")}
        Assert.Equal("127.0.0.1,14330", Builder("Data Source"))
        Assert.Equal("eBook", Builder("Initial Catalog"))
        Assert.Equal("sa", Builder("User ID"))
        Assert.Equal("p;w", Builder("Password"))
    End Sub

End Class
