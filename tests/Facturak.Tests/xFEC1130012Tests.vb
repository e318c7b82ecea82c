Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos

''' <summary>The payment complement (xFEC1130012), opened as the accounts receivable open it (xFEC1130011).</summary>
Public Class xFEC1130012Tests

    ''' <summary>F21: the payment generated for the invoices shows as the complement's first payment with its related documents, and the invoices it settles leave the open operations; Generar complemento goes on to build the payment.</summary>
    <Fact>
    Public Sub GeneratedPaymentShowsAsTheFirstPaymentWithItsDocuments()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Uuid As String = Guid.NewGuid().ToString().ToUpperInvariant()
        Dim Pago As New CLS_Pago With {.FechaPago = "2026-03-09T10:00:00", .FormaDePagoP = "03", .MonedaP = "MXN", .Monto = "116.00", .RFC = "XAXX010101000"}
        Pago.Documentos.Add(New CLS_DoctoRelacionado With {.IdDocumento = Uuid, .Serie = "A", .Folio = "5", .MonedaDR = "MXN", .NumParcialidad = "1",
                                                           .ImpSaldoAnt = "116.00", .ImpPagado = "116.00", .ImpSaldoInsoluto = "0.00"})
        Dim Factura As New CLS_OperacionInfo With {.UUID = Uuid, .Moneda = "USD", .TotalImporte = 116}
        Using Answers As New xFoliosTests.Answers, Screen As New xFEC1130011 With {.InitialPag = Pago, .PagoInfoExtra = New List(Of String) From {"116.00--Impuesto---16.00"},
                                                                                 .OperacionList = New List(Of CLS_OperacionInfo) From {Factura},
                                                                                 .Auto_OperacionList = New List(Of CLS_OperacionInfo) From {Factura}}
            Screen.Show()
            Application.DoEvents()
            Dim Pagos = CType(CType(xFoliosTests.Part(Screen, "DGA_01"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
            Assert.Equal("116.00", Pagos.Select("UniqueId = '1'").Single()("Monto"))
            Dim Documentos = CType(CType(xFoliosTests.Part(Screen, "GridControlDoctoRelacionados"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
            Assert.Equal("116.00", Documentos.Select(String.Format("UniqueId = '1' AND IdDocumento = '{0}'", Uuid)).Single()("ImpPagado"))
            ' The grids show them.
            Assert.True(CType(xFoliosTests.Part(Screen, "gvPagos"), DevExpress.XtraGrid.Views.Grid.GridView).Columns.ColumnByFieldName("Monto")?.Visible)
            Assert.True(CType(xFoliosTests.Part(Screen, "gvDoctoRelacionados"), DevExpress.XtraGrid.Views.Grid.GridView).Columns.ColumnByFieldName("ImpPagado")?.Visible)
            Assert.Empty(Screen.Auto_OperacionList)
            Assert.Empty(Answers.Texts)
            ' Generar complemento looks among the documents for credit notes with a balance, and reads the payment's extra data, before it builds the payment.
            For Each Editor In {"TEProyecto", "LUEReceptor", "lkpRazonSocial", "TEDomicilio", "txtRegimenFiscalReceptor"}
                CType(xFoliosTests.Part(Screen, Editor), DevExpress.XtraEditors.BaseEdit).EditValue = "X"
            Next
            CType(xFoliosTests.Part(Screen, "bCrearComplemento_Electronico"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.DoesNotContain(Answers.Texts, Function(t) t.Contains("TipoRelacion") OrElse t.Contains("Index was outside"))
        End Using
    End Sub

End Class
