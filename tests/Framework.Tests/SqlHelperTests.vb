Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' SqlHelper through the database stand-in (stubs/SqlServer) on the users table of the password database.
''' </summary>
Public Class SqlHelperTests

    Public Sub New()
        ' Loads the connection strings, including PassConnectionString, which every statement here
        ' uses.
        CONFIG.Read()
    End Sub

    ''' <summary>The statements on the users table, with the login as their parameter, through SqlHelper on the connection given.</summary>
    Private Shared Function Users(ByVal ConnectionString As String) As LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BaseDataObject
        ' Builds a new data object on the given connection for each call.
        Return New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BaseDataObject With {.ConnectionString = ConnectionString}
    End Function

    Private Shared Function CountUsers(ByVal Login As String) As Integer
        ' Counts the matching users with a parameterised scalar query. The tests use it to see
        ' what is visible during and after a transaction.
        Return CInt(Users(CONFIG.PassConnectionString).ExecuteScalar("SELECT COUNT(*) FROM dbUSUARIOS WHERE Login = @Login", New Hashtable From {{"@Login", Login}}))
    End Function

    <Fact>
    Public Sub ExecuteStoredProcedureHandsBackItsOutputParameters()
        ' As the internal validations call their procedure ("EXECUTE name", inputs, outputs).
        SqlHelper.ExecuteNonQuery("CREATE PROCEDURE fw1_Doble @Entrada INT, @Salida INT OUTPUT AS BEGIN SET @Salida = @Entrada * 2 END", CONFIG.PassConnectionString)
        Try
            ' The outputs table is passed in with a placeholder 0 and receives the value of
            ' @Salida: 21 * 2 = 42.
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
        ' Points EstuderConnectionString at the password database so the inserts land in
        ' dbUSUARIOS. The Finally block restores it.
        CONFIG.EstuderConnectionString = CONFIG.PassConnectionString
        ' A unique login per run, so leftovers from another run cannot change the counts.
        Dim Login As String = "chk" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim Insert As String = "INSERT INTO dbUSUARIOS (Login, Password) VALUES (@Login, 'x')"
        Try
            Dim Connections As New CLS_CHKConnections()
            Connections.StartConnectionsAndTransactions()
            ' Assigning the connections to SqlHelper routes the following statements through their
            ' transaction.
            SqlHelper.CHKConnections = Connections
            Users(CONFIG.EstuderConnectionString).ExecuteNonQuery(Insert, New Hashtable From {{"@Login", Login}})
            ' The count sees the inserted row while the transaction is still open.
            Assert.Equal(1, CountUsers(Login))
            ' Rolling back undoes the insert and also clears SqlHelper.CHKConnections.
            Connections.CloseWithRollBack()
            Assert.Null(SqlHelper.CHKConnections)
            Assert.Equal(0, CountUsers(Login))

            ' A new instance is needed because the previous one was closed by the rollback.
            Connections = New CLS_CHKConnections()
            Connections.StartConnectionsAndTransactions()
            SqlHelper.CHKConnections = Connections
            Users(CONFIG.EstuderConnectionString).ExecuteNonQuery(Insert, New Hashtable From {{"@Login", Login}})
            ' Committing keeps the insert, so this time the count stays at 1.
            Connections.CloseWithCommit()
            Assert.Equal(1, CountUsers(Login))
        Finally
            ' Clears the shared hook even when an assertion fails, so later tests do not run
            ' inside a leftover transaction.
            SqlHelper.CHKConnections = Nothing
            Users(CONFIG.PassConnectionString).ExecuteNonQuery("DELETE FROM dbUSUARIOS WHERE Login = @Login", New Hashtable From {{"@Login", Login}})
            CONFIG.EstuderConnectionString = Saved
        End Try
    End Sub

    <Fact>
    Public Sub CHKConnectionsStayEmptyWhenNoDatabaseAnswers()
        Dim Saved As String = CONFIG.SystemConnectionString
        Dim SavedEstuder As String = CONFIG.EstuderConnectionString
        Try
            ' A connection string that no server answers.
            CONFIG.SystemConnectionString = SqlHelper.BuildSQLConnectionString("127.0.0.1,33306", "sa", "otra", "efact_ebook")
            ' With Estuder empty, neither database can open.
            CONFIG.EstuderConnectionString = String.Empty
            Dim Connections As New CLS_CHKConnections()
            Connections.StartConnectionsAndTransactions()
            ' Reflection checks that every public property of Connections stayed Nothing, so no
            ' partial connection is left behind.
            Assert.True(Connections.GetType().GetProperties().All(Function(p) p.GetValue(Connections) Is Nothing))
            ' Verifying the unreachable connection throws.
            Assert.ThrowsAny(Of Exception)(Sub() SqlHelper.VerifyDatabaseConnection(CONFIG.SystemConnectionString))
        Finally
            CONFIG.SystemConnectionString = Saved
            CONFIG.EstuderConnectionString = SavedEstuder
        End Try
    End Sub

    <Fact>
    Public Sub SqlCommandWithTransactionKeepsOnlyWhatItCommits()
        ' The transaction's statements are text only: the login is the statements' own.
        Dim Login As String = "fw-tx-user"
        Dim Insert As String = "INSERT INTO dbUSUARIOS (Login, Password) VALUES ('fw-tx-user', 'x')"
        Try
            ' Disposing without CommitTransaction discards the insert, although inside the
            ' transaction the row is visible.
            Using Work As New CLS_SqlCommandWithTransaction(CONFIG.PassConnectionString)
                Work.ExecuteNonQuery(Insert)
                Assert.Equal(1, Work.ExecuteDatable("SELECT Id FROM dbUSUARIOS WHERE Login = 'fw-tx-user'").Rows.Count)
            End Using
            ' After disposal the row is gone.
            Assert.Equal(0, CountUsers(Login))
            Using Work As New CLS_SqlCommandWithTransaction(CONFIG.PassConnectionString)
                Work.ExecuteNonQuery(Insert)
                ' Committing before End Using keeps the row.
                Work.CommitTransaction()
            End Using
            Assert.Equal(1, CountUsers(Login))
        Finally
            ' Cleanup by login, because the committed row would otherwise stay in dbUSUARIOS.
            Users(CONFIG.PassConnectionString).ExecuteNonQuery("DELETE FROM dbUSUARIOS WHERE Login = @Login", New Hashtable From {{"@Login", Login}})
        End Try
    End Sub

End Class
