Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The sales register (xFEC540112): the invoices and payment receipts of a month.</summary>
Public Class xFEC540112Tests

    ''' <summary>A control of the screen's designer, which gives it no name.</summary>
    Private Shared Function Member(ByVal Screen As Form, ByVal Name As String) As Object
        Return Screen.GetType().GetProperty(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Screen)
    End Function

    ''' <summary>The payments series PAG beside the invoices' ones, as the user keeps it: the month's payment lookups name its book.</summary>
    Friend Shared Sub KeepPaymentsSeries()
        Dim Tipos As New CLS_TipoComprobanteBAL
        Tipos.VerifyDefaultCFDTypes()
        If New CLS_SerieBAL().GetSeriesBySerie("PAG") Is Nothing Then FC210010Tests.OperationsSerie("PAG", Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "PAGOS").Id)
    End Sub

    ''' <summary>The bank account of the CxC postings, as the administrator captures it: CtaBancoOrden of document 1 of eConfigGral.</summary>
    Friend Const BankAccount As String = "1102-BANCO-ORDEN"

    Friend Shared Sub KeepBankAccount()
        If New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset("eConfigGral", "NUM_DOC = 1").HeaderTable.Rows.Count = 0 Then Functions.InsertinBook("eConfigGral", New List(Of CLS_FieldValues) From {New CLS_FieldValues("CveCtaIva16", "2101-016")}, Nothing)
        Functions.UpdateinBook("eConfigGral", New List(Of CLS_FieldValues) From {New CLS_FieldValues("CtaBancoOrden", BankAccount)}, Nothing, 1)
    End Sub

    ''' <summary>The month's button lists the comprobantes issued that month, with their UUID as the key of their payments.</summary>
    <Fact>
    Public Sub TheMonthButtonListsTheComprobantesIssuedThatMonth()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        KeepPaymentsSeries()
        Dim Uuid As String = Guid.NewGuid().ToString().ToUpper()
        Call New CLS_ComprobanteBAL().Save(New CLS_ComprobanteInfo With {.FolioSeries = "RV", .FolioNumber = "7", .UUID = Uuid, .InvoiceDate = Today,
                                           .ReceptorRfc = "XAXX010101000", .ReceptorName = "PUBLICO EN GENERAL", .Total = 1160, .Email = "cliente@example.com"})
        Using Screen As Form = FacturakStart.OpenScreen("xFEC540112")
            Screen.Show()
            CType(Member(Screen, "SimpleButton1"), Button).PerformClick()
            Dim Comprobantes = CType(CType(Member(Screen, "GridControl1"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
            Assert.Contains(Comprobantes.Rows.Cast(Of DataRow)(), Function(r) r("UUID").ToString() = Uuid AndAlso r("FolioSeries").ToString() = "RV")
            Assert.NotNull(Comprobantes.DataSet.Relations("Comprobantes"))
        End Using
    End Sub

    ''' <summary>
    ''' The grid shows the list's columns beside its check marks; on two checked comprobantes its actions export a PDF of each to the folder chosen,
    ''' stop the sales policy at a client with no accounting account and, once the client has one, stamp the payment of both
    ''' posted invoices, post it in ePoliza (the bank charged, the client credited for each) and, with automatic sending on, mail it to the invoices' addresses.
    ''' </summary>
    <Fact>
    Public Sub ActionsRunOnTheCheckedComprobantes()
        Dim Rfc As String = "VTA" & (Now.Ticks Mod 1000000).ToString("000000") & "AB1"
        Dim Issued = xFEC540011Tests.IssueTwo()
        Issued.ForEach(Sub(c) c.ReceptorRfc = Rfc)
        KeepPaymentsSeries()
        xFEC510010Tests.FromOperations(Issued)
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Dim Shown As New List(Of Form)
        Dim Fill = Sub(Box As Form)
                       Dim Dialog = TryCast(Box.GetType().GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(Box), FolderBrowserDialog)
                       If Dialog IsNot Nothing Then Dialog.SelectedPath = Folder
                       If TypeOf Box Is xFEC1120010 Then
                           xFoliosTests.Part(Box, "TxtCuentaMasterPago").Text = "1102-001"
                           CType(xFoliosTests.Part(Box, "AceptarSimpleButton"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                       End If
                       Shown.Add(Box)
                   End Sub
        Using Answers As New xFEC840011Tests.ScreenAnswers(Fill), Screen As Form = FacturakStart.OpenScreen("xFEC540112")
            Screen.Show()
            CType(Member(Screen, "SimpleButton1"), Button).PerformClick()
            Dim Listed = CType(CType(Member(Screen, "GridControl1"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
            Dim Rows = Issued.Select(Function(c) Listed.Rows.Cast(Of DataRow)().Single(Function(r) r("UUID").ToString() = c.UUID)).ToList()
            Dim View = CType(Member(Screen, "GridView1"), DevExpress.XtraGrid.Views.Grid.GridView)
            Assert.Equal(Issued(0).ReceptorName, View.GetRowCellDisplayText(View.GetRowHandle(Listed.Rows.IndexOf(Rows(0))), CType(Member(Screen, "GridColumn15"), DevExpress.XtraGrid.Columns.GridColumn)))
            Dim Selection = CType(Screen.GetType().GetField("mCheckMarks", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
            Assert.True(Selection.CheckMarkColumn.Visible)
            Dim Click = Sub(Caption As String, Checked As IEnumerable(Of DataRow))
                            For Each Row In Checked
                                Selection.SelectRow(Listed.Rows.IndexOf(Row), True)
                            Next
                            CType(Member(Screen, "RibbonControl"), DevExpress.XtraBars.Ribbon.RibbonControl).Items.Cast(Of DevExpress.XtraBars.BarItem)().Single(Function(i) i.Caption = Caption).PerformClick()
                        End Sub
            Click("Exportar PDF", Rows)
            Assert.Equal(Issued.Select(Function(c) c.FolioSeries & c.FolioNumber & ".pdf").OrderBy(Function(f) f), IO.Directory.GetFiles(Folder).Select(AddressOf IO.Path.GetFileName).OrderBy(Function(f) f))
            Click("Póliza de venta", Rows)
            Assert.Contains("No se tiene capturada la cuenta contable", Answers.Texts.Last())
            ' The user gives the client its accounting account and fiscal data and turns on the automatic CxC posting from this
            ' month (project variables CXCHoraAfec, the year, and CXCSegAfec, the month); the PPD invoices stand posted in the
            ' client's account; the payment dialog gets the bank account.
            Call New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.Client().Save(New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_ClientInfo With {
                .RFC = Rfc, .RazonSocial = "VENTAS", .CveCtaContable = "1105-" & Rfc, .RegimenFiscalReceptor = "601", .UsoCFDI = "CP01", .CodigoPostal = "64000"})
            For Each c In Issued
                Functions.UpdateinBook(c.OperationBookId, New List(Of CLS_FieldValues) From {New CLS_FieldValues("FolioNumber", c.FolioNumber), New CLS_FieldValues("UUID", c.UUID), New CLS_FieldValues("cxcFolioPoliza", "7"),
                                                                                             New CLS_FieldValues("MetododePago", "PPD"), New CLS_FieldValues("FormadePago", "03")}, Nothing, c.OperationId)
                Call New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_PolizaBAL().Save({New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_PolizaInfo With {
                    .CveCtaContable = "1105-" & Rfc, .NumReferencia = c.FolioNumber, .SerieReferencia = c.FolioSeries, .Cargo = c.Total, .CveBusqueda1 = "FAC"}})
            Next
            For Each Variable In {("CXCHoraAfec", Today.Year), ("CXCSegAfec", Today.Month)}
                Functions.InsertinBook("iProjectVariables", New List(Of CLS_FieldValues) From {New CLS_FieldValues("ModuleId", "BDBan.Operacion"), New CLS_FieldValues("Name", Variable.Item1),
                                                                                             New CLS_FieldValues("NumeroValue", Variable.Item2)}, Nothing)
            Next
            gGeneralConfig.CxCContabilizaAutomatica = True
            gGeneralConfig.SeEnviaAlGenerar = True
            Try
                xFEC500010Tests.WithStamping(Sub() Click("Póliza de venta", Rows))
            Finally
                gGeneralConfig.CxCContabilizaAutomatica = False
                gGeneralConfig.SeEnviaAlGenerar = False
            End Try
            Assert.True(Answers.Texts.Last().StartsWith("La poliza '"), String.Join("|", Answers.Texts))
            Dim Posted = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset("ePoliza", String.Format("CveBusqueda1 = 'PAG' AND (CveCtaContable = '1105-{0}' OR ReferenciaMovto = 'PAGO {0}')", Rfc)).HeaderTable
            Assert.Equal({"1102-001", "1105-" & Rfc, "1105-" & Rfc}, Posted.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("CveCtaContable"))).OrderBy(Function(a) a))
            Assert.Equal({348D, 116D, 232D}, Posted.Rows.Cast(Of DataRow)().OrderBy(Function(r) CStr(r("CveCtaContable"))).ThenBy(Function(r) CDec(r("Credito"))).Select(Function(r) CDec(r("Cargo")) + CDec(r("Credito"))))
            ' The payment's documents are stored with it.
            For Each c In Issued
                Assert.Single(New Complementos.CLS_RecepcionPagosBAL().GetDocumentsByUUID(c.UUID))
            Next
            ' The receipt is suppressed afterwards, so that its payment stays out of the prepayments' payments, which share its operation numbers.
            Dim Receipt = New CLS_ComprobanteBAL().GetComprobantesEmitidosTable(Now.Year, Now.Month).Select(String.Format("FolioSeries <> '{0}' AND ReceptorRFC = '{1}'", Issued(0).FolioSeries, Rfc)).Single()
            Call New CLS_InvoicesPagos().SuprimirPago(CStr(Receipt("id")), False, Today)
            ' With automatic sending on, the stamped receipt is mailed with its XML to both invoices' addresses.
            For Each c In Issued
                Assert.Contains(xFEP150010Tests.MailTo(c.Email), Function(m) m.Contains(String.Format("filename={0}{1}.xml", Receipt("FolioSeries"), Receipt("FolioNumber"))))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' On the checked invoices of two stamped, Vista previa previews the list's grid; Contabilizar asks to go on and, for the
    ''' listed invoices whose CxC policy folio is 28, writes its workbook of movements (the configuration's bank account charged, the client credited); Cancelar
    ''' refuses both at once and cancels one at the PAC, marking it cancelled in its book.
    ''' </summary>
    <Fact>
    Public Sub PreviewPostingAndCancelActOnTheCheckedInvoices()
        Dim Rfc As String = "CON" & (Now.Ticks Mod 1000000).ToString("000000") & "AB1"
        xFEC540011Tests.OnStamped(
            Sub(Issued)
                ' The user gives the client its accounting account and types the CxC policy folio 28 on the invoices' operations.
                Call New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.Client().Save(New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_ClientInfo With {
                    .RFC = Rfc, .RazonSocial = "CONTABLE", .CveCtaContable = "1105-" & Rfc})
                For Each c In Issued
                    Functions.UpdateinBook(c.OperationBookId, New List(Of CLS_FieldValues) From {New CLS_FieldValues("cxcFolioPoliza", "28")}, Nothing, c.OperationId)
                Next
                KeepBankAccount()
                Dim Workbooks = Function() IO.Directory.GetFiles(Environment.CurrentDirectory, "Errores_*.xlsx")
                Dim Before = Workbooks()
                Dim Shown As New List(Of Form)
                Using Answers As New xFEC840011Tests.ScreenAnswers(AddressOf Shown.Add), Screen As Form = FacturakStart.OpenScreen("xFEC540112")
                    Screen.Show()
                    CType(Member(Screen, "SimpleButton1"), Button).PerformClick()
                    Dim Listed = CType(CType(Member(Screen, "GridControl1"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
                    Dim Rows = Issued.Select(Function(c) Listed.Rows.Cast(Of DataRow)().Single(Function(r) r("UUID").ToString() = c.UUID)).ToList()
                    Dim Selection = CType(Screen.GetType().GetField("mCheckMarks", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                    Dim Click = Sub(Caption As String, Checked As IEnumerable(Of DataRow))
                                    Selection.ClearSelection()
                                    For Each Row In Checked
                                        Selection.SelectRow(Listed.Rows.IndexOf(Row), True)
                                    Next
                                    CType(Member(Screen, "RibbonControl"), DevExpress.XtraBars.Ribbon.RibbonControl).Items.Cast(Of DevExpress.XtraBars.BarItem)().Single(Function(i) i.Caption = Caption).PerformClick()
                                End Sub
                    Click("Vista previa", Rows)
                    Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
                    Application.OpenForms.Cast(Of Form)().Single(Function(f) f.GetType().Name = "PreviewForm").Close()
                    Answers.Answer = DialogResult.OK
                    Click("Contabilizar", Rows)
                    Answers.Answer = DialogResult.Yes
                    Assert.Equal("¿Desea Continuar con el proceso?", Answers.Texts.First())
                    Dim Sheet = LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_Excel.GetExcelData(Workbooks().Except(Before).Single()).Tables(0)
                    For Each c In Issued
                        Dim Movements = Sheet.Rows.Cast(Of DataRow)().Where(Function(r) r("NumReferencia").ToString() = c.UUID).ToList()
                        Assert.Equal({0D, CDec(c.Total)}, Movements.Select(Function(r) CDec(Val(r("Cargo")))).OrderBy(Function(v) v))
                        Assert.Contains(Movements, Function(r) r("CveCtaContable").ToString() = BankAccount AndAlso CDec(Val(r("Cargo"))) = c.Total)
                        Assert.Contains(Movements, Function(r) r("CveCtaContable").ToString() = "1105-" & Rfc AndAlso CDec(Val(r("Credito"))) = c.Total)
                    Next
                    Click("Cancelar", Rows)
                    Assert.Equal("Seleccione sólo una factura para cancelar.", Answers.Texts.Last())
                    Click("Cancelar", Rows.Take(1))
                    Assert.True(TypeOf Shown.Last() Is Forms.xFEC830010, String.Join("|", Answers.Texts))
                End Using
                Assert.True(New CLS_ComprobanteBAL().GetComprobante(Issued(0).UUID).IsCancelled)
                Assert.Equal("Cancelado", CLS_ComprobanteBAL.GetCfdiStatus(Issued(0).EmisorRFC, Issued(0).ReceptorRfc, Issued(0).Total, Issued(0).UUID).Estado)
            End Sub, Rfc)
    End Sub

    ''' <summary>
    ''' With automatic sending to Guardata: "Cancelar" cancels an invoice to the public at once, with no error, marks it cancelled in
    ''' the Guardata project and lists the month again; on an invoice whose receiver must accept, the request waits (not cancelled), the
    ''' receiver gets the request by mail (the invoice stays unsent) and the message says so; "Cancelar" again on it is refused before its
    ''' dialog, so nothing goes to the PAC.
    ''' </summary>
    <Fact>
    Public Sub CancelOfAnInvoiceThatWaitsForTheReceiverMailsTheRequest()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Tipos As New CLS_TipoComprobanteBAL
        Tipos.VerifyDefaultCFDTypes()
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie("CRE", Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS").Id)
        Dim Correo As String = Guid.NewGuid().ToString("N").Substring(0, 8) & "@example.com"
        Dim Folios = {xFEC501010Tests.Operation(Serie, 100, xFEC501010Tests.Publico), xFEC501010Tests.Operation(Serie, 2000, xFEC501010Tests.Receptor.Append(New CLS_FieldValues("Email", Correo)).ToArray())}
        CLS_Interface2GuardataTests.WithGuardataProject(True,
            Sub()
                xFEC500010Tests.WithStamping(
                    Sub()
                        Dim Operaciones As New CLS_OperacionBAL
                        Dim Issued = Folios.Select(Function(f) Operaciones.CreateCfdWithLorvavexLibrary2(Operaciones.GetOperacion(Serie, f))).ToList()
                        Using Answers = xFEC501010Tests.CancelDialogAnswers("02"), Screen As Form = FacturakStart.OpenScreen("xFEC540112")
                            Screen.Show()
                            CType(Member(Screen, "SimpleButton1"), Button).PerformClick()
                            Dim Grid = CType(Member(Screen, "GridControl1"), DevExpress.XtraGrid.GridControl)
                            Dim Selection = CType(Screen.GetType().GetField("mCheckMarks", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                            Dim Row = Function(c As CLS_ComprobanteInfo) CType(Grid.DataSource, DataTable).Rows.Cast(Of DataRow)().Single(Function(r) r("UUID").ToString() = c.UUID)
                            Dim Cancel = Sub(c As CLS_ComprobanteInfo)
                                             Selection.SelectRow(CType(Grid.DataSource, DataTable).Rows.IndexOf(Row(c)), True)
                                             xFEC840011Tests.Ribbon(Screen, "Cancelar").PerformClick()
                                         End Sub
                            Dim Shown = Grid.DataSource
                            Cancel(Issued(0))
                            Assert.Equal("Su comprobante fue enviado a cancelar ante el SAT exitosamente", Answers.Texts.Last())
                            Assert.True(New Business.CLS_gMaestraBAL With {.ConnectionString = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString}.GetEntityObjectsByUUID(Issued(0).UUID).Cancelado)
                            Assert.NotSame(Shown, Grid.DataSource)
                            Assert.True(CBool(Row(Issued(0))("isCancelled")))
                            Cancel(Issued(1))
                            Assert.Equal(String.Format("Se envió al receptor la solicitud de cancelación del comprobante {0}-{1}.", Issued(1).FolioSeries, Issued(1).FolioNumber), Answers.Texts.Last())
                            Assert.False(New CLS_Invoices().GetSeCancelo())
                            Cancel(Issued(1))
                            Assert.Equal(String.Format("El comprobante {0}-{1} ya tiene una solicitud de cancelación en proceso.", Issued(1).FolioSeries, Issued(1).FolioNumber), Answers.Texts.Last())
                            Assert.Equal(2, Answers.Known.OfType(Of Forms.xFEC830010)().Count())
                        End Using
                        Dim Mail As String = Assert.Single(xFEP150010Tests.MailTo(Correo))
                        Dim Cuerpo As String = Text.Encoding.UTF8.GetString(Convert.FromBase64String(Mail.Split({"base64"}, StringSplitOptions.None)(1).Split("-"c)(0)))
                        Assert.StartsWith("<p>Se solicitó la cancelación del comprobante fiscal", Cuerpo)
                        Assert.Contains(Issued(1).UUID, Cuerpo)
                        Assert.False(New CLS_ComprobanteBAL().GetComprobante(Issued(1).UUID).IsSent)
                    End Sub)
            End Sub)
    End Sub

End Class
