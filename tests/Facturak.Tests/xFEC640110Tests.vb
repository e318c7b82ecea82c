Imports LORVAVEX.PROCNASA.DataAccess

''' <summary>The interface installation (xFEC640110) on the database stand-in.</summary>
Public Class xFEC640110Tests

    ''' <summary>F47: the create-tables button creates the generic interface's interchange tables in the database of the connection typed.</summary>
    <Fact>
    Public Sub CreateTablesMakesTheInterchangeTablesInTheConnectionsDatabase()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Config = LORVAVEX.PROCNASA.[GLOBAL].CONFIG
        Dim Interfaz As String = SqlHelper.BuildSQLConnectionString(Config.Server, Config.Username, Config.Password, "efact_interface")
        SqlHelper.ExecuteNonQuery("IF EXISTS (SELECT name FROM sysobjects WHERE name = 'InterfasePagoDocumento') DROP TABLE InterfasePagoDocumento", Interfaz)
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("xFEC640110")
            Screen.Show()
            Application.DoEvents()
            Dim Connection = CType(xFoliosTests.Part(Screen, "CTRLSQLDatabaseConnectionXtraUserControl"), LORVAVEX.MINETRA.WinForms.CTRL_SQLDatabaseConnectionXtraUserControl)
            Connection.ServerTextEdit.Text = Config.Server
            Connection.UserNameTextEdit.Text = Config.Username
            Connection.PasswordTextEdit.Text = Config.Password
            Connection.DatabaseTextEdit.Text = "efact_interface"
            Dim Tabs = Screen.GetType().GetField("XtraTabControl1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen)
            Tabs.SelectedTabPage = xFoliosTests.Part(Screen, "tabFeedBack")
            CType(xFoliosTests.Part(Screen, "cmdCrearTablas"), Button).PerformClick()
            Application.DoEvents()
        End Using
        Assert.True(LORVAVEX.MINETRA.CoreFoundation.Common.BusinessLayer.CLS_SQL.TableExists("InterfasePagoDocumento", Interfaz))
    End Sub

End Class
