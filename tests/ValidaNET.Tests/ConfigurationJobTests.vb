Imports LORVAVEX.MINETRA.Satelites.ValidaNET.BusinessLayer.AssemblyStructures

''' <summary>
''' ValidaNET's configuration assistants, parameters in use and CFD import as its menu rows start them: each opens its
''' screen with no message of a failed load.
''' </summary>
Public Class ConfigurationJobTests

    Shared Sub New()
        ' The shared constructor runs once for the class. It reads CONFIG and runs the
        ' book-structure check, so the books the screens open exist before any test.
        LORVAVEX.PROCNASA.GLOBAL.CONFIG.Read()
        Call New CLS_ChkValidaNet().ExecuteAssemblyBookStructure()
    End Sub

    <Fact>
    Public Sub ParametersInUseAreListedInTheAssistantWindow()
        Dim Codes As DataTable = Nothing
        ' The arguments are login, password and menu code. The callback ignores windows with an
        ' empty Name and takes the DataTable bound to the one grid under ClientPanel. If no window
        ' matches, Codes stays Nothing and the next assertion fails.
        Run({"admin", "admin", "DJ"}, Sub(Window) If Window.Name <> "" Then Codes = CType(Window.Controls.Find("ClientPanel", True).Single().Controls.OfType(Of DevExpress.XtraGrid.GridControl)().Single().DataSource, DataTable))
        Assert.Contains(Codes.Rows.Cast(Of DataRow)(), Function(r) CStr(r("Parameter")) = "CEA")
    End Sub

    ''' <summary>xFEC101010 (AAJ2): the order set on the screen (Subir, Guardar) is the one saved and read back, the order the comprobantes' printing tries the rules in.</summary>
    <Fact>
    Public Sub PrintRuleOrderSetOnTheScreenIsSavedAndReadBack()
        ' The GUID key makes both rule names unique, so the EndsWith(Key) filter ignores every
        ' other rule.
        Dim Key As String = Guid.NewGuid().ToString("N")
        For Each Name As String In {"A " & Key, "B " & Key}
            ' Saved as A then B, so the list reads A, B until the screen moves B up.
            Call New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_PrintRuleBAL().Save(New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_RuleInfo With {.Nombre = Name, .TemplateId = 1})
        Next
        Run({"admin", "admin", "AAJ2"}, Sub(Window)
                                            ' Reads a non-public instance property of the window
                                            ' by name, since its controls are not public.
                                            Dim Part = Function(Name As String) Window.GetType().GetProperty(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Window)
                                            Dim View = CType(Part("GridViewRules"), DevExpress.XtraGrid.Views.Grid.GridView)
                                            ' Single fails if the "B" row is missing or appears
                                            ' twice. Focusing that row makes Up act on it.
                                            View.FocusedRowHandle = Enumerable.Range(0, View.RowCount).Single(Function(h) View.GetRowCellValue(h, "Nombre").ToString() = "B " & Key)
                                            ' Up only reorders the grid. Without Save the order
                                            ' would not persist.
                                            CType(Part("BarButtonItemUp"), DevExpress.XtraBars.BarItem).PerformClick()
                                            CType(Part("BarButtonItemSave"), DevExpress.XtraBars.BarItem).PerformClick()
                                        End Sub)
        ' A new BAL reads the saved list, and B must now come before A.
        Assert.Equal({"B " & Key, "A " & Key}, New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_PrintRuleBAL().GetPrintRuleList().Select(Function(r) r.Nombre).Where(Function(n) n.EndsWith(Key)).ToArray())
    End Sub

    ''' <summary>AAL: the assistant edits the CFD book, and its load reads the certificates (none: the CSD page shows) before it stops at the series' hidden table name.</summary>
    <Fact>
    Public Sub GeneralAssistantEditsTheCfdBookOfTheInstallRoutine()
        ' Declared as Object so BookId and BookDataset are reached by late binding.
        Dim Header As Object = Nothing
        Dim CsdPageShown As Boolean
        Run({"admin", "admin", "AAL"}, Sub(Window)
                                           If Window.Name = "" Then Return
                                           Header = Window.Controls.Find("BookHeaderXtraUserControl_01", True).Single()
                                           ' Reads the non-public field "Pa" of the window by
                                           ' reflection as a Boolean.
                                           CsdPageShown = CBool(Window.GetType().GetField("Pa", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Window))
                                       End Sub)
        Assert.Equal(New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book().GetId("CFD"), CInt(Header.BookId))
        Assert.True(CType(Header.BookDataset.HeaderTable, DataTable).Columns.Contains("book_id"))
        ' The CSD-page flag must equal "no certificates": it is shown when the certificates table
        ' is empty and hidden otherwise.
        Assert.Equal(New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_CertificadoBAL().GetCertificadosTable().Rows.Count = 0, CsdPageShown)
    End Sub

    <Fact>
    Public Sub CfdiLogListsTheEntriesOfTheDayInItsBook()
        Dim Folio As String = Guid.NewGuid().ToString("N")
        ' A log entry with a GUID folio, so exactly one row of the book matches it.
        LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions.InsertinBook("Bitácora CFDI", New List(Of LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues) From {
            New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues("Nombre Cliente", "Cliente Uno"), New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues("FolioInterno", Folio)}, Nothing)
        Dim Logged As DataTable = Nothing
        Run({"admin", "admin", "PerformBitacoraCFDI"}, Sub(Window)
                                                           ' Only the log window is handled. Other windows pass
                                                           ' through untouched.
                                                           If Window.Name <> "frmBitacoraCFDI" Then Return
                                                           ' The Consultar click loads the grid, so its
                                                           ' DataSource is read after the click.
                                                           CType(Window.Controls.Find("btnConsultar", True).Single(), Button).PerformClick()
                                                           Logged = CType(CType(Window.Controls.Find("GridControl1", True).Single(), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
                                                       End Sub)
        ' Single proves the folio is listed once, with the client name it was saved with.
        Assert.Equal("Cliente Uno", Logged.Select("FolioInterno = '" & Folio & "'").Single()("Nombre Cliente"))
    End Sub

    <Fact>
    Public Sub InitialAssistantBindsTheServiceImportSettings()
        Dim BAL As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_GeneralConfigBAL()
        ' The setting is changed to a unique folder and restored in Finally, even if the window
        ' fails to open.
        Dim Config = LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_GeneralConfigBAL.LoadGeneralConfiguracion()
        Dim Saved As String = Config.ImportInputDirectory
        Dim Folder As String = "Entrada " & Guid.NewGuid().ToString("N")
        Config.ImportInputDirectory = Folder
        BAL.Save(Config)
        Dim Shown As Object = Nothing
        Try
            ' Takes the value of the import directory editor from window xFEC670012 only.
            Run({"admin", "admin", "ACI"}, Sub(Window) If Window.Name = "xFEC670012" Then Shown = CType(Window.Controls.Find("ImportInputDirectoryTextEdit", True).Single(), DevExpress.XtraEditors.ButtonEdit).EditValue)
        Finally
            Config.ImportInputDirectory = Saved
            BAL.Save(Config)
        End Try
        ' Checked after the restore, because Shown was captured while the window was open.
        Assert.Equal(Folder, Shown)
    End Sub

    <Fact>
    Public Sub AutomaticCfdImportOpensWithItsListCleared()
        ' AutoStart is turned off for this run, and the result must contain exactly one entry, the
        ' one for the import window.
        Assert.Equal({"xCUS010010|Importación y Validación de CFDs"}, JobTests.RunWithImportConfig(Sub(c) c.AutoStart = False, {"admin", "admin", "PerformImportCfdII", "1"}))
    End Sub

End Class
