Imports System.Reflection
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions

''' <summary>The issued invoices with receivables (xFEC570010): the client's invoices listed for their actions.</summary>
Public Class xFEC570010Tests

    ''' <summary>
    ''' The screen opened for a client's RFC lists the invoices issued to that client, and its XMLs button shows the
    ''' XML of the invoice checked in the list.
    ''' </summary>
    <Fact>
    Public Sub ClientsInvoicesListedAndTheCheckedOnesXmlShown()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        ' The list goes by the client's RFC in the CFDI 4.0 configuration (the versions before 3.3 go by series).
        UnderCfdi40(Sub()
        Dim Uuid As String = Guid.NewGuid().ToString().ToUpper()
        Dim Rfc As String = "CXC" & Uuid.Substring(0, 6) & "AB1"
        Call New CLS_ComprobanteBAL().Save(New CLS_ComprobanteInfo With {.FolioSeries = "CX", .FolioNumber = "7", .UUID = Uuid, .InvoiceDate = Today,
                                           .ReceptorRfc = Rfc, .ReceptorName = "CLIENTE CXC", .Total = 1160, .SubTotal = 1000,
                                           .CFDXML = String.Format("<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/4"" Serie=""CX"" Folio=""7"" Total=""1160"" UUID=""{0}"" />", Uuid)})
        Dim Shown As New List(Of Form)
        Using Answers As New xFEC840011Tests.ScreenAnswers(AddressOf Shown.Add), Screen As Form = FacturakStart.OpenScreen("xFEC570010")
            Screen.GetType().GetProperty("RFCClient").SetValue(Screen, Rfc)
            Screen.Show()
            Dim Grid = CType(xFoliosTests.Part(Screen, "gridInvoices"), DevExpress.XtraGrid.GridControl)
            Dim Until As Date = Now.AddSeconds(30)
            While Grid.DataSource Is Nothing AndAlso Now < Until
                Application.DoEvents()
            End While
            Dim Invoices = CType(Grid.DataSource, DataTable)
            Assert.Equal(Uuid, Invoices.Rows.Cast(Of DataRow)().Single()("UUID").ToString())
            Assert.Equal(1160.0, CDbl(Invoices.Rows(0)("Total")))
            ' The list shows the invoices' fields beside its check marks.
            For Each Field In {"Serie", "No. Folio", "UUID", "InvoiceDate", "Total"}
                Assert.True(CType(Grid.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns.ColumnByFieldName(Field)?.Visible, Field)
            Next

            CType(Screen.GetType().GetField("gridSelection", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection).SelectRow(0, True)
            CType(xFoliosTests.Part(Screen, "RibbonControl"), DevExpress.XtraBars.Ribbon.RibbonControl).Items.Cast(Of DevExpress.XtraBars.BarItem)().Single(Function(i) i.Caption = "XMLs").PerformClick()
            Dim Viewer = Assert.IsType(Of xFEC750010)(Shown.Single())
            Dim Comprobante = CType(GetType(xFEC750010).GetField("mComprobanteInfo", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Viewer), CLS_ComprobanteInfo)
            Assert.Equal(Uuid, Comprobante.UUID)
            Assert.Empty(Answers.Texts)
        End Using
        End Sub)
    End Sub

    ''' <summary>
    ''' Cancelar on the client's list refuses two invoices at once; an invoice with a payment recorded first has that payment
    ''' asked about (the user answers No, and it stays as it was), and one without is cancelled at the PAC with no question.
    ''' </summary>
    <Fact>
    Public Sub CancelAsksAboutThePaymentsThenCancelsAtThePac()
        Dim Rfc As String = "CXC" & Guid.NewGuid().ToString("N").Substring(0, 9).ToUpper()
        UnderCfdi40(Sub()
        xFEC540011Tests.OnStamped(
            Sub(Issued)
                ' The first invoice's payment, recorded and not yet stamped.
                Dim Payment As New EntityObjects.Complementos.CLS_Pago With {.FechaPago = Now.ToString("s"), .FormaDePagoP = "03", .MonedaP = "MXN", .Monto = "116.00", .RFC = Rfc, .Version = "2.0"}
                Payment.Documentos.Add(New EntityObjects.Complementos.CLS_DoctoRelacionado With {.IdDocumento = Issued(0).UUID, .Serie = Issued(0).FolioSeries, .Folio = Issued(0).FolioNumber,
                                                                                             .MonedaDR = "MXN", .NumParcialidad = "1", .ImpSaldoAnt = "116.00", .ImpPagado = "116.00", .ImpSaldoInsoluto = "0.00"})
                Call New Complementos.CLS_RecepcionPagosBAL().Save(New List(Of EntityObjects.Complementos.CLS_Pago) From {Payment})
                Using Answers As New xFEC840011Tests.ScreenAnswers(Sub(Box) Return), Screen As Form = FacturakStart.OpenScreen("xFEC570010")
                    Screen.GetType().GetProperty("RFCClient").SetValue(Screen, Rfc)
                    Screen.Show()
                    Dim Grid = CType(xFoliosTests.Part(Screen, "gridInvoices"), DevExpress.XtraGrid.GridControl)
                    Dim Until As Date = Now.AddSeconds(90)
                    Dim Invoices As DataTable = Nothing
                    ' Until the list is loaded again and the screen's controls unlocked.
                    Dim Listed = Sub()
                                     While (Grid.DataSource Is Nothing OrElse Grid.DataSource Is Invoices OrElse Not CBool(CallByName(Screen, "bEnableEvents", CallType.Get))) AndAlso Now < Until
                                         Application.DoEvents()
                                     End While
                                     Invoices = CType(Grid.DataSource, DataTable)
                                 End Sub
                    Listed()
                    ' Each cancel lists the client's invoices again.
                    Dim Cancel = Sub(Checked As IEnumerable(Of CLS_ComprobanteInfo))
                                     ClickOnChecked(Screen, Invoices, Checked, "Cancelar")
                                     Listed()
                                 End Sub
                    Cancel(Issued)
                    Assert.Single(Answers.Texts)
                    Answers.Answer = DialogResult.No
                    Cancel(Issued.Take(1))
                    Answers.Answer = DialogResult.Yes
                    Assert.True(Answers.Texts.Count = 2 AndAlso Answers.Texts(1) = "¿Desea cancelar el pago?", String.Join("|", Answers.Texts))
                    Cancel(Issued.Skip(1))
                    Assert.DoesNotContain("¿Desea cancelar el pago?", Answers.Texts.Skip(2))
                End Using
                Assert.False(New CLS_ComprobanteBAL().GetComprobante(Issued(0).UUID).IsCancelled)
                Assert.Equal("Vigente", CLS_ComprobanteBAL.GetCfdiStatus(Issued(0).EmisorRFC, Issued(0).ReceptorRfc, Issued(0).Total, Issued(0).UUID).Estado)
                Assert.True(New CLS_ComprobanteBAL().GetComprobante(Issued(1).UUID).IsCancelled)
                Assert.Equal("Cancelado", CLS_ComprobanteBAL.GetCfdiStatus(Issued(1).EmisorRFC, Issued(1).ReceptorRfc, Issued(1).Total, Issued(1).UUID).Estado)
            End Sub, Rfc)
        End Sub)
    End Sub

    ''' <summary>
    ''' With the SINF project set, Pagar todas on a client's two posted credit notes (PPD) opens the payment dialog, where
    ''' the user pays part of the first, and the payment complement, where the RFC typed fills the receiver once, and whose
    ''' Generar complemento stamps the payment with the postal code typed on it and stores its documents; a second payment of
    ''' the first note is its part 2. Each note's balance is that of its own series, while an invoice of another series of the
    ''' client has the first note's number; "Ver complementos de pago" on the first note lists its two payments.
    ''' </summary>
    <Fact>
    Public Sub PayAllStampsTheCreditNotesPaymentAndASecondPaymentIsPartTwo()
        Dim Rfc As String = "PNC" & Guid.NewGuid().ToString("N").Substring(0, 9).ToUpper()
        UnderCfdi40(Sub()
        xFEC540011Tests.OnStamped(
            Sub(Notes)
                xFEC540112Tests.KeepPaymentsSeries()
                ' What the user keeps: the client's account and fiscal data, the SINF project (the program's own) and the notes posted in the client's account.
                Call New Client().Save(New CLS_ClientInfo With {.RFC = Rfc, .RazonSocial = "CLIENTE NC", .CveCtaContable = "1105-" & Rfc, .RegimenFiscalReceptor = "601", .UsoCFDI = "CP01", .CodigoPostal = "64000"})
                gGeneralConfig.IdSINFProject = CInt(LORVAVEX.PROCNASA.[GLOBAL].CONFIG.ProjectCode)
                For Each c In Notes
                    Functions.UpdateinBook(c.OperationBookId, New List(Of CLS_FieldValues) From {New CLS_FieldValues("cxcFolioPoliza", "7")}, Nothing, c.OperationId)
                    Call New CLS_PolizaBAL().Save({New CLS_PolizaInfo With {.CveCtaContable = "1105-" & Rfc, .NumReferencia = c.FolioNumber, .SerieReferencia = c.FolioSeries, .Cargo = c.Total, .CveBusqueda1 = "FAC"}})
                Next
                ' An invoice of series ISS of the same client, with the first note's number, posted too.
                Call New CLS_PolizaBAL().Save({New CLS_PolizaInfo With {.CveCtaContable = "1105-" & Rfc, .NumReferencia = Notes(0).FolioNumber, .SerieReferencia = "ISS", .Cargo = 116, .CveBusqueda1 = "FAC"}})
                ' Checks the notes Checked on the client's list and clicks its item Caption; Pagar todas lists the client's invoices again.
                Dim OnList = Sub(Checked As IEnumerable(Of CLS_ComprobanteInfo), Caption As String, Fill As Action(Of Form))
                                 Using Answers As New xFEC840011Tests.ScreenAnswers(Fill), Screen As Form = FacturakStart.OpenScreen("xFEC570010")
                                     Screen.GetType().GetProperty("RFCClient").SetValue(Screen, Rfc)
                                     Screen.Show()
                                     Dim Grid = CType(xFoliosTests.Part(Screen, "gridInvoices"), DevExpress.XtraGrid.GridControl)
                                     Dim Invoices As DataTable = Nothing
                                     ' Until the list is loaded (again, after the payment) and its loading thread done.
                                     Dim Loading = Function() CType(GetType(LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundCallBack).GetField("m_Worker", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(
                                                       Screen.GetType().GetField("obgThreadConfig", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Screen)), Threading.Thread)?.IsAlive
                                     Dim Listed = Sub()
                                                      Dim Until As Date = Now.AddSeconds(60)
                                                      While (Grid.DataSource Is Nothing OrElse Grid.DataSource Is Invoices OrElse Loading()) AndAlso Now < Until
                                                          Application.DoEvents()
                                                      End While
                                                      Invoices = CType(Grid.DataSource, DataTable)
                                                  End Sub
                                     Listed()
                                     ClickOnChecked(Screen, Invoices, Checked, Caption)
                                     If Caption = "Pagar todas" Then Listed()
                                 End Using
                             End Sub
                ' The first note's balance shown in each payment dialog.
                Dim Shown As New List(Of String)
                Dim Pay = Sub(Checked As IEnumerable(Of CLS_ComprobanteInfo), Paid As String)
                              Dim Fill = Sub(Box As Form)
                                             If TypeOf Box Is xFEC1120010 Then
                                                 xFoliosTests.Part(Box, "TxtCuentaMasterPago").Text = "1102-001"
                                                 Dim Documents = CType(xFoliosTests.Part(Box, "DocumentosGridView"), DevExpress.XtraGrid.Views.Grid.GridView)
                                                 Shown.Add(CStr(Documents.GetRowCellValue(0, "ImpSaldoAnt")))
                                                 Documents.SetRowCellValue(0, "ImpPagado", Paid)
                                                 ' The first payment of a note comes with its part number blank: the user types it.
                                                 For Row As Integer = 0 To Documents.DataRowCount - 1
                                                     If String.IsNullOrEmpty(CStr(Documents.GetRowCellValue(Row, "NumParcialidad"))) Then Documents.SetRowCellValue(Row, "NumParcialidad", "1")
                                                 Next
                                                 ' Each editor, the documents and both buttons have a place of their own in the dialog, with their captions.
                                                 Dim Layout = Box.Controls.Find("LayoutControl1", True)(0)
                                                 Dim Placed = Layout.Controls.Cast(Of Control)().Where(Function(c) c.Visible AndAlso Not TypeOf c Is Label).ToList()
                                                 Assert.Equal(20, Placed.Count)
                                                 For Each Placing In Placed
                                                     Assert.True(Layout.ClientRectangle.Contains(Placing.Bounds) AndAlso Placed.All(Function(o) o Is Placing OrElse Not o.Bounds.IntersectsWith(Placing.Bounds)), Placing.Name)
                                                 Next
                                                 Assert.Contains("Forma de pago", Layout.Controls.OfType(Of Label)().Where(Function(l) l.Visible).Select(Function(l) l.Text))
                                                 CType(xFoliosTests.Part(Box, "AceptarSimpleButton"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                                             ElseIf TypeOf Box Is xFEC1130011 Then
                                                 ' The complement opens with the dialog's payment and its documents shown in its grids.
                                                 Assert.True(CType(xFoliosTests.Part(Box, "gvPagos"), DevExpress.XtraGrid.Views.Grid.GridView).Columns.ColumnByFieldName("Monto")?.Visible)
                                                 Assert.True(CType(xFoliosTests.Part(Box, "gvDoctoRelacionados"), DevExpress.XtraGrid.Views.Grid.GridView).Columns.ColumnByFieldName("ImpPagado")?.Visible)
                                                 xFoliosTests.Part(Box, "TEProyecto").Text = "1"
                                                 ' Its messages come while the dialog's own answer is given.
                                                 Using Inner As New xFEC840011Tests.ScreenAnswers()
                                                     ' The RFC typed letter by letter is looked up once its editor is left: the client's name, and no message.
                                                     xFEC1130012Tests.TypeRfc(Box, Rfc)
                                                     Assert.Equal("CLIENTE NC", CType(xFoliosTests.Part(Box, "lkpRazonSocial"), DevExpress.XtraEditors.BaseEdit).EditValue)
                                                     Assert.Empty(Inner.Texts)
                                                     CType(xFoliosTests.Part(Box, "TEDomicilio"), DevExpress.XtraEditors.BaseEdit).EditValue = "64010"
                                                     CType(xFoliosTests.Part(Box, "bCrearComplemento_Electronico"), DevExpress.XtraBars.BarItem).PerformClick()
                                                     Assert.True(Inner.Texts.Last().StartsWith("Se ha creado exitosamente una poliza de pago"), String.Join("|", Inner.Texts))
                                                 End Using
                                             End If
                                         End Sub
                              OnList(Checked, "Pagar todas", Fill)
                          End Sub
                ' The stamped payment of a note's stored document of part Part: its receiver's postal code, the payment's amount and the note's part, balances and amount paid.
                Dim Payments As New Complementos.CLS_RecepcionPagosBAL
                Dim Stamped = Function(Note As CLS_ComprobanteInfo, Part As String)
                                  Dim Pago = Payments.GetComplementoByNumDoc(Payments.GetDocumentsByUUID(Note.UUID).Single(Function(d) d.NumParcialidad = Part).OperacionId)
                                  Dim Xml = XDocument.Parse(New CLS_ComprobanteBAL().GetComprobanteByBookIdNum_Doc(Pago.ComprobanteId, Pago.ComprobanteBookId).CFDXML)
                                  Dim Docto = Xml.Descendants().Single(Function(e) e.Name.LocalName = "DoctoRelacionado" AndAlso e.@IdDocumento = Note.UUID)
                                  Return {Xml.Descendants().Single(Function(e) e.Name.LocalName = "Receptor").@DomicilioFiscalReceptor, Docto.Parent.@Monto, Docto.@NumParcialidad, Docto.@ImpSaldoAnt, Docto.@ImpPagado, Docto.@ImpSaldoInsoluto}
                              End Function
                Pay(Notes, "50.00")
                Assert.Equal({"64010", "282.00", "1", "116.00", "50.00", "66.00"}, Stamped(Notes(0), "1"))
                Assert.Equal({"64010", "282.00", "1", "232.00", "232.00", "0.00"}, Stamped(Notes(1), "1"))
                Pay(Notes.Take(1), "66.00")
                Assert.Equal({"64010", "66.00", "2", "66.00", "66.00", "0.00"}, Stamped(Notes(0), "2"))
                Assert.Equal({116.0, 66.0}, Shown.Select(Function(x) CDbl(x)))
                ' The first note's payment complements: both payments, with their series, folio, date, amount paid and part.
                Dim Complements As DataTable = Nothing
                OnList(Notes.Take(1), "Ver complementos de pago", Sub(Box) Complements = CType(CType(xFoliosTests.Part(Box, "RelacionGridControl"), DevExpress.XtraGrid.GridControl).DataSource, DataTable))
                Dim Receipts = Payments.GetDocumentsByUUID(Notes(0).UUID).Select(Function(d) Payments.GetComplementoByNumDoc(d.OperacionId)).Select(Function(p) New CLS_ComprobanteBAL().GetComprobanteByBookIdNum_Doc(p.ComprobanteId, p.ComprobanteBookId))
                Assert.Equal(Receipts.Select(Function(c) c.FolioSeries & "-" & c.FolioNumber), Complements.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Serie")) & "-" & CStr(r("Folio"))))
                Assert.Equal({"50.00|1", "66.00|2"}, Complements.Rows.Cast(Of DataRow)().Select(Function(r) CDbl(r("ImpPagado")).ToString("0.00") & "|" & CStr(r("NumParcialidad"))))
                Assert.All(Complements.Rows.Cast(Of DataRow)(), Sub(r) Assert.Equal(Today, CDate(r("FechaPago")).Date))
            End Sub, Rfc, "STN", "NOTAS DE CRÉDITO", "PPD")
        End Sub)
    End Sub

    ''' <summary>Checks the invoices Checked on the client's list Invoices of Screen and clicks its ribbon item Caption.</summary>
    Private Shared Sub ClickOnChecked(ByVal Screen As Form, ByVal Invoices As DataTable, ByVal Checked As IEnumerable(Of CLS_ComprobanteInfo), ByVal Caption As String)
        Dim Selection = CType(Screen.GetType().GetField("gridSelection", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
        For Each c In Checked
            Selection.SelectRow(Invoices.Rows.IndexOf(Invoices.Select(String.Format("UUID = '{0}'", c.UUID)).Single()), True)
        Next
        CType(xFoliosTests.Part(Screen, "RibbonControl"), DevExpress.XtraBars.Ribbon.RibbonControl).Items.Cast(Of DevExpress.XtraBars.BarItem)().Single(Function(i) i.Caption = Caption).PerformClick()
    End Sub

    ''' <summary>Runs Action under a general configuration of CFDI 4.0, the version the screen's 4.0 lists and cancels take; the version kept is given back.</summary>
    Private Shared Sub UnderCfdi40(ByVal Action As Action)
        Dim Configuration As New CLS_GeneralConfigBAL
        Dim Config = Configuration.GetGeneralConfig()
        Dim Before = Config.CFDVersion
        Config.CFDVersion = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.CFDI40
        Configuration.Save(Config)
        gGeneralConfig = CLS_GeneralConfigBAL.LoadGeneralConfiguracion()
        Try
            Action()
        Finally
            Config.CFDVersion = Before
            Configuration.Save(Config)
            gGeneralConfig = CLS_GeneralConfigBAL.LoadGeneralConfiguracion()
        End Try
    End Sub

End Class
