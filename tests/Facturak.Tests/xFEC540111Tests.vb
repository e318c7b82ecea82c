Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The comprobantes list (xFEC540111): the comprobantes of a year and period.</summary>
Public Class xFEC540111Tests

    ''' <summary>A control of the screen's designer, which gives it no name.</summary>
    Private Shared Function Member(ByVal Screen As Form, ByVal Name As String) As Object
        Return Screen.GetType().GetProperty(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Screen)
    End Function

    ''' <summary>
    ''' Choosing a period titles the list with that period and lists the comprobantes of the year and period, keyed by UUID for their payments, in the list's
    ''' columns, a cancelled one with its cancellation status; its XML button writes the XML of each checked comprobante in the folder chosen.
    ''' </summary>
    <Fact>
    Public Sub ChoosingAPeriodListsItsComprobantes()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Uuid As String = Guid.NewGuid().ToString().ToUpper()
        Call New CLS_ComprobanteBAL().Save(New CLS_ComprobanteInfo With {.FolioSeries = "CP", .FolioNumber = "3", .UUID = Uuid, .InvoiceDate = Today,
                                           .ReceptorRfc = "XAXX010101000", .ReceptorName = "PUBLICO EN GENERAL", .Total = 580, .EstatusCancelacion = CLS_ComprobanteInfo.eEstatusCancelacion.Cancelado})
        Dim Issued = xFEC540011Tests.IssueTwo()
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Using Answers As New xFEC840011Tests.ScreenAnswers(Sub(Box) CType(Box.GetType().GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Box), FolderBrowserDialog).SelectedPath = Folder),
              Screen As Form = FacturakStart.OpenScreen("xFEC540111")
            Screen.Show()
            CType(Member(Screen, "spnNumero"), DevExpress.XtraEditors.SpinEdit).Value = Today.Year
            CType(Member(Screen, "cboAnos"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = Today.Month - 1
            Assert.Equal("COMPROBANTES " & CType(Member(Screen, "cboAnos"), DevExpress.XtraEditors.ComboBoxEdit).Text, Screen.Text)
            Dim Comprobantes = CType(CType(Member(Screen, "grdEncabezado"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
            Assert.Contains(Comprobantes.Rows.Cast(Of DataRow)(), Function(r) r("UUID").ToString() = Uuid AndAlso r("FolioSeries").ToString() = "CP")
            Assert.NotNull(Comprobantes.DataSet.Relations("Relacion"))
            Dim View = CType(Member(Screen, "gvwProductosExistencias"), DevExpress.XtraGrid.Views.Grid.GridView)
            Dim Checked = Issued.Select(Function(c) Comprobantes.Rows.IndexOf(Comprobantes.Rows.Cast(Of DataRow)().Single(Function(r) r("UUID").ToString() = c.UUID))).ToList()
            Assert.Equal(Issued(0).ReceptorName, View.GetRowCellDisplayText(View.GetRowHandle(Checked(0)), "ReceptorName"))
            Dim Cancelado = Comprobantes.Rows.IndexOf(Comprobantes.Rows.Cast(Of DataRow)().Single(Function(r) r("UUID").ToString() = Uuid))
            Assert.Equal("Cancelado", View.GetRowCellDisplayText(View.GetRowHandle(Cancelado), "TextoEstatusCancelacion"))
            Dim Selection = CType(Screen.GetType().GetField("_mGridCheckMarksSelections", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
            Checked.ForEach(Sub(i) Selection.SelectRow(i, True))
            CType(Member(Screen, "stiGeneralXML"), DevExpress.XtraBars.BarItem).PerformClick()
        End Using
        Assert.Equal(Issued.Select(Function(c) c.FolioSeries & c.FolioNumber & ".xml").OrderBy(Function(f) f), IO.Directory.GetFiles(Folder).Select(AddressOf IO.Path.GetFileName).OrderBy(Function(f) f))
    End Sub

    ''' <summary>
    ''' "Contabilizar pagos" of the Acciones group, confirmed, keeps the listed comprobantes whose collection is pending (a
    ''' balance in the client's account, in the comprobante's series) and writes their movements to its workbook, the configuration's
    ''' bank account charged and the client's account credited with each total; it stops where it opens that workbook, showing
    ''' the error of that start (under Mono, "Access denied") and asking nothing more. A comprobante paid in its series is left
    ''' out, though another series' document of its number has a balance.
    ''' </summary>
    <Fact>
    Public Sub PostingThePaymentsWritesTheirMovementsToItsWorkbook()
        Dim Rfc As String = "COB" & (Now.Ticks Mod 1000000).ToString("000000") & "AB1"
        xFEC540011Tests.OnStamped(
            Sub(Issued)
                ' The user gives the client its accounting account; the invoices stand charged to it in ePoliza.
                Call New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.Client().Save(New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_ClientInfo With {
                    .RFC = Rfc, .RazonSocial = "COBRANZA", .CveCtaContable = "1105-" & Rfc})
                For Each c In Issued
                    Call New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_PolizaBAL().Save({New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_PolizaInfo With {
                        .CveCtaContable = "1105-" & Rfc, .NumReferencia = c.FolioNumber, .SerieReferencia = c.FolioSeries, .Cargo = c.Total, .CveBusqueda1 = "FAC"}})
                Next
                Dim Paid = Issued(1)
                Call New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_PolizaBAL().Save({
                    New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_PolizaInfo With {.CveCtaContable = "1105-" & Rfc, .NumReferencia = Paid.FolioNumber, .SerieReferencia = Paid.FolioSeries, .Credito = Paid.Total, .CveBusqueda1 = "PAG"},
                    New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_PolizaInfo With {.CveCtaContable = "1105-" & Rfc, .NumReferencia = Paid.FolioNumber, .SerieReferencia = "OTRA", .Cargo = 50D, .CveBusqueda1 = "FAC"}})
                xFEC540112Tests.KeepBankAccount()
                Dim Workbooks = Function() IO.Directory.GetFiles(Environment.CurrentDirectory, "OperacionesGeneradas_*.xlsx")
                Dim Before = Workbooks()
                Using Answers As New xFEC840011Tests.ScreenAnswers(), Screen As Form = FacturakStart.OpenScreen("xFEC540111")
                    Answers.Answer = DialogResult.OK
                    Screen.Show()
                    CType(Member(Screen, "spnNumero"), DevExpress.XtraEditors.SpinEdit).Value = Today.Year
                    CType(Member(Screen, "cboAnos"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = Today.Month - 1
                    CType(Member(Screen, "RibbonControl"), DevExpress.XtraBars.Ribbon.RibbonControl).Items.Cast(Of DevExpress.XtraBars.BarItem)().Single(Function(i) i.Caption = "Contabilizar pagos").PerformClick()
                    Assert.Equal({"¿Desea contabilizar los complementos de pago del listado?", "Access denied"}, Answers.Texts)
                End Using
                Dim Sheet = LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_Excel.GetExcelData(Workbooks().Except(Before).Single()).Tables(0)
                Assert.DoesNotContain(Sheet.Rows.Cast(Of DataRow)(), Function(r) r("NumReferencia").ToString() = Paid.UUID)
                Dim Pending = Issued(0)
                Assert.Equal({(xFEC540112Tests.BankAccount, Pending.Total, 0D), ("1105-" & Rfc, 0D, Pending.Total)},
                             Sheet.Rows.Cast(Of DataRow)().Where(Function(r) r("NumReferencia").ToString() = Pending.UUID).Select(Function(r) (r("CveCtaContable").ToString(), CDec(Val(r("Cargo"))), CDec(Val(r("Credito"))))).OrderBy(Function(m) m.Item2 = 0))
            End Sub, Rfc)
    End Sub

End Class
