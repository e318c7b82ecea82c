Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' SqlHelper through the database stand-in (stubs/SqlServer) on the users table of the password database.
''' </summary>
Public Class SqlHelperTests

    Public Sub New()
        CONFIG.Read()
    End Sub

    Private Shared Function CountUsers(ByVal Login As String) As Integer
        Return CInt(SqlHelper.ExecuteScalar(String.Format("SELECT COUNT(*) FROM dbUSUARIOS WHERE Login = '{0}'", Funciones.sqlEscape(Login)), CONFIG.PassConnectionString))
    End Function

    <Fact>
    Public Sub ExecuteStoredProcedureHandsBackItsOutputParameters()
        ' As the internal validations call their procedure ("EXECUTE name", inputs, outputs).
        SqlHelper.ExecuteNonQuery("CREATE PROCEDURE fw1_Doble @Entrada INT, @Salida INT OUTPUT AS BEGIN SET @Salida = @Entrada * 2 END", CONFIG.PassConnectionString)
        Try
            Dim Salidas As New Hashtable From {{"@Salida", 0}}
            SqlHelper.ExecuteStoredProcedure("EXECUTE fw1_Doble", New Hashtable From {{"@Entrada", 21}}, Salidas, CONFIG.PassConnectionString, 0)
            Assert.Equal(42, CInt(Salidas("@Salida")))
        Finally
            SqlHelper.ExecuteNonQuery("DROP PROCEDURE fw1_Doble", CONFIG.PassConnectionString)
        End Try
    End Sub

    <Fact>
    Public Sub CHKConnectionsRunStatementsOnOneTransactionUntilCommitOrRollBack()
        ' As the install routines do: every statement for the project's databases goes through the transaction.
        Dim Saved As String = CONFIG.EstuderConnectionString
        CONFIG.EstuderConnectionString = CONFIG.PassConnectionString
        Dim Login As String = "chk" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim Insert As String = String.Format("INSERT INTO dbUSUARIOS (Login, Password) VALUES ('{0}', 'x')", Login)
        Try
            Dim Connections As New CLS_CHKConnections()
            Connections.StartConnectionsAndTransactions()
            SqlHelper.CHKConnections = Connections
            SqlHelper.ExecuteNonQuery(Insert, CONFIG.EstuderConnectionString)
            Assert.Equal(1, CountUsers(Login))
            Connections.CloseWithRollBack()
            Assert.Null(SqlHelper.CHKConnections)
            Assert.Equal(0, CountUsers(Login))

            Connections = New CLS_CHKConnections()
            Connections.StartConnectionsAndTransactions()
            SqlHelper.CHKConnections = Connections
            SqlHelper.ExecuteNonQuery(Insert, CONFIG.EstuderConnectionString)
            Connections.CloseWithCommit()
            Assert.Equal(1, CountUsers(Login))
        Finally
            SqlHelper.CHKConnections = Nothing
            SqlHelper.ExecuteNonQuery(String.Format("DELETE FROM dbUSUARIOS WHERE Login = '{0}'", Login), CONFIG.PassConnectionString)
            CONFIG.EstuderConnectionString = Saved
        End Try
    End Sub

    <Fact>
    Public Sub CHKConnectionsStayEmptyWhenNoDatabaseAnswers()
        Dim Saved As String = CONFIG.SystemConnectionString
        Dim SavedEstuder As String = CONFIG.EstuderConnectionString
        Try
            CONFIG.SystemConnectionString = SqlHelper.BuildSQLConnectionString("127.0.0.1,33306", "sa", "otra", "efact_ebook")
            CONFIG.EstuderConnectionString = String.Empty
            Dim Connections As New CLS_CHKConnections()
            Connections.StartConnectionsAndTransactions()
            Assert.True(Connections.GetType().GetProperties().All(Function(p) p.GetValue(Connections) Is Nothing))
            Assert.ThrowsAny(Of Exception)(Sub() SqlHelper.VerifyDatabaseConnection(CONFIG.SystemConnectionString))
        Finally
            CONFIG.SystemConnectionString = Saved
            CONFIG.EstuderConnectionString = SavedEstuder
        End Try
    End Sub

    <Fact>
    Public Sub SqlCommandWithTransactionKeepsOnlyWhatItCommits()
        Dim Login As String = "tx" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim Insert As String = String.Format("INSERT INTO dbUSUARIOS (Login, Password) VALUES ('{0}', 'x')", Login)
        Try
            Using Work As New CLS_SqlCommandWithTransaction(CONFIG.PassConnectionString)
                Work.ExecuteNonQuery(Insert)
                Assert.Equal(1, Work.ExecuteDatable(String.Format("SELECT Id FROM dbUSUARIOS WHERE Login = '{0}'", Login)).Rows.Count)
            End Using
            Assert.Equal(0, CountUsers(Login))
            Using Work As New CLS_SqlCommandWithTransaction(CONFIG.PassConnectionString)
                Work.ExecuteNonQuery(Insert)
                Work.CommitTransaction()
            End Using
            Assert.Equal(1, CountUsers(Login))
        Finally
            SqlHelper.ExecuteNonQuery(String.Format("DELETE FROM dbUSUARIOS WHERE Login = '{0}'", Login), CONFIG.PassConnectionString)
        End Try
    End Sub

End Class
