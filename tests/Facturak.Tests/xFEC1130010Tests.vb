Imports System.Reflection
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The payment-complement capture (xFEC1130010) on the database stand-in.</summary>
Public Class xFEC1130010Tests

    ''' <summary>A payments series, saved with its operations book, that sorts before the others, beside the series PAG that the user keeps.</summary>
    Private Shared Function PaymentsSeries() As CLS_SerieInfo
        Dim Tipos As New CLS_TipoComprobanteBAL
        Tipos.VerifyDefaultCFDTypes()
        xFEC540112Tests.KeepPaymentsSeries()
        Dim Pagos As CLS_TipoComprobanteInfo = Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "PAGOS")
        ' A statement cannot begin with New in Visual Basic, so the Save call is written with
        ' Call. The new series AAPAG takes folios 1 to 500 and starts at 1. It sorts ahead of PAG
        ' because its first letter, A, comes before P.
        Call New CLS_SerieBAL().Save(New CLS_SerieInfo With {.Serie = "AAPAG", .OperationType = Pagos.Id, .Active = True, .FirstFolio = 1, .LastFolio = 500, .NextFolio = 1}, True)
        ' The series is read back by its name instead of returning the object passed to Save.
        ' Every caller in this file discards the result and keeps only the saved series.
        Return New CLS_SerieBAL().GetSeriesBySerie("AAPAG")
    End Function

    ''' <summary>The capture opens with the month list naming the twelve months and the payment operation of its complement for the payments series, unsaved, and adds the complement's payment rows.</summary>
    <Fact>
    Public Sub CaptureOpensWithItsPaymentOperationAndAddsPayments()
        ' Each test first starts the program as admin with option 0 and disposes the returned
        ' object at once. Only after that does it create its data and open screens.
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        PaymentsSeries()
        ' Answers is declared before Screen, and Using disposes in reverse order. The screen is
        ' therefore closed while the message collector still exists, so messages raised on close
        ' are captured too.
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("xFEC1130010")
            Screen.Show()
            ' Show raises the form's load handling. DoEvents then processes the queued window
            ' messages before the test reads any state from the form.
            Application.DoEvents()
            ' OperacionPago is read right after opening. The Id of 0 checked below means the
            ' operation has not been saved yet.
            Dim Operacion As CLS_OperacionInfo = CType(Screen, xFEC1130010).OperacionPago
            ' Opening saves nothing: the payment operation is saved when its payment is stamped.
            Assert.Equal({"AAPAG", "0"}, {Operacion.FolioSerie, CStr(Operacion.Id)})
            ' The expected items are built with MonthName(1) to MonthName(12), which follows the
            ' current culture. The combo is therefore compared with names in the same language the
            ' screen used, for example MonthName(1) for the first item.
            Assert.Equal(Enumerable.Range(1, 12).Select(Function(m) MonthName(m)).ToArray(), CType(xFoliosTests.Part(Screen, "ComboBoxEditMes"), DevExpress.XtraEditors.ComboBoxEdit).Properties.Items.Cast(Of String)().ToArray())
            ' Each click of bcConsultar adds one payment row. Two clicks are expected to give rows
            ' with IDs 1 and 2.
            CType(xFoliosTests.Part(Screen, "bcConsultar"), DevExpress.XtraEditors.SimpleButton).PerformClick()
            CType(xFoliosTests.Part(Screen, "bcConsultar"), DevExpress.XtraEditors.SimpleButton).PerformClick()
            ' CType throws unless the grid is bound directly to a DataTable. A binding source in
            ' between would make this cast fail.
            Dim Complementos = CType(CType(xFoliosTests.Part(Screen, "GridControl_DatosGeneralesComplemento"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
            ' IDs are compared through CStr, so the check holds whether the ID column stores
            ' numbers or text.
            Assert.Equal({"1", "2"}, Complementos.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("ID"))).ToArray())
            ' Opening the screen and adding rows must show no message at all.
            Assert.Empty(Answers.Texts)
        End Using
    End Sub

    ''' <summary>
    ''' The search lists the month's invoices whose operation is posted (cxcFolioPoliza), with their balance in the
    ''' customer's account; an unposted invoice is left out.
    ''' </summary>
    <Fact>
    Public Sub SearchListsThePostedInvoicesOfTheMonthWithTheirBalance()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        PaymentsSeries()
        ' BUSQ is an operations series of the FACTURAS type. Its book receives the two operations
        ' inserted below.
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie("BUSQ", New CLS_TipoComprobanteBAL().GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS").Id)
        ' The RFC is "BUS" plus the first 9 of the Guid's 32 hex digits, upper-cased, giving 12
        ' characters. A fresh Guid keeps each run's client apart, so the grid filter on
        ' ReceptorRFC sees only this run's invoices.
        Dim Rfc As String = "BUS" & Guid.NewGuid().ToString("N").Substring(0, 9).ToUpper()
        ' The same account string goes to the client and to the poliza entry. That match is how
        ' the listed balance finds the charge.
        Dim Cuenta As String = "1105-" & Rfc
        Call New Client().Save(New CLS_ClientInfo With {.RFC = Rfc, .RazonSocial = "Cliente de pagos", .CveCtaContable = Cuenta})
        Dim Comprobantes As New CLS_ComprobanteBAL
        ' The comprobante book for the current year is created before saving, since both invoices
        ' are dated Today.
        Comprobantes.CreateComprobanteBook(Today.Year)
        Dim Folios As New List(Of String)
        ' The first invoice's operation carries cxcFolioPoliza "7" and the second carries "0".
        ' Only the first is expected in the list.
        For Each Poliza In {"7", "0"}
            ' InsertinBook returns the new operation's id. That id also becomes the invoice's
            ' folio number, linking each invoice to its own operation.
            Dim Operacion As Integer = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions.InsertinBook(Serie.BookId, New List(Of CLS_FieldValues) From {New CLS_FieldValues("cxcFolioPoliza", Poliza)}, Nothing)
            Dim Factura As New CLS_ComprobanteInfo With {.FolioSeries = "BUSQ", .FolioNumber = CStr(Operacion), .UUID = Guid.NewGuid().ToString().ToUpper(), .InvoiceDate = Today, .ReceptorRfc = Rfc,
                                                         .ReceptorName = "Cliente de pagos", .Total = 116D, .OperationBookId = Serie.BookId, .OperationId = Operacion}
            Comprobantes.Save(Factura)
            Folios.Add(Factura.FolioNumber)
        Next
        ' A single charge of 116 referenced to the first folio, with no credit, gives the expected
        ' balance of 116 - 0 = 116. The second folio gets no poliza entry.
        Call New CLS_PolizaBAL().Save({New CLS_PolizaInfo With {.CveCtaContable = Cuenta, .NumReferencia = Folios(0), .Cargo = 116D, .CveBusqueda1 = "FAC"}})

        ' The screen is opened while BUSQ is the user's series, so its invoices are the ones
        ' searched.
        xFEC501010Tests.WithSerieOfUser("BUSQ", Sub()
                                                    Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("xFEC1130010")
                                                        Screen.Show()
                                                        Application.DoEvents()
                                                        CType(xFoliosTests.Part(Screen, "btnMostrar"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                                                        Dim Grid = CType(xFoliosTests.Part(Screen, "GridControl1"), DevExpress.XtraGrid.GridControl)
                                                        ' Joining the texts into the failure message shows
                                                        ' any unexpected message when the assertion fails.
                                                        Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
                                                        ' The RFC contains only letters and hex digits, so
                                                        ' quoting it in the Select filter needs no escaping.
                                                        Dim Listed = CType(Grid.DataSource, DataTable).Select(String.Format("ReceptorRFC = '{0}'", Rfc))
                                                        ' Only the posted first folio is expected. The
                                                        ' unposted second invoice of the same client is left
                                                        ' out.
                                                        Assert.Equal({Folios(0)}, Listed.Select(Function(r) CStr(r("FolioNumber"))).ToArray())
                                                        Assert.Equal(116D, CDec(Listed(0)("Saldo Anterior")))
                                                        ' The list shows them beside its check marks.
                                                        Assert.True(CType(Grid.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns.ColumnByFieldName("Saldo Anterior")?.Visible)
                                                    End Using
                                                End Sub)
    End Sub

    ''' <summary>
    ''' The second of two payment rows of the complement, a posted credit note of the month checked and "add": the payment
    ''' captured for it pays its balance in the customer's account (charges less credits) and its document shows under the
    ''' payment row; the note, paid in full, is not added again, and the payment is stamped.
    ''' </summary>
    <Fact>
    Public Sub AddBuildsThePaymentOfTheCheckedCreditNote()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        PaymentsSeries()
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie("NCPAG", New CLS_TipoComprobanteBAL().GetTiposComprobante().Single(Function(t) t.Descripcion = "NOTAS DE CRÉDITO").Id)
        Dim Rfc As String = "NCP" & Guid.NewGuid().ToString("N").Substring(0, 9).ToUpper()
        Call New Client().Save(New CLS_ClientInfo With {.RFC = Rfc, .RazonSocial = "Cliente de pagos", .CveCtaContable = "1105-" & Rfc})
        Dim Uuid As String = Guid.NewGuid().ToString().ToUpper()
        ' The credit note's operation is written straight into the NCPAG book with its UUID, a
        ' total of 116 and cxcFolioPoliza "7". It shares the same customer as the comprobante
        ' saved below.
        Dim Operacion As Integer = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions.InsertinBook(Serie.BookId, New List(Of CLS_FieldValues) From {
            New CLS_FieldValues("RFC", Rfc), New CLS_FieldValues("RazonSocial", "Cliente de pagos"), New CLS_FieldValues("UUID", Uuid), New CLS_FieldValues("MetododePago", "PPD"),
            New CLS_FieldValues("FormadePago", "03"), New CLS_FieldValues("Moneda", "MXN"), New CLS_FieldValues("TotalaPagar", "116"), New CLS_FieldValues("cxcFolioPoliza", "7")}, Nothing)
        ' The operation's id is known only after the insert. It is then written back as the
        ' operation's FolioNumber, matching the comprobante's FolioNumber.
        LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions.UpdateinBook(Serie.BookId, New List(Of CLS_FieldValues) From {New CLS_FieldValues("FolioNumber", CStr(Operacion))}, Nothing, Operacion)
        Dim Comprobantes As New CLS_ComprobanteBAL
        Comprobantes.CreateComprobanteBook(Today.Year)
        Comprobantes.Save(New CLS_ComprobanteInfo With {.FolioSeries = "NCPAG", .FolioNumber = CStr(Operacion), .UUID = Uuid, .InvoiceDate = Today, .ReceptorRfc = Rfc,
                                                        .ReceptorName = "Cliente de pagos", .Total = 116D, .OperationBookId = Serie.BookId, .OperationId = Operacion})
        ' A charge of 116 and a credit of 16 on the customer's account, both referenced to the
        ' note, leave a balance of 116 - 16 = 100. That is the SaldoAnterior and Importe expected
        ' further down.
        Call New CLS_PolizaBAL().Save({New CLS_PolizaInfo With {.CveCtaContable = "1105-" & Rfc, .NumReferencia = CStr(Operacion), .Cargo = 116D, .CveBusqueda1 = "FAC"},
                                       New CLS_PolizaInfo With {.CveCtaContable = "1105-" & Rfc, .NumReferencia = CStr(Operacion), .Credito = 16D, .CveBusqueda1 = "PAG"}})

        xFEC501010Tests.WithSerieOfUser("NCPAG", Sub()
                                                     ' The payment dialog takes the bank's account of the payment, which its posting charges.
                                                     Using Answers As New xFEC840011Tests.ScreenAnswers(Sub(Dialog)
                                                                                                            ' This handler runs on the payment dialog when it
                                                                                                            ' opens. It fills the account and accepts, so the
                                                                                                            ' add goes on without any message being collected.
                                                                                                            CType(xFoliosTests.Part(Dialog, "TxtCuentaMasterPago"), Control).Text = "1102-01"
                                                                                                            CType(xFoliosTests.Part(Dialog, "AceptarSimpleButton"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                                                                                                        End Sub),
                                                           Screen As Form = FacturakStart.OpenScreen("xFEC1130010")
                                                         Screen.Show()
                                                         Application.DoEvents()
                                                         ' btnMostrar fills the list of the month's
                                                         ' documents. Then two clicks of bcConsultar add
                                                         ' payment rows 1 and 2.
                                                         CType(xFoliosTests.Part(Screen, "btnMostrar"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                                                         CType(xFoliosTests.Part(Screen, "bcConsultar"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                                                         CType(xFoliosTests.Part(Screen, "bcConsultar"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                                                         Dim Facturas = CType(CType(xFoliosTests.Part(Screen, "GridControl1"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
                                                         ' SelectRow takes the row's position in the bound
                                                         ' table, found with Rows.IndexOf on the note's
                                                         ' single row for this RFC.
                                                         Checks(Screen, 1).SelectRow(Facturas.Rows.IndexOf(Facturas.Select(String.Format("ReceptorRFC = '{0}'", Rfc)).Single()), True)
                                                         ' Position 1 in the second selection is the second
                                                         ' payment row. That is why the document is then
                                                         ' looked up under ID '2' and the amount is read from
                                                         ' DtComplementos.Rows(1).
                                                         Checks(Screen, 2).SelectRow(1, True)
                                                         ' The designer's btnEliminar is its "Añade" button (named btnInsertar).
                                                         CType(xFoliosTests.Part(Screen, "btnEliminar"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                                                         Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
                                                         ' Single fails unless the add linked exactly one
                                                         ' document to payment row 2.
                                                         Dim Documento As DataRow = CType(Screen, xFEC1130010).DtDocRelacionados.Select("ID = '2'").Single()
                                                         Assert.Equal(Uuid, CStr(Documento("UUIDRelacionado")))
                                                         ' The balance of 100 is paid in full, so the new
                                                         ' balance is 100 - 100 = 0.
                                                         Assert.Equal({100D, 100D, 0D}, {"SaldoAnterior", "Importe", "NuevoSaldo"}.Select(Function(c) CDec(Documento(c))).ToArray())
                                                         ' The payment row's Monto is expected to equal the
                                                         ' single document's Importe of 100.
                                                         Assert.Equal(100D, CDec(CType(Screen, xFEC1130010).DtComplementos.Rows(1)("Monto")))
                                                         ' The same note, paid in full, checked and added again is refused for its balance.
                                                         Checks(Screen, 1).SelectRow(Facturas.Rows.IndexOf(Facturas.Select(String.Format("ReceptorRFC = '{0}'", Rfc)).Single()), True)
                                                         Checks(Screen, 2).SelectRow(1, True)
                                                         CType(xFoliosTests.Part(Screen, "btnEliminar"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                                                         ' The refusal must be the only message collected.
                                                         ' This also proves the first add showed none.
                                                         Assert.Equal({"Existen documento(s) relacionado(s) con importe(s) incorrecto(s). Verifique por favor."}, Answers.Texts)
                                                         ' Its payment stamped ("Timbrar complemento") for a national customer, whose payment data name no foreign residence.
                                                         xFEC500010Tests.WithStamping(Sub() CType(xFoliosTests.Part(Screen, "BarButtonItem1"), DevExpress.XtraBars.BarItem).PerformClick())
                                                         ' Last is used because the earlier refusal message
                                                         ' stays in Answers.Texts.
                                                         Assert.StartsWith("El registro de pago a sido contabilizado", Answers.Texts.Last())
                                                     End Using
                                                 End Sub)
    End Sub

    ''' <summary>
    ''' Checks reads the screen's private field "gridCheckMarksSelection" followed by Number, so 1
    ''' gives gridCheckMarksSelection1. NonPublic Or Instance finds only non-public instance fields.
    ''' If no field has that name, GetField returns Nothing and GetValue throws.
    ''' </summary>
    Private Shared Function Checks(ByVal Screen As Form, ByVal Number As Integer) As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection
        Return CType(GetType(xFEC1130010).GetField("gridCheckMarksSelection" & Number, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
    End Function

End Class
