Imports LORVAVEX.MINETRA.Satelites.ValidaNET.BusinessLayer.AssemblyStructures

''' <summary>
''' ValidaNET's configuration assistants, parameters in use and CFD import as its menu rows start them: each opens its
''' screen with no message of a failed load.
''' </summary>
Public Class ConfigurationJobTests

    Shared Sub New()
        LORVAVEX.PROCNASA.GLOBAL.CONFIG.Read()
        Call New CLS_ChkValidaNet().ExecuteAssemblyBookStructure()
    End Sub

    <Fact>
    Public Sub ParametersInUseAreListedInTheAssistantWindow()
        Dim Codes As DataTable = Nothing
        Run({"admin", "admin", "DJ"}, Sub(Window) If Window.Name <> "" Then Codes = CType(Window.Controls.Find("ClientPanel", True).Single().Controls.OfType(Of DevExpress.XtraGrid.GridControl)().Single().DataSource, DataTable))
        Assert.Contains(Codes.Rows.Cast(Of DataRow)(), Function(r) CStr(r("Parameter")) = "CEA")
    End Sub

    <Fact>
    Public Sub GeneralAssistantEditsTheCfdBookOfTheInstallRoutine()
        Dim Header As Object = Nothing
        Run({"admin", "admin", "AAL"}, Sub(Window) If Window.Name <> "" Then Header = Window.Controls.Find("BookHeaderXtraUserControl_01", True).Single())
        Assert.Equal(New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book().GetId("CFD"), CInt(Header.BookId))
        Assert.True(CType(Header.BookDataset.HeaderTable, DataTable).Columns.Contains("book_id"))
    End Sub

    <Fact>
    Public Sub InitialAssistantBindsTheServiceImportSettings()
        Assert.Equal({"xFEC670012|"}, Run({"admin", "admin", "ACI"}))
    End Sub

    <Fact>
    Public Sub AutomaticCfdImportOpensWithItsListCleared()
        Assert.Equal({"xCUS010010|Importación y Validación de CFDs"}, Run({"admin", "admin", "PerformImportCfdII", "1"}))
    End Sub

End Class
