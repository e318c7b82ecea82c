''' <summary>The XML file query (xFEC610011) as the start opens it.</summary>
Public Class xFEC610011Tests

    ''' <summary>The folder typed in the query's field is listed on "Refrescar", each CFDI with its UUID and issuer; the broken file is listed without them.</summary>
    <Fact>
    Public Sub RefreshListsTheFolderFilesWithTheirCfdiData()
        Dim Folder As String = Nothing
        Dim UUIDs As String() = CLS_ImportCFDTests.ImportFolder(Folder)
        Using Answers As New xFoliosTests.Answers, Query As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC610011"})
            Query.Show()
            CType(Query.Controls.Find("xtrWizardControl", True)(0), DevExpress.XtraWizard.WizardControl).SetNextPage()
            Query.Controls.Find("ButtonEdit1", True)(0).Text = Folder
            CType(Query.Controls.Find("StepButton2", True)(0), Button).PerformClick()
            Dim Files = CType(CType(Query.Controls.Find("dgdImportacion", True)(0), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
            Assert.Equal(UUIDs, Files.Rows.Cast(Of DataRow)().Where(Function(r) r("RfcEmisor").ToString() = "URE180429TM6").Select(Function(r) r("UUID").ToString()).OrderBy(Function(u) Array.IndexOf(UUIDs, u)).ToArray())
            Assert.Equal(3, Files.Rows.Count)
        End Using
    End Sub

End Class
