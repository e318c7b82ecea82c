Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.PROCNASA

''' <summary>The fixed invoices (xRALVONEX) on the database stand-in.</summary>
Public Class xRALVONEXTests

    ''' <summary>F18: Observaciones opens the notes of the focused fixed invoice, and the note written is stored on it.</summary>
    <Fact>
    Public Sub NoteWrittenOnTheFocusedFixedInvoiceIsStored()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        If New CLS_SerieBAL().GetSeries().Count = 0 Then Call New CLS_SerieBAL().Save(New CLS_SerieInfo With {.Serie = "FIJA", .Active = True, .FirstFolio = 1, .LastFolio = 100, .NextFolio = 1}, False)
        xFEC840011Tests.Book("RALVONEX", xFEC840011Tests.Field("E"c, "TEXTO", "RFC"))
        Dim Fijas As CLS_BookInfo = xFEC840011Tests.Book(CLS_FacturasFijasBAL.BookName, xFEC840011Tests.Field("E"c, "NUMERO", "NumDocto"), xFEC840011Tests.Field("E"c, "TEXTO", "Status"))
        Dim Number As Integer = xFEC840011Tests.Document(Fijas, {"Status", "V-Vigente"})
        Dim Note As String = "Llamar al cliente " & Guid.NewGuid().ToString("N")

        Using Screen As New Forms.xRALVONEX, Answers As New xFEC840011Tests.ScreenAnswers(Sub(Dialog) Dialog.Controls.Find("NoteTextBox", True).Single().Text = Note)
            Screen.Show()
            Application.DoEvents()
            Dim View = CType(CType(Screen.Controls.Find("FacturaGridControl", True).Single(), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView)
            View.FocusedRowHandle = Enumerable.Range(0, View.DataRowCount).Single(Function(h) CInt(View.GetDataRow(h)("NUM_DOC")) = Number)
            xFEC840011Tests.Ribbon(Screen, "Observaciones").PerformClick()
        End Using
        Dim Saved As DataTable = DataAccess.SqlHelper.ExecuteDatatable(String.Format("SELECT Libro, Num_Doc FROM eBookNotas WHERE Nota = '{0}'", Note), [GLOBAL].CONFIG.SystemConnectionString)
        Assert.Equal({CLS_FacturasFijasBAL.BookName, CStr(Number)}, {CStr(Saved.Rows(0)("Libro")), CStr(Saved.Rows(0)("Num_Doc"))})
    End Sub

End Class
