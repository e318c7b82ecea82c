Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.PROCNASA

''' <summary>The fixed invoices (xRALVONEX) on the database stand-in.</summary>
Public Class xRALVONEXTests

    ''' <summary>The fixed invoices' book as the program creates it (on the template of the invoice series' book), with a new fixed invoice of the values given, typed in its book screen.</summary>
    Private Shared Function FixedInvoice(ByVal ParamArray Values()() As Object) As Integer
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Call New CLS_FacturasFijasBAL().VerifyFacturasFijas()
        Return xFEC840011Tests.Document(New CLS_Book().GetBook(CLS_FacturasFijasBAL.BookName), Values)
    End Function

    ''' <summary>The fixed invoices show their date of issue and their total by their exchange rate (the total alone where they have none), summed in the Total and Subtotal columns' footers and group footers; Observaciones opens the notes of the focused one, and the note written is stored on it.</summary>
    <Fact>
    Public Sub NoteWrittenOnTheFocusedFixedInvoiceIsStored()
        Dim Number As Integer = FixedInvoice({"Status", "V-Vigente"}, {"TotalaPagar", 100D}, {"TOT_Importe", 80D}, {"Paridad", 20D})
        Dim InPesos As Integer = FixedInvoice({"Status", "V-Vigente"}, {"TotalaPagar", 50D}, {"TOT_Importe", 40D})
        Dim Note As String = "Llamar al cliente " & Guid.NewGuid().ToString("N")

        Using Screen As New Forms.xRALVONEX, Answers As New xFEC840011Tests.ScreenAnswers(Sub(Dialog) Dialog.Controls.Find("NoteTextBox", True).Single().Text = Note)
            Screen.Show()
            Application.DoEvents()
            Dim View = CType(CType(Screen.Controls.Find("FacturaGridControl", True).Single(), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView)
            View.FocusedRowHandle = Enumerable.Range(0, View.DataRowCount).Single(Function(h) CInt(View.GetDataRow(h)("NUM_DOC")) = Number)
            Assert.Equal(Today, CDate(View.GetRowCellValue(View.FocusedRowHandle, "FechaEmision")).Date)
            Assert.Equal(2000D, CDec(View.GetRowCellValue(View.FocusedRowHandle, "TotalMonedaNacional")))
            Assert.Equal(50D, CDec(View.GetDataRow(Enumerable.Range(0, View.DataRowCount).Single(Function(h) CInt(View.GetDataRow(h)("NUM_DOC")) = InPesos))("TotalMonedaNacional")))
            For Each Total In {View.Columns.ColumnByFieldName("TotalMonedaNacional"), View.Columns.ColumnByFieldName("Subtotal")}
                Assert.Equal(Enumerable.Range(0, View.DataRowCount).Sum(Function(h) If(TypeOf View.GetRowCellValue(h, Total) Is Decimal, CDec(View.GetRowCellValue(h, Total)), 0D)), CDec(Total.Summary(0).SummaryValue))
                Assert.Equal(Total.FieldName, View.GroupSummary.Cast(Of DevExpress.XtraGrid.GridGroupSummaryItem)().Single(Function(s) s.ShowInGroupColumnFooter Is Total).FieldName)
            Next
            xFEC840011Tests.Ribbon(Screen, "Observaciones").PerformClick()
        End Using
        Dim Saved As DataTable = New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BaseDataObject().ExecuteDatatable("SELECT Libro, Num_Doc FROM eBookNotas WHERE Nota = @Nota", New Hashtable From {{"@Nota", Note}})
        Assert.Equal({CLS_FacturasFijasBAL.BookName, CStr(Number)}, {CStr(Saved.Rows(0)("Libro")), CStr(Saved.Rows(0)("Num_Doc"))})
    End Sub

    ''' <summary>Copiar Factura copies the checked fixed invoice, with its values and its number, into the book of a user's series chosen by its name, with an internal order, and renews its due date by its status.</summary>
    <Fact>
    Public Sub CopiedFixedInvoiceLandsInTheSeriesBookAndIsRenewed()
        Dim Number As Integer = FixedInvoice({"Status", "T-Trimestral"}, {"FecVen", #1/31/2099#})
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie("FIJ" & Guid.NewGuid().ToString("N").Substring(0, 4).ToUpper(), New CLS_TipoComprobanteBAL().GetTiposComprobante().First().Id)

        Using Screen As New Forms.xRALVONEX, Answers As New xFEC840011Tests.ScreenAnswers(Sub(Dialog) CObj(Dialog).LookUpEdit.EditValue = CObj(Dialog).LookUpEdit.Properties.GetKeyValueByDisplayText(Serie.Serie))
            Screen.Show()
            Application.DoEvents()
            Dim View = CType(CType(Screen.Controls.Find("FacturaGridControl", True).Single(), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView)
            Dim Checks = CType(xFEC840011Tests.Field(Screen, "_GridBandedCheckMarksSelection"), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
            Checks.SelectRow(Enumerable.Range(0, View.DataRowCount).Single(Function(h) CInt(View.GetDataRow(h)("NUM_DOC")) = Number), True)
            xFEC840011Tests.Ribbon(Screen, "Copiar Factura").PerformClick()
            Assert.Contains("Se registraron 1 documentos satisfactoriamente", Answers.Texts)
        End Using
        Dim Copy As DataRow = New CLS_BookDataset(Serie.BookId).HeaderTable.Rows.Cast(Of DataRow).Single()
        Assert.Equal("T-Trimestral", CStr(Copy("Status")))
        Assert.Equal(CDec(Number), CDec(Copy("PlazoCredito")))
        Dim Renewed As New CLS_Book_Document(New CLS_Book().GetBook(CLS_FacturasFijasBAL.BookName))
        Renewed.SetNumDocto(Number)
        Assert.Equal(#4/30/2099#, CDate(Renewed.dtEnc.Rows(0)("FecVen")).Date)
        Assert.True(CInt(Renewed.dtEnc.Rows(0)("PedidoFolio")) > 0)
    End Sub

    ''' <summary>Opened for a tax ID, the screen lists its customer's yearly fixed invoices, under the status the renewal matches, and closes without building its controls again.</summary>
    <Fact>
    Public Sub ScreenOpenedForATaxIdListsItsYearlyFixedInvoices()
        Dim Rfc As String = "AN" & Guid.NewGuid().ToString("N").Substring(0, 10).ToUpper()
        Dim Number As Integer = FixedInvoice({"Status", "A-1 Año"}, {"RFC", Rfc})

        Using Screen As New Forms.xRALVONEX With {.RFC = Rfc}, Answers As New xFEC840011Tests.ScreenAnswers()
            Screen.Show()
            Application.DoEvents()
            Dim View = CType(CType(Screen.Controls.Find("FacturaGridControl", True).Single(), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView)
            Assert.Equal({Number}, Enumerable.Range(0, View.DataRowCount).Select(Function(h) CInt(View.GetDataRow(h)("NUM_DOC"))).ToArray())
            ' Closing the screen builds none of its controls again.
            Dim Grids As Integer
            AddHandler Screen.FormClosing, Sub() Grids = Screen.Controls.Find("FacturaGridControl", True).Length
            Screen.Close()
            Assert.Equal(1, Grids)
        End Using
    End Sub

End Class
