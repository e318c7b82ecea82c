Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.CancelaNET.BusinessLayer

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The install routine of CancelaNET (018 CLS_Cancelacion_CHK) on the database stand-in: its books, the menu rows that
''' start CancelaNET and its ribbon, in one unit that is undone when a step fails.
''' </summary>
Public Class InstallRoutineTests

    Public Sub New()
        ' xUnit runs this constructor before every test. Reading the settings provides the
        ' connection string used below.
        CONFIG.Read()
        ' Each test starts from a project without the menu and ribbon of CancelaNet.
        SqlHelper.ExecuteNonQuery("DELETE FROM dbRibbonConfiguration WHERE ProgramCode = 'CancelaNet'", CONFIG.EstuderConnectionString)
        ' Only the ribbon and menu rows of CancelaNet are removed; books made by earlier runs
        ' stay.
        SqlHelper.ExecuteNonQuery("DELETE FROM dbdbfile01 WHERE ProgramCode = 'CancelaNet'", CONFIG.EstuderConnectionString)
    End Sub

    Private Shared Function Menu(ByVal Caption As String) As DataRow()
        ' The caption is passed as the @Caption parameter rather than written into the SQL.
        Return New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BaseDataObject With {.ConnectionString = CONFIG.EstuderConnectionString}.ExecuteDatatable("SELECT * FROM dbdbfile01 WHERE ProgramCode = 'CancelaNet' AND OPCION01 = @Caption", New Hashtable From {{"@Caption", Caption}}).Rows.Cast(Of DataRow).ToArray()
    End Function

    Private Shared Function Ribbon() As DataTable
        ' Ordering by Id is what the check on the items' order relies on.
        Return SqlHelper.ExecuteDatatable("SELECT * FROM dbRibbonConfiguration WHERE ProgramCode = 'CancelaNet' ORDER BY Id", CONFIG.EstuderConnectionString)
    End Function

    <Fact>
    Public Sub InstallRoutineCreatesTheBooksTheMenuAndTheRibbonOnce()
        Dim Routine As New CLS_Cancelacion_CHK()
        Routine.ExecuteAssemblyBookStructure()

        Dim Book As New CLS_Book()
        For Each Structure_ In Routine.GetDefaultBookStruct()
            ' The book name is passed as the assertion message, so a failure names the missing
            ' book.
            Assert.True(Book.ChkifBookExists(Structure_.BookInfo.Name), Structure_.BookInfo.Name)
        Next
        Dim Pending As DataRow = Menu("Cancelaciones Pendientes").Single()
        Assert.Equal("&USR &PASS PCAN 1", Pending("PARAM01"))
        Assert.Equal("CancelaNET.exe", Pending("ARCHIVO01"))
        Dim Rows = Ribbon().Rows.Cast(Of DataRow).ToList()
        ' ItemType 0 is the page, 1 the group and 2 the items; Single asserts there is exactly one
        ' page and one group.
        Dim Page = Rows.Single(Function(r) CInt(r("ItemType")) = 0)
        Assert.Equal("Cancelaciones", Page("Description"))
        Dim Group = Rows.Single(Function(r) CInt(r("ItemType")) = 1)
        Assert.Equal(Page("Id"), Group("ParentId"))
        Dim Items = Rows.Where(Function(r) CInt(r("ItemType")) = 2).ToList()
        Assert.Equal({"Cancelaciones Pendientes", "Histórico de Cancelaciones"}, Items.Select(Function(r) CStr(r("Description"))).ToArray())
        ' The first ribbon item points at the pending-cancellations menu row by its Id.
        Assert.Equal(Pending("Id"), Items(0)("MenuOptionId"))

        ' Run again (the CHK option of CancelaNET): nothing is added twice.
        Dim MenuRows As Integer = CInt(SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM dbdbfile01 WHERE ProgramCode = 'CancelaNet'", CONFIG.EstuderConnectionString))
        ' The row count taken before this second run must match the count after it.
        Routine.ExecuteAssemblyBookStructure()
        Assert.Equal(MenuRows, CInt(SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM dbdbfile01 WHERE ProgramCode = 'CancelaNet'", CONFIG.EstuderConnectionString)))
        Assert.Equal(Rows.Count, Ribbon().Rows.Count)
    End Sub

    <Fact>
    Public Sub AStepThatFailsUndoesTheMenuRowsOfTheRun()
        ' A folder where the ribbon looks for the option "Cancelaciones Pendientes": its ribbon item has no menu option.
        Dim MenuBAL As New LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer.CLS_MENU()
        ' The calls are nested: each call's returned id is the parent of the next, building
        ' CancelaNet > Operación > Diaria.
        Dim Daily As Integer = MenuBAL.CreateMenuItem(MenuBAL.CreateMenuItem(MenuBAL.CreateMenuItem(0, "CancelaNet", "", "CancelaNet"), "Operación", "", "CancelaNet"), "Diaria", "", "CancelaNet")
        MenuBAL.CreateMenuItem(Daily, "Cancelaciones Pendientes", "", "CancelaNet")

        ' ThrowsAny accepts any exception type, including derived ones.
        Dim Failure = Assert.ThrowsAny(Of Exception)(Sub() Call New CLS_Cancelacion_CHK().ExecuteAssemblyBookStructure())

        ' The message prefix shows the run failed at the ribbon check, after the menu rows were
        ' made.
        Assert.StartsWith("VerifyRibbon", Failure.Message)
        Assert.Empty(Menu("Configuración General"))
        Assert.Empty(Menu("Histórico de Cancelaciones"))
        ' Only the row the test created remains, and the rows added by the failed run are gone.
        Assert.Single(Menu("Cancelaciones Pendientes"))
        Assert.Equal(0, Ribbon().Rows.Count)
        ' After the failure, no connection is left in SqlHelper.CHKConnections.
        Assert.Null(SqlHelper.CHKConnections)
    End Sub

End Class
