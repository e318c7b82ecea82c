Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions

''' <summary>The CFDI log (frmBitacoraCFDI), in the book "Bitácora CFDI".</summary>
Public Class frmBitacoraCFDITests

    ''' <summary>The query of a day lists what was logged that day, and nothing of other days.</summary>
    <Fact>
    Public Sub QueryListsWhatWasLoggedThatDay()
        ' The start runs with the admin credentials and its form is disposed at once; only what it
        ' sets up before returning is used by the insertion and OpenScreen below.
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        ' A fresh GUID folio makes the logged row unique, so the filters below match at most that
        ' one row, even when earlier runs logged other entries today. Its "N" form holds only hex
        ' digits, so it needs no quote escaping inside Select.
        Dim Folio As String = Guid.NewGuid().ToString("N")
        Functions.InsertinBook("Bitácora CFDI", New List(Of CLS_FieldValues) From {New CLS_FieldValues("Cliente", "C001"), New CLS_FieldValues("FolioInterno", Folio), New CLS_FieldValues("Estatus", "Exitoso")}, Nothing)
        Using Screen As Form = FacturakStart.OpenScreen("frmBitacoraCFDI"), Answers As New xFEC840011Tests.ScreenAnswers()
            Screen.Show()
            ' The first query keeps the date pickers' defaults and must bring in today's entry.
            CType(xFoliosTests.Part(Screen, "btnConsultar"), Button).PerformClick()
            Assert.Empty(Answers.Texts)
            Dim Logged = CType(CType(xFoliosTests.Part(Screen, "GridControl1"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
            Assert.Equal("C001", Logged.Select("FolioInterno = '" & Folio & "'").Single()("Cliente"))
            ' A window of three to two days ago leaves today out, so today's entry must drop out
            ' of the refreshed grid.
            CType(xFoliosTests.Part(Screen, "dtInicio"), DevExpress.XtraEditors.DateEdit).DateTime = Today.AddDays(-3)
            CType(xFoliosTests.Part(Screen, "dtFinal"), DevExpress.XtraEditors.DateEdit).DateTime = Today.AddDays(-2)
            CType(xFoliosTests.Part(Screen, "btnConsultar"), Button).PerformClick()
            Assert.Empty(CType(CType(xFoliosTests.Part(Screen, "GridControl1"), DevExpress.XtraGrid.GridControl).DataSource, DataTable).Select("FolioInterno = '" & Folio & "'"))
        End Using
    End Sub

End Class
