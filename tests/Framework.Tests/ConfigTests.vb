Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.BusinessLayer

Public Class ConfigTests

    <Fact>
    Public Sub ReadTakesTheProjectFromTheProgramSettings()
        Dim Project As New CLS_Config99("SOFTHATI")
        Project.Read()
        Assert.Equal("efact_ebook", Project.DbSystem)
        Assert.Equal("127.0.0.1,33306", Project.Server)
        Assert.Contains("efact_pass", Project.PassConnectionString)
        Assert.Contains("efact_estuder", Project.EstuderConnectionString)
    End Sub

    <Fact>
    Public Sub SystemConnectionStringFollowsServerLoginAndDatabase()
        ' As CLS_InterfazMsDynamicsGPDAO points the system connection at another server and back.
        Dim Project As New CLS_Config99() With {.SystemConnectionString = "Data Source=uno;Initial Catalog=libros;User ID=sa;Password=p"}
        Project.Server = "dos"
        Project.DbSystem = "otra"
        Dim Builder As New Data.Common.DbConnectionStringBuilder() With {.ConnectionString = Project.SystemConnectionString}
        Assert.Equal("dos", Builder("Data Source"))
        Assert.Equal("otra", Builder("Initial Catalog"))
        Assert.Equal("p", Builder("Password"))
        Assert.Same(CONFIG, LORVAVEX.EVRERA.GLOBAL.CONFIG)
    End Sub

End Class
