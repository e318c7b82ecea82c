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

    ''' <summary>F03: Generar Factura, in the OnQ import mode and with an active certificate, stamps the checked pre-invoice: its comprobante lands in the month's book with the PAC's UUID, the pre-invoice is generated with that UUID and leaves the list, the series' folio is consumed and the comprobante is mailed to the guest.</summary>
    <Fact>
    Public Sub CheckedPreInvoiceIsStamped()
        GeneratesCheckedPreInvoice("PFT", Function() FacturakStart.OpenScreen("xFEC500210"))
    End Sub

    ''' <summary>A pre-invoice that re-issues an earlier one of its series (ExtraNumerico8) is stamped outside the OnQ import mode, and the earlier invoice gets its credit note: a comprobante of an Egreso series related to the earlier invoice's UUID.</summary>
    <Fact>
    Public Sub ReissuingPreInvoiceGeneratesCreditNoteOfTheEarlierInvoice()
        Dim Tipos As New CLS_TipoComprobanteBAL
        WithPreInvoices("PFR",
            Sub(Serie)
                FC210010Tests.OperationsSerie("PFN", Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "NOTAS DE CRÉDITO").Id)
                Dim Earlier As Integer = PreInvoice(Serie, "")
                Dim Reissue As Integer = PreInvoice(Serie, "", New CLS_FieldValues("ExtraNumerico8", Earlier))
                Assert.Contains("CFDs generados correctamente", Generate(Function() FacturakStart.OpenScreen("xFEC500210"), "PFR", Earlier))
                Assert.Contains("CFDs generados correctamente", Generate(Function() FacturakStart.OpenScreen("xFEC500210"), "PFR", Reissue))
                Dim Invoice As CLS_ComprobanteInfo = New CLS_ComprobanteBAL().GetComprobante("PFR", Earlier)
                Assert.Contains(New CLS_BookDataset("eFact_Cfds" & Today.ToString("yyyyMM")).HeaderTable.Rows.Cast(Of DataRow)().Select(Function(r) r("CFDXML").ToString()),
                                Function(x) x.Contains("TipoDeComprobante=""E""") AndAlso x.Contains(String.Format("<cfdi:CfdiRelacionado UUID=""{0}""", Invoice.UUID)))
                Assert.True(New CLS_OperacionBAL().GetOperacion(Serie, Reissue).IsGenerated)
            End Sub, OnQ:=False)
    End Sub

    ''' <summary>Opens the screen, checks a new pre-invoice of the series and presses its Generar Factura.</summary>
    Friend Shared Sub GeneratesCheckedPreInvoice(ByVal Name As String, ByVal Open As Func(Of Form))
        WithPreInvoices(Name,
            Sub(Serie)
                Dim Address As String = Guid.NewGuid().ToString("N") & "@example.com"
                Dim Folio As Integer = PreInvoice(Serie, Address)
                Assert.Contains("CFDs generados correctamente", Generate(Open, Name, Folio))
                Dim Comprobante As CLS_ComprobanteInfo = New CLS_ComprobanteBAL().GetComprobante(Name, Folio)
                Assert.Equal(New CLS_Book().GetId("eFact_Cfds" & Today.ToString("yyyyMM")), Comprobante.ComprobanteBookId)
                Assert.Contains(String.Format("UUID=""{0}""", Comprobante.UUID), Comprobante.CFDXML)
                Dim Operacion As CLS_OperacionInfo = New CLS_OperacionBAL().GetOperacion(Serie, Folio)
                Assert.True(Operacion.IsGenerated)
                Assert.Equal(Comprobante.UUID, Operacion.UUID)
                Assert.Equal(Serie.NextFolio + 1, New CLS_SerieBAL().GetSerie(Serie.Id).NextFolio)
                Assert.Single(xFEP150010Tests.MailTo(Address))
            End Sub)
    End Sub

    ''' <summary>Runs Action with the invoices' series Name assigned to the user, in the OnQ import mode with Name as its tickets series (or in the installation's import mode), and ready to stamp.</summary>
    Private Shared Sub WithPreInvoices(ByVal Name As String, ByVal Action As Action(Of CLS_SerieInfo), Optional ByVal OnQ As Boolean = True)
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Tipos As New CLS_TipoComprobanteBAL
        Tipos.VerifyDefaultCFDTypes()
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie(Name, Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS").Id)
        Call New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_ProductoBAL().SaveToFillCatalog({New With {.Clave = "HOSPEDAJE", .Descripcion = "Hospedaje"}})
        Dim Assignment As Integer = Functions.InsertinBook("eFact_UserSerie", New List(Of CLS_FieldValues) From {New CLS_FieldValues("AsignadoAUsuario", "admin"), New CLS_FieldValues("Serie", Name)}, Nothing)
        Try
            If OnQ Then xFEC500213Tests.WithOnQ(Sub() xFEC500010Tests.WithStamping(Sub() Action(Serie)), Name) Else xFEC500010Tests.WithStamping(Sub() Action(Serie))
        Finally
            Dim Document As New CLS_Book_Document(New CLS_Book().GetBook("eFact_UserSerie"))
            Document.SetNumDocto(Assignment)
            Document.Delete()
        End Try
    End Sub

    ''' <summary>A new pre-invoice of the series: a guest of Pachuca mailed at Address, with one line.</summary>
    Private Shared Function PreInvoice(ByVal Serie As CLS_SerieInfo, ByVal Address As String, ByVal ParamArray Values() As CLS_FieldValues) As Integer
        Return Functions.InsertinBook(Serie.BookId, New List(Of CLS_FieldValues)(Values).Concat({New CLS_FieldValues("RFC", "XAXX010101000"), New CLS_FieldValues("RazonSocial", "PUBLICO EN GENERAL"), New CLS_FieldValues("Email", Address),
                                      New CLS_FieldValues("CodigoPostal", "42501"), New CLS_FieldValues("Municipio", "Pachuca"), New CLS_FieldValues("Estado", "Hidalgo"),
                                      New CLS_FieldValues("IsGenerated", 0), New CLS_FieldValues("numIVA", 16), New CLS_FieldValues("FormadePago", "01"), New CLS_FieldValues("MetododePago", "PUE")}).ToList(),
                                      New List(Of List(Of CLS_FieldValues)) From {New List(Of CLS_FieldValues) From {New CLS_FieldValues("Cantidad", 2), New CLS_FieldValues("ValorUnitario", 50),
                                                                                                                     New CLS_FieldValues("Descripcion", "Hospedaje"), New CLS_FieldValues("IVA", 16)}})
    End Function

    ''' <summary>Opens the screen, checks the pre-invoice and presses Generar Factura; the screen's messages. The pre-invoice has left the list.</summary>
    Private Shared Function Generate(ByVal Open As Func(Of Form), ByVal Name As String, ByVal Folio As Integer) As List(Of String)
        Using Screen As Form = Open(), Answers As New xFEC840011Tests.ScreenAnswers()
            Screen.Show()
            Application.DoEvents()
            Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
            Dim Pending = CType(CType(xFoliosTests.Part(Screen, "GridControl1"), DevExpress.XtraGrid.GridControl).DataSource, DataView)
            Dim Selection = CType(Screen.GetType().GetField("TempGridCheckMarksSelection", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
            Selection.SelectRow(Pending.Cast(Of DataRowView)().ToList().FindIndex(Function(r) CStr(r("Serie")) = Name AndAlso CInt(r("NUM_DOC")) = Folio), True)
            CType(xFoliosTests.Part(Screen, "bbtnCFD"), DevExpress.XtraBars.BarItem).PerformClick()
            Pending = CType(CType(xFoliosTests.Part(Screen, "GridControl1"), DevExpress.XtraGrid.GridControl).DataSource, DataView)
            Assert.DoesNotContain(Pending.Cast(Of DataRowView)(), Function(r) CStr(r("Serie")) = Name AndAlso CInt(r("NUM_DOC")) = Folio)
            Return Answers.Texts
        End Using
    End Function

End Class
