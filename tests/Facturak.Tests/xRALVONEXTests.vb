Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.PROCNASA

''' <summary>The fixed invoices (xRALVONEX) on the database stand-in.</summary>
Public Class xRALVONEXTests

    ''' <summary>F18: the fixed invoices show their date of issue; Observaciones opens the notes of the focused one, and the note written is stored on it.</summary>
    <Fact>
    Public Sub NoteWrittenOnTheFocusedFixedInvoiceIsStored()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        If New CLS_SerieBAL().GetSeries().Count = 0 Then Call New CLS_SerieBAL().Save(New CLS_SerieInfo With {.Serie = "FIJA", .Active = True, .FirstFolio = 1, .LastFolio = 100, .NextFolio = 1}, False)
        Dim Fijas As CLS_BookInfo = xFEC840011Tests.Book(CLS_FacturasFijasBAL.BookName, xFEC840011Tests.Field("E"c, "NUMERO", "NumDocto"), xFEC840011Tests.Field("E"c, "TEXTO", "Status"))
        Dim Number As Integer = xFEC840011Tests.Document(Fijas, {"Status", "V-Vigente"})
        Dim Note As String = "Llamar al cliente " & Guid.NewGuid().ToString("N")

        Using Screen As New Forms.xRALVONEX, Answers As New xFEC840011Tests.ScreenAnswers(Sub(Dialog) Dialog.Controls.Find("NoteTextBox", True).Single().Text = Note)
            Screen.Show()
            Application.DoEvents()
            Dim View = CType(CType(Screen.Controls.Find("FacturaGridControl", True).Single(), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView)
            View.FocusedRowHandle = Enumerable.Range(0, View.DataRowCount).Single(Function(h) CInt(View.GetDataRow(h)("NUM_DOC")) = Number)
            Assert.Equal(Today, CDate(View.GetRowCellValue(View.FocusedRowHandle, "FechaEmision")).Date)
            xFEC840011Tests.Ribbon(Screen, "Observaciones").PerformClick()
        End Using
        Dim Saved As DataTable = DataAccess.SqlHelper.ExecuteDatatable(String.Format("SELECT Libro, Num_Doc FROM eBookNotas WHERE Nota = '{0}'", Note), [GLOBAL].CONFIG.SystemConnectionString)
        Assert.Equal({CLS_FacturasFijasBAL.BookName, CStr(Number)}, {CStr(Saved.Rows(0)("Libro")), CStr(Saved.Rows(0)("Num_Doc"))})
    End Sub

    ''' <summary>F18: Copiar Factura copies the checked fixed invoice into the book of the series chosen (the invoice series whose template the fixed invoices' book was created on), with an internal order, and renews its due date by its status.</summary>
    <Fact>
    Public Sub CopiedFixedInvoiceLandsInTheSeriesBookAndIsRenewed()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Fijas As CLS_BookInfo = xFEC840011Tests.Book(CLS_FacturasFijasBAL.BookName, xFEC840011Tests.Field("E"c, "NUMERO", "NumDocto"), xFEC840011Tests.Field("E"c, "TEXTO", "Status"),
            xFEC840011Tests.Field("E"c, "TEXTO", "RFC"), xFEC840011Tests.Field("E"c, "FECHA", "Fecha"), xFEC840011Tests.Field("E"c, "FECHA", "FecVen"),
            xFEC840011Tests.Field("E"c, "TEXTO", "PlazoCredito"), xFEC840011Tests.Field("E"c, "NUMERO", "PedidoFolio"))
        ' The invoice series whose book's template the fixed invoices' book shares.
        Dim Serie As CLS_SerieInfo = New CLS_SerieBAL().GetSeries().First(Function(s) If(New CLS_Book().GetBook(s.BookId)?.TemplateId = Fijas.TemplateId, False))
        Dim Target As Integer = Serie.BookId
        Dim Before As Integer = New CLS_BookDataset(Target).HeaderTable.Rows.Count
        Dim Number As Integer = xFEC840011Tests.Document(Fijas, {"Status", "T-Trimestral"}, {"RFC", "XAXX010101000"}, {"FecVen", #1/31/2099#})

        Using Screen As New Forms.xRALVONEX, Answers As New xFEC840011Tests.ScreenAnswers(Sub(Dialog) CObj(Dialog).LookUpEdit.EditValue = Serie.Id)
            Screen.Show()
            Application.DoEvents()
            Dim View = CType(CType(Screen.Controls.Find("FacturaGridControl", True).Single(), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView)
            Dim Checks = CType(xFEC840011Tests.Field(Screen, "_GridBandedCheckMarksSelection"), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
            Checks.SelectRow(Enumerable.Range(0, View.DataRowCount).Single(Function(h) CInt(View.GetDataRow(h)("NUM_DOC")) = Number), True)
            xFEC840011Tests.Ribbon(Screen, "Copiar Factura").PerformClick()
            Assert.Contains("Se registraron 1 documentos satisfactoriamente", Answers.Texts)
        End Using
        Dim Copies As DataTable = New CLS_BookDataset(Target).HeaderTable
        Assert.Equal(Before + 1, Copies.Rows.Count)
        Assert.Equal("XAXX010101000", CStr(Copies.Rows.Cast(Of DataRow).OrderBy(Function(r) CInt(r("NUM_DOC"))).Last()("RFC")))
        Dim Renewed As New CLS_Book_Document(Fijas)
        Renewed.SetNumDocto(Number)
        Assert.Equal(#4/30/2099#, CDate(Renewed.dtEnc.Rows(0)("FecVen")).Date)
        Assert.True(CInt(Renewed.dtEnc.Rows(0)("PedidoFolio")) > 0)
    End Sub

End Class
