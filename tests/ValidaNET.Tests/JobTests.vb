Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.ValidaNET.BusinessLayer.AssemblyStructures

''' <summary>
''' ValidaNET's jobs as its menu rows start them, on the books that its install routine creates.
''' </summary>
Public Class JobTests

    Shared Sub New()
        LORVAVEX.PROCNASA.GLOBAL.CONFIG.Read()
        Call New CLS_ChkValidaNet().ExecuteAssemblyBookStructure()
    End Sub

    ''' <summary>A received CFD in its book; its document number.</summary>
    Private Shared Function NewReceived(ByVal UUID As String) As Integer
        Return Functions.InsertinBook("eFact_ReceivedCFD", New List(Of CLS_FieldValues) From {
            New CLS_FieldValues("UUID", UUID), New CLS_FieldValues("EmisorRFC", "AAA010101AAA"), New CLS_FieldValues("ReceptorRfc", "XAXX010101000"),
            New CLS_FieldValues("Total", 100D), New CLS_FieldValues("CFDXML", "<cfdi:Comprobante Version=""4.0"" total=""100.00"" Total=""100.00"" xmlns:cfdi=""http://www.sat.gob.mx/cfd/4"">" & New String(" "c, 60) & "</cfdi:Comprobante>")}, Nothing)
    End Function

    <Fact>
    Public Sub InstallRoutineWritesTheMenuRowsOfTheCodesAndTheBooks()
        Dim Rows = Query("select PARAM01 from dbdbfile01 where ARCHIVO01 = 'ValidaNET.exe'", True).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToList()
        Assert.Contains("&USR &PASS CEA", Rows)
        Assert.Contains("&USR &PASS DCV", Rows)
        Dim Book As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book()
        Assert.True(Book.ChkifBookExists("eFact_ReceivedCFD"))
        Assert.True(Book.ChkifBookExists("eSupplier"))
    End Sub

    <Fact>
    Public Sub ParametersInUseAreTheCodesOfTheStart()
        Dim Exist As Boolean
        Dim Table As DataTable = GetParametrosValidaNET("DJ", Exist)
        Assert.True(Exist)
        Assert.Contains(Table.Rows.Cast(Of DataRow)(), Function(r) CStr(r("Parameter")) = "CEA")
        GetParametrosValidaNET("ZZZ", Exist)
        Assert.False(Exist)
    End Sub

    <Fact>
    Public Sub ReceivedInvoicesListTheReceivedBook()
        Dim Id As Integer = NewReceived(Guid.NewGuid().ToString().ToUpper())
        Dim Listed As Integer = 0
        Dim Seen = Run({"admin", "admin", "CEA"}, Sub(Window)
                                                      Dim Grid = CType(Window.Controls.Find("GridControlReceived", True).Single(), DevExpress.XtraGrid.GridControl)
                                                      Listed = CType(Grid.DataSource, DataTable).Select("num_doc = " & Id).Length
                                                  End Sub)
        Assert.Equal("xFEC630014|Facturas Recibidas", Seen.Single())
        Assert.Equal(1, Listed)
    End Sub

    <Fact>
    Public Sub ValidationAgainstTheSatChecksTheIdsOfTheFourthArgument()
        Dim Id As Integer = NewReceived(Guid.NewGuid().ToString().ToUpper())
        Dim Seen = Run({"admin", "admin", "PerformValidaContraSATClick", CStr(Id)})
        Assert.Contains(Seen, Function(s) s.EndsWith("|Proceso Concluido"))
    End Sub

    <Fact>
    Public Sub MailTemplatesAreSavedFromTheirScreen()
        Dim Subject As String = "Recibidos " & Guid.NewGuid().ToString("N")
        Run({"admin", "admin", "PerformMenuCorreoTemplateClick"}, Sub(Window)
                                                                     Dim Grid = CType(Window.Controls.Find("GridControlTemplates", True).Single(), DevExpress.XtraGrid.GridControl)
                                                                     CType(Grid.DataSource, System.Collections.IList)(0).Subject = Subject
                                                                     Window.Controls.OfType(Of DevExpress.XtraBars.Ribbon.RibbonControl)().Single().Items.Cast(Of DevExpress.XtraBars.BarItem)().Single(Function(i) i.Name = "BarButtonItemSave").PerformClick()
                                                                 End Sub)
        Dim Table As String = New CLS_MAESTRA().GetHeaderTableName("eFact_EmailCfg")
        Assert.Equal(1, Query(String.Format("select num_doc from {0} where Subject = '{1}'", Table, Subject)).Rows.Count)
    End Sub

    <Fact>
    Public Sub SuppliersOpenTheirBook()
        Dim Seen = Run({"admin", "admin", "BBA"})
        Assert.StartsWith("xEBC110014|", Seen.Single())
    End Sub

End Class
