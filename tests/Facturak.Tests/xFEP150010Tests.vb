Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces

''' <summary>The document validation tray program (xFEP150010) as the start opens it.</summary>
Public Class xFEP150010Tests

    ''' <summary>
    ''' "Importar archivos" validates the files of the import folder against the SAT stand-in (the broken one fails), mails the results
    ''' to the files' supplier and to the configured address, and moves the CFDs read to Procesados.
    ''' </summary>
    <Fact>
    Public Sub ImportValidatesTheFolderAndMailsTheResults()
        Dim Folder As String = Nothing
        Dim UUIDs As String() = CLS_ImportCFDTests.ImportFolder(Folder)
        Dim Address As String = Guid.NewGuid().ToString("N") & "@example.com"
        Using Answers As New xFoliosTests.Answers, Tray As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEP150010"})
            Dim Supplier As String = CLS_ImportCFDTests.SupplierWithTemplate()
            Dim Configuration As New CLS_InterfaseBetaConfigBAL()
            Dim Saved = Configuration.LoadConfiguration()
            Dim Changed = Configuration.LoadConfiguration()
            Changed.ImportPath = Folder
            Changed.AutoStart = False
            Changed.CloseWhenFinish = False
            Changed.SendResultEmail = True
            Changed.SendResultsToSuppliers = True
            Changed.EmailForResults = Address
            Configuration.Save(Changed)
            Try
                Dim Grid = ImportFiles(Tray)
                Dim Rows = CType(Grid.ValidatedFilesGridControl.DataSource, DataTable).Rows.Cast(Of DataRow)().OrderBy(Function(r) r("FileName")).ToList()
                Assert.Equal({"Vigente", "Vigente", ""}, Rows.Select(Function(r) r("Estado").ToString()).ToArray())
                Assert.Equal(UUIDs, Rows.Take(2).Select(Function(r) r("UUID").ToString()).ToArray())
                Assert.Single(MailTo(Supplier))
                Assert.Single(MailTo(Address))
                Assert.Equal({"a.xml", "b.xml"}, IO.Directory.GetFiles(IO.Path.Combine(Folder, "Procesados")).Select(Function(f) IO.Path.GetFileName(f)).OrderBy(Function(f) f).ToArray())
            Finally
                Configuration.Save(Saved)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' An import that fails (the processed folder typed is a file) is shown; no result is mailed as if the files were imported,
    ''' and the files stay in the import folder for the next run.
    ''' </summary>
    <Fact>
    Public Sub AFailedImportIsShownAndLeavesTheFiles()
        Dim Folder As String = Nothing
        CLS_ImportCFDTests.ImportFolder(Folder)
        Dim Processed As String = IO.Path.Combine(Folder, "c.xml")
        Dim Address As String = Guid.NewGuid().ToString("N") & "@example.com"
        Using Answers As New xFoliosTests.Answers, Tray As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEP150010"})
            CLS_ImportCFDTests.SupplierWithTemplate()
            Dim Configuration As New CLS_InterfaseBetaConfigBAL()
            Dim Saved = Configuration.LoadConfiguration()
            Dim Changed = Configuration.LoadConfiguration()
            Changed.ImportPath = Folder : Changed.ProcessedPath = Processed
            Changed.AutoStart = False : Changed.CloseWhenFinish = False
            Changed.SendResultEmail = True : Changed.EmailForResults = Address
            Configuration.Save(Changed)
            Try
                ImportFiles(Tray)
                Application.DoEvents()
                Assert.Contains(Answers.Texts, Function(t) t.StartsWith("No se pudieron importar los CFDs"))
                Assert.Empty(MailTo(Address))
                Assert.False(IO.Directory.Exists(IO.Path.Combine(Folder, "Procesados")))
            Finally
                Configuration.Save(Saved)
            End Try
        End Using
    End Sub

    ''' <summary>Shows the tray and presses "Importar archivos" once it has set itself up; gives its grid.</summary>
    Private Shared Function ImportFiles(ByVal Tray As Form) As XtraImportCFDGrid
        Tray.Show()
        ' The window manager activates the shown window, which sets the tray up.
        Dim Grid = CType(xFoliosTests.Part(Tray, "XtraImportCFDGrid"), XtraImportCFDGrid)
        For i As Integer = 1 To 50
            If Grid.ValidatedFilesGridControl.DataSource IsNot Nothing Then Exit For
            Threading.Thread.Sleep(100)
            Application.DoEvents()
        Next
        CType(xFoliosTests.Part(Tray, "BarLargeButtonImportFiles"), DevExpress.XtraBars.BarItem).PerformClick()
        Return Grid
    End Function

    ''' <summary>The messages that the SMTP stand-in filed for the address.</summary>
    Friend Shared Function MailTo(ByVal Address As String) As List(Of String)
        Dim Root As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until IO.File.Exists(IO.Path.Combine(Root.FullName, "Facturak.sln"))
            Root = Root.Parent
        Loop
        Return IO.Directory.GetFiles(IO.Path.Combine(Root.FullName, "stubs", "Services", "state", "mail"), "*.eml").Select(Function(f) IO.File.ReadAllText(f)).Where(Function(m) m.Contains("X-Recipient: " & Address)).ToList()
    End Function

End Class
