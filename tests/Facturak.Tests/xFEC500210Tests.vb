Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions

''' <summary>The pending-to-issue pre-invoices (002's xFEC500210).</summary>
Public Class xFEC500210Tests

    ''' <summary>F03: a pending pre-invoice is listed, and deleting it once checked takes it out of its series' book and of the list.</summary>
    <Fact>
    Public Sub CheckedPreInvoiceIsDeletedFromItsBook()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Tipos As New CLS_TipoComprobanteBAL
        Tipos.VerifyDefaultCFDTypes()
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie("PFH", Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS").Id)
        Dim Folio As Integer = Functions.InsertinBook(Serie.BookId, New List(Of CLS_FieldValues) From {New CLS_FieldValues("RFC", "XAXX010101000"), New CLS_FieldValues("RazonSocial", "Huésped"),
                                                                                                  New CLS_FieldValues("IsGenerated", 0), New CLS_FieldValues("TOT_Importe", 100), New CLS_FieldValues("TotalaPagar", 116)}, Nothing)
        Call New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_ProductoBAL().SaveToFillCatalog({New With {.Clave = "HOSPEDAJE", .Descripcion = "Hospedaje"}})
        xFED140010Tests.VerifyBook("eFact_UserSerie", "AsignadoAUsuario:TEXTO", "Serie:TEXTO")
        Dim Assignment As Integer = Functions.InsertinBook("eFact_UserSerie", New List(Of CLS_FieldValues) From {New CLS_FieldValues("AsignadoAUsuario", "admin"), New CLS_FieldValues("Serie", "PFH")}, Nothing)
        Try
            Using Screen As Form = FacturakStart.OpenScreen("xFEC500210"), Answers As New xFEC840011Tests.ScreenAnswers()
                Screen.Show()
                Application.DoEvents()
                Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
                Dim Pending = CType(CType(xFoliosTests.Part(Screen, "GridControl1"), DevExpress.XtraGrid.GridControl).DataSource, DataView)
                Dim Row As Integer = Pending.Cast(Of DataRowView)().ToList().FindIndex(Function(r) CStr(r("Serie")) = "PFH" AndAlso CInt(r("NUM_DOC")) = Folio)
                Assert.True(Row >= 0)
                Dim Selection = CType(Screen.GetType().GetField("TempGridCheckMarksSelection", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                Selection.SelectRow(Row, True)
                CType(xFoliosTests.Part(Screen, "DeleteBarLargeButtonItem"), DevExpress.XtraBars.BarItem).PerformClick()
                Assert.Equal("¿Confirma que desea eliminar la pre-factura seleccionada?", String.Join("|", Answers.Texts))
                Pending = CType(CType(xFoliosTests.Part(Screen, "GridControl1"), DevExpress.XtraGrid.GridControl).DataSource, DataView)
                Assert.DoesNotContain(Pending.Cast(Of DataRowView)(), Function(r) CStr(r("Serie")) = "PFH" AndAlso CInt(r("NUM_DOC")) = Folio)
            End Using
        Finally
            Dim Document As New CLS_Book_Document(New CLS_Book().GetBook("eFact_UserSerie"))
            Document.SetNumDocto(Assignment)
            Document.Delete()
        End Try
        Assert.Equal(0, New CLS_BookDataset(Serie.BookId, "NUM_DOC = " & Folio).HeaderTable.Rows.Count)
    End Sub

End Class
