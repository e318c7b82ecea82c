Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions

''' <summary>The addenda editor of an operation (CLS_Addenda.PerformAddendaEditForm).</summary>
Public Class CLS_AddendaTests

    ''' <summary>An operation that isn't saved yet opens no addenda editor; the routine says so and returns no answer.</summary>
    <Fact>
    Public Sub UnsavedOperationOpensNoEditor()
        ' Answers gathers the texts the routine shows; the single entry checked below is the
        ' message that the operation isn't saved.
        Using Answers As New xFoliosTests.Answers
            ' A freshly built CLS_OperacionInfo stands for the unsaved operation, and
            ' DialogResult.None is the routine's "no answer".
            Assert.Equal(DialogResult.None, CLS_Addenda.PerformAddendaEditForm(New CLS_OperacionInfo(), Nothing))
            ' DoEvents processes pending window messages, so a form opened asynchronously would
            ' already be in Application.OpenForms when checked below.
            Application.DoEvents()
            Assert.Single(Answers.Texts)
            Assert.Empty(Application.OpenForms.OfType(Of LORVAVEX.MINETRA.WinForms.eBook.xEBC110014)())
        End Using
    End Sub

    ''' <summary>
    ''' "Editar addenda" of the operations administration opens the addenda book configured for the customer's RFC on the
    ''' checked operation's addenda: the one captured for it, whose two addenda fields typed are saved with Guardar, or a new one.
    ''' </summary>
    <Fact>
    Public Sub AddendaEditorOpensOnTheCheckedOperationsAddenda()
        ' Start is only run and disposed to initialise the program under the admin login before
        ' the books are used.
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Tipos As New CLS_TipoComprobanteBAL
        Tipos.VerifyDefaultCFDTypes()
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie("ADN", Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS").Id)
        ' The customer's addenda, as the user designs its book and configures it for the RFC.
        xFED140010Tests.VerifyBook("AddendaCliente", "OperationId:NUMERO", "OperationBookId:NUMERO", "NumeroProveedor:TEXTO", "OrdenCompra:TEXTO")
        Dim AddendaBook As Integer = New CLS_Book().GetId("AddendaCliente")
        ' Ticks mod 1,000,000,000 padded to nine digits makes the RFC differ between runs, e.g. a
        ' remainder of 42 gives "ADN000000042", so earlier configuration rows for other RFCs do
        ' not match.
        Dim Rfc As String = "ADN" & (Now.Ticks Mod 1000000000).ToString("000000000")
        Functions.InsertinBook(CLS_AddendaBAL.BookName, New List(Of CLS_FieldValues) From {New CLS_FieldValues("Rfc", Rfc), New CLS_FieldValues("AddendaBookId", AddendaBook)}, Nothing)
        ' Two operations of the same customer go into the serie's book, and their document numbers
        ' become Operations(0) and Operations(1).
        Dim Operations As Integer() = Enumerable.Range(1, 2).Select(Function(i) Functions.InsertinBook(Serie.BookId, New List(Of CLS_FieldValues) From {New CLS_FieldValues("RFC", Rfc), New CLS_FieldValues("RazonSocial", "Cliente"), New CLS_FieldValues("IsGenerated", 0)}, Nothing)).ToArray()
        ' Only the first operation gets an addenda document, tied to it by OperationId and
        ' OperationBookId; its "123" is overwritten by the edit below.
        Dim Captured As Integer = Functions.InsertinBook(AddendaBook, New List(Of CLS_FieldValues) From {New CLS_FieldValues("OperationId", Operations(0)), New CLS_FieldValues("OperationBookId", Serie.BookId), New CLS_FieldValues("NumeroProveedor", "123")}, Nothing)
        xFEC501010Tests.WithSerieOfUser("ADN",
            Sub()
                ' The first pass expects the captured document; the second expects document 0,
                ' meaning a new one.
                For Each Expected In {New With {.Operation = Operations(0), .Document = Captured}, New With {.Operation = Operations(1), .Document = 0}}
                    Dim Opened As New List(Of Integer())
                    Dim Edit = Sub(Editor As Form)
                                   Dim Document = CType(Editor, LORVAVEX.MINETRA.WinForms.eBook.xEBC110014)
                                   Opened.Add({Document.BookId, Document.DocumentNumber})
                                   ' Every editor is recorded, but only the captured document is
                                   ' filled in and saved; a new one is left untouched.
                                   If Document.DocumentNumber <> Captured Then Return
                                   Dim Header As Control = Editor.Controls.Find("HeaderPanel", True).Single()
                                   ' Each field's panel in the header is named after the book
                                   ' field and holds exactly one TextEdit.
                                   Header.Controls("NumeroProveedor").Controls.OfType(Of DevExpress.XtraEditors.TextEdit)().Single().Text = "PRV-9"
                                   Header.Controls("OrdenCompra").Controls.OfType(Of DevExpress.XtraEditors.TextEdit)().Single().Text = "OC-77"
                                   Editor.Controls.OfType(Of DevExpress.XtraBars.Ribbon.RibbonControl)().Single().Items.Cast(Of DevExpress.XtraBars.BarItem)().Single(Function(i) i.Caption = "Guardar").PerformClick()
                               End Sub
                    Using Screen As Form = FacturakStart.OpenScreen("xFEC500011"), Answers As New xFEC840011Tests.ScreenAnswers(Edit)
                        Screen.Show()
                        Dim Listed = CType(CType(xFoliosTests.Part(Screen, "grdOperaciones"), DevExpress.XtraGrid.GridControl).DataSource, DataView).Cast(Of DataRowView)().ToList()
                        ' The private selection object is read through reflection so that a row
                        ' can be checked the way the user's checkmark does.
                        Dim Selection = CType(Screen.GetType().GetField("mGridCheckMarksSelection", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                        ' If no listed row has serie ADN and this IDCFDI, FindIndex returns -1.
                        Selection.SelectRow(Listed.FindIndex(Function(r) CStr(r("Serie")) = "ADN" AndAlso CInt(r("IDCFDI")) = Expected.Operation), True)
                        CType(xFoliosTests.Part(Screen, "miEditAddenda"), DevExpress.XtraBars.BarItem).PerformClick()
                        ' Any message shown means the editor did not open cleanly, and the joined
                        ' texts become the failure message.
                        Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
                    End Using
                    ' Opened.Single requires exactly one editor per pass, on the configured book
                    ' with the expected document number.
                    Assert.Equal({AddendaBook, Expected.Document}, Opened.Single())
                Next
                ' After both passes only the captured document should hold the typed values, so it
                ' is read back by NUM_DOC.
                Dim Saved = New CLS_BookDataset(AddendaBook, "NUM_DOC = " & Captured).HeaderTable.Rows.Cast(Of DataRow)().Single()
                ' Trim removes any padding the stored text fields carry before comparing.
                Assert.Equal({"PRV-9", "OC-77"}, {CStr(Saved("NumeroProveedor")).Trim(), CStr(Saved("OrdenCompra")).Trim()})
            End Sub)
    End Sub

End Class
