Imports LORVAVEX.PROCNASA.DataAccess

''' <summary>The interface installation (xFEC640110) on the database stand-in.</summary>
Public Class xFEC640110Tests

    ''' <summary>
    ''' The create-tables button, for a database that the server doesn't hold yet, creates it (through the server's
    ''' master database) and the generic interface's interchange tables in it.
    ''' </summary>
    <Fact>
    Public Sub CreateTablesMakesTheDatabaseAndItsInterchangeTables()
        ' The start is run and disposed before the global configuration is read, so the server and
        ' credentials below come from a loaded configuration.
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Config = LORVAVEX.PROCNASA.[GLOBAL].CONFIG
        ' Eight hex characters of a fresh GUID give a name such as "interfaz3f2a9c01" that the
        ' server does not hold yet, so the button has to create the database.
        Dim Database As String = "interfaz" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim Interfaz As String = SqlHelper.BuildSQLConnectionString(Config.Server, Config.Username, Config.Password, Database)
        Try
            Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("xFEC640110")
                Screen.Show()
                ' Lets the shown screen handle its pending messages before its connection editors
                ' are filled.
                Application.DoEvents()
                Dim Connection = CType(xFoliosTests.Part(Screen, "CTRLSQLDatabaseConnectionXtraUserControl"), LORVAVEX.MINETRA.WinForms.CTRL_SQLDatabaseConnectionXtraUserControl)
                Connection.ServerTextEdit.Text = Config.Server
                Connection.UserNameTextEdit.Text = Config.Username
                Connection.PasswordTextEdit.Text = Config.Password
                Connection.DatabaseTextEdit.Text = Database
                ' The tab control is read from a non-public field as Object, so the
                ' SelectedTabPage assignment binds late, at run time.
                Dim Tabs = Screen.GetType().GetField("XtraTabControl1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen)
                Tabs.SelectedTabPage = xFoliosTests.Part(Screen, "tabFeedBack")
                CType(xFoliosTests.Part(Screen, "cmdCrearTablas"), Button).PerformClick()
                Application.DoEvents()
                Assert.DoesNotContain("Error al crear la base de datos.", Answers.Texts)
            End Using
            ' Checked after the screen is disposed, through a connection string that names the new
            ' database.
            Assert.True(LORVAVEX.MINETRA.CoreFoundation.Common.BusinessLayer.CLS_SQL.TableExists("InterfasePagoDocumento", Interfaz))
        Finally
            ' The drop runs through master because the database being dropped cannot be the one
            ' connected to; IF EXISTS keeps the cleanup quiet when creation failed.
            SqlHelper.ExecuteNonQuery("DROP DATABASE IF EXISTS [" & Database & "]", SqlHelper.BuildSQLConnectionString(Config.Server, Config.Username, Config.Password, "master"))
        End Try
    End Sub

End Class
