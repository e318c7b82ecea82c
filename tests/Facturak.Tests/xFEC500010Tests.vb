Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions

''' <summary>The batch stamping of pending operations (xFEC500010).</summary>
Public Class xFEC500010Tests

    ''' <summary>F01: a pending operation of the user's series is listed by its folio to be stamped, and stamping it without a valid certificate leaves it pending.</summary>
    <Fact>
    Public Sub PendingOperationIsListedAndStaysPendingWithoutCertificate()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Tipos As New CLS_TipoComprobanteBAL
        Tipos.VerifyDefaultCFDTypes()
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie("PRE", Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS").Id)
        Dim Folio As Integer = Functions.InsertinBook(Serie.BookId, New List(Of CLS_FieldValues) From {New CLS_FieldValues("RFC", "XAXX010101000"), New CLS_FieldValues("RazonSocial", "Público en general"),
                                                                                                  New CLS_FieldValues("IsGenerated", 0), New CLS_FieldValues("TOT_Importe", 100), New CLS_FieldValues("TotalaPagar", 116)}, Nothing)
        xFED140010Tests.VerifyBook("eFact_UserSerie", "AsignadoAUsuario:TEXTO", "Serie:TEXTO")
        Dim Assignment As Integer = Functions.InsertinBook("eFact_UserSerie", New List(Of CLS_FieldValues) From {New CLS_FieldValues("AsignadoAUsuario", "admin"), New CLS_FieldValues("Serie", "PRE")}, Nothing)
        Try
            Using Screen As Form = FacturakStart.OpenScreen("xFEC500010"), Answers As New xFEC840011Tests.ScreenAnswers()
                Screen.Show()
                Dim Grid = CType(xFoliosTests.Part(Screen, "GridFacturas"), DevExpress.XtraGrid.GridControl)
                Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
                Dim Pending = CType(Grid.DataSource, DataView)
                Dim Row As Integer = Pending.Cast(Of DataRowView)().ToList().FindIndex(Function(r) CStr(r("Serie")) = "PRE" AndAlso CInt(r("Folio")) = Folio)
                Assert.True(Row >= 0)
                Dim Selection = CType(Screen.GetType().GetField("mGridSelection", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                Selection.SelectRow(Row, True)
                CType(xFoliosTests.Part(Screen, "btnVistaPrevia"), DevExpress.XtraBars.BarItem).PerformClick()
                Assert.Contains("No existen CERTIFICADOS", Answers.Texts.Single())
                Assert.Equal(0, CInt(New CLS_BookDataset(Serie.BookId, "NUM_DOC = " & Folio).HeaderTable.Rows(0)("IsGenerated")))
            End Using
        Finally
            Dim Document As New CLS_Book_Document(New CLS_Book().GetBook("eFact_UserSerie"))
            Document.SetNumDocto(Assignment)
            Document.Delete()
        End Try
    End Sub

End Class
