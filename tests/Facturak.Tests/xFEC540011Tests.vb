Imports System.Reflection
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions

''' <summary>The issued invoices by year/month (xFEC540011).</summary>
Public Class xFEC540011Tests

    ''' <summary>
    ''' The screen opens on the current month, its Actualizar button lists the comprobantes issued today with their
    ''' folio fiscal, folio and client in the grid's columns, and Ver Documento shows the XML of the comprobante checked.
    ''' </summary>
    <Fact>
    Public Sub UpdateListsTheComprobanteIssuedThisMonth()
        Dim Issued = IssueTwo()(0)
        Dim Shown As New List(Of Form)
        OnChecked({Issued}, AddressOf Shown.Add,
            Sub(Screen, Answers)
                Assert.Equal("CFDI Emitidos del Año " & Now.Year, Screen.Text)
                Dim View = CType(xFoliosTests.Part(Screen, "GridView1"), DevExpress.XtraGrid.Views.Grid.GridView)
                Dim Handle = View.GetRowHandle(Listed(Screen).Rows.IndexOf(Row(Screen, Issued)))
                Assert.Equal(Issued.UUID, View.GetRowCellDisplayText(Handle, CType(xFoliosTests.Part(Screen, "dgcCFDDocumentoFolioMaterializado"), DevExpress.XtraGrid.Columns.GridColumn)))
                Assert.Equal(Issued.ReceptorName, View.GetRowCellDisplayText(Handle, CType(xFoliosTests.Part(Screen, "dgcCFDDocumentoReceptorRazonSocial1"), DevExpress.XtraGrid.Columns.GridColumn)))
                CType(xFoliosTests.Part(Screen, "rbiImprimirFactura"), DevExpress.XtraBars.BarItem).PerformClick()
                Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
                Dim Viewer = Assert.IsType(Of xFEC750010)(Shown.Single())
                Dim Comprobante = CType(GetType(xFEC750010).GetField("mComprobanteInfo", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Viewer), CLS_ComprobanteInfo)
                Assert.Equal(Issued.UUID, Comprobante.UUID.ToUpperInvariant())
            End Sub)
    End Sub

    ''' <summary>
    ''' Cancelar, with the reason given in its dialog, cancels the checked invoice at the PAC and marks it cancelled in its book;
    ''' two checked are refused. The reason 01 chosen in the dialog's help asks for the substitute's folio fiscal and goes with it.
    ''' With automatic sending to Guardata, the cancel marks it cancelled in the Guardata project too, with no error on the list's row.
    ''' </summary>
    <Fact>
    Public Sub CancelCancelsTheCheckedInvoiceAtThePac()
        CLS_Interface2GuardataTests.WithGuardataProject(True,
            Sub()
                OnStamped(
                    Sub(Issued)
                    Dim Shown As New List(Of Form)
                    Dim Refusals As New List(Of String)
                    Dim Reason = Sub(Box As Form)
                                     Shown.Add(Box)
                                     ' The user clicks the reason, picks 01 in the help, accepts without the folio, then types it.
                                     Using Help As New xFEC840011Tests.ScreenAnswers(Sub(Lookup) CType(Lookup.GetType().GetField("FilterTextBox", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Lookup), TextBox).Text = "01")
                                         GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(xFoliosTests.Part(Box, "TextEdit1"), {EventArgs.Empty})
                                         Refusals.Add("Folio " & CType(xFoliosTests.Part(Box, "TextEdit2"), Control).Enabled)
                                         CType(xFoliosTests.Part(Box, "CMDSustitucion"), DevExpress.XtraBars.BarItem).PerformClick()
                                         Refusals.AddRange(Help.Texts)
                                     End Using
                                     CType(xFoliosTests.Part(Box, "TextEdit2"), Control).Text = Issued(1).UUID
                                     CType(xFoliosTests.Part(Box, "CMDSustitucion"), DevExpress.XtraBars.BarItem).PerformClick()
                                 End Sub
                    OnChecked(Issued, Reason,
                        Sub(Screen, Answers)
                            Click(Screen, "Cancelar")
                            Assert.Contains("Solo se puede cancelar un comprobante a la vez", Answers.Texts.Single())
                            Dim Selection = CType(Screen.GetType().GetField("mGridCheckMarks", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                            Selection.SelectRow(Listed(Screen).Rows.IndexOf(Row(Screen, Issued(0))), True)
                            Click(Screen, "Cancelar")
                            Assert.IsType(Of Forms.xFEC830010)(Shown.Single())
                            Assert.True(Refusals.Count = 2 AndAlso Refusals(0) = "Folio True" AndAlso Refusals(1).Contains("Se debe escribir el Folio Fiscal del Sustituto"), String.Join("|", Refusals))
                            Assert.True(New CLS_ComprobanteBAL().GetComprobante(Issued(0).UUID).IsCancelled, String.Join("|", Answers.Texts))
                            Assert.DoesNotContain("Cannot set Guardata.", Answers.Texts)
                        End Sub)
                    Dim Cancelled = New CLS_ComprobanteBAL().GetComprobante(Issued(0).UUID)
                    Assert.Equal("Cancelado", CLS_ComprobanteBAL.GetCfdiStatus(Cancelled.EmisorRFC, Cancelled.ReceptorRfc, Cancelled.Total, Cancelled.UUID).Estado)
                    Assert.Equal("Vigente", CLS_ComprobanteBAL.GetCfdiStatus(Issued(1).EmisorRFC, Issued(1).ReceptorRfc, Issued(1).Total, Issued(1).UUID).Estado)
                    Assert.True(New Business.CLS_gMaestraBAL With {.ConnectionString = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString}.GetEntityObjectsByUUID(Issued(0).UUID).Cancelado)
                End Sub)
            End Sub)
    End Sub

    ''' <summary>
    ''' A cancel that the PAC refuses (signed with a newer certificate than the one that sealed the invoice) shows the PAC's
    ''' error and leaves the invoice as it was, in its book and at the PAC.
    ''' </summary>
    <Fact>
    Public Sub CancelThePacRefusesLeavesTheInvoiceAsItWas()
        OnStamped(
            Sub(Issued)
                ' The other certificate, valid longer than the one that sealed the invoices, is the active one.
                Assert.Empty(xFEC790010Tests.AddCertificate(xFEC500010Tests.NewCsd("12345678a", "30001000000500003009", Years:=2)))
                Dim Certificates As New CLS_CertificadoBAL()
                Try
                    OnChecked(Issued.Take(1), Sub(Box) Return,
                        Sub(Screen, Answers)
                            Click(Screen, "Cancelar")
                            Assert.Contains(Answers.Texts, Function(t) t.Contains("El PAC rechazó la cancelación") AndAlso t.Contains("Error 203"))
                        End Sub)
                Finally
                    Certificates.Delete(New CLS_CertificadoInfo With {.Id = CInt(Certificates.GetCertificadosTable().Select("NumeroSerie = '30001000000500003009'").Single()("CertificadoId"))})
                End Try
                Dim Kept = New CLS_ComprobanteBAL().GetComprobante(Issued(0).UUID)
                Assert.False(Kept.IsCancelled)
                Assert.True(String.IsNullOrEmpty(Kept.AcuseCancelado))
                Assert.Equal("Vigente", CLS_ComprobanteBAL.GetCfdiStatus(Kept.EmisorRFC, Kept.ReceptorRfc, Kept.Total, Kept.UUID).Estado)
            End Sub)
    End Sub

    ''' <summary>
    ''' Copiar Documento, in a configuration of version 5.0, takes one checked 4.0 invoice of the month shown and refuses
    ''' two; the invoice taken is reissued: its copy stamped as a new comprobante, and a second copy of it refused.
    ''' </summary>
    <Fact>
    Public Sub CopyDocumentReissuesOneInvoiceOfTheMonthShown()
        ' The invoices' customer, in the customers' book that the reissue reads.
        Dim Customers As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.Client
        If Customers.GetClient("XAXX010101000") Is Nothing Then Customers.Save(New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_ClientInfo With {.RFC = "XAXX010101000", .RazonSocial = "PUBLICO EN GENERAL"})
        OnStamped(
            Sub(Issued)
                OnChecked(Issued, Nothing,
                    Sub(Screen, Answers)
                        CType(xFoliosTests.Part(Screen, "bbtFacturaEstandarAgregarEditar"), DevExpress.XtraBars.BarItem).PerformClick()
                        Assert.Contains("sólo puede seleccionar un Comprobante", Answers.Texts.Last())
                        Dim Selection = CType(Screen.GetType().GetField("mGridCheckMarks", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                        Selection.SelectRow(Listed(Screen).Rows.IndexOf(Row(Screen, Issued(0))), True)
                        Dim Before = Listed(Screen).Rows.Cast(Of DataRow)().Select(Function(r) r("UUID").ToString()).ToList()
                        CType(xFoliosTests.Part(Screen, "bbtFacturaEstandarAgregarEditar"), DevExpress.XtraBars.BarItem).PerformClick()
                        Assert.True(Answers.Texts.Count = 4 AndAlso Answers.Texts.Last().StartsWith("Se han generado"), String.Join("|", Answers.Texts))
                        Dim Copy = New CLS_ComprobanteBAL().GetComprobante(Listed(Screen).Rows.Cast(Of DataRow)().Select(Function(r) r("UUID").ToString()).Except(Before).Single().ToUpperInvariant())
                        Assert.Contains(String.Format("UUID=""{0}""", Copy.UUID), Copy.CFDXML)
                        Assert.Equal(Issued(0).Total, Copy.Total)
                        Selection.ClearSelection()
                        Selection.SelectRow(Listed(Screen).Rows.IndexOf(Row(Screen, Issued(0))), True)
                        CType(xFoliosTests.Part(Screen, "bbtFacturaEstandarAgregarEditar"), DevExpress.XtraBars.BarItem).PerformClick()
                        Assert.Contains("ya fue previamente refacturado", Answers.Texts.Last())
                    End Sub, LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.CINCO)
            End Sub)
    End Sub

    ''' <summary>
    ''' Copiar Documento refuses a comprobante listed in a period of an earlier year, as it refuses the earlier months of
    ''' this year.
    ''' </summary>
    <Fact>
    Public Sub CopyDocumentRefusesAPeriodOfAnEarlierYear()
        Dim Issued = IssueTwo()(0)
        Issued.Id = 0
        Issued.UUID = Guid.NewGuid().ToString().ToUpperInvariant()
        Issued.InvoiceDate = Now.AddYears(-1)
        Call New CLS_ComprobanteBAL().Save(Issued)
        OnChecked({}, Nothing,
            Sub(Screen, Answers)
                CType(xFoliosTests.Part(Screen, "numAno"), DevExpress.XtraEditors.SpinEdit).Value = Now.Year - 1
                CType(xFoliosTests.Part(Screen, "bbtActualizar"), DevExpress.XtraBars.BarItem).PerformClick()
                Dim Selection = CType(Screen.GetType().GetField("mGridCheckMarks", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                Selection.SelectRow(Listed(Screen).Rows.IndexOf(Row(Screen, Issued)), True)
                CType(xFoliosTests.Part(Screen, "bbtFacturaEstandarAgregarEditar"), DevExpress.XtraBars.BarItem).PerformClick()
                Assert.Contains("No se pueden copiar documentos de meses anteriores", Answers.Texts.Last())
            End Sub)
    End Sub

    ''' <summary>Verificar estatus SAT asks the SAT for each checked comprobante and counts those it doesn't know, not those stamped at the PAC (Vigente).</summary>
    <Fact>
    Public Sub SatStatusCountsTheCheckedComprobantesTheSatDoesNotKnow()
        OnStamped(
            Sub(Stamped)
                OnChecked(IssueTwo().Concat(Stamped), Nothing,
                    Sub(Screen, Answers)
                        Click(Screen, "Verificar estatus SAT")
                        Assert.Contains("No Encontrados en SAT: 2", Answers.Texts.Single())
                    End Sub)
            End Sub)
    End Sub

    ''' <summary>Exportar PDF and Exportar Word write the report of each checked comprobante in the folder chosen, after the XML viewer too; Crear correo mails each to its client.</summary>
    <Fact>
    Public Sub ExportAndMailActOnEachCheckedComprobante()
        Dim Issued = IssueTwo()
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Dim Names = Issued.Select(Function(c) c.FolioSeries & c.FolioNumber & ".pdf").OrderBy(Function(f) f).ToList()
        OnChecked(Issued, Sub(Box)
                              Dim Owner = Box.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance)
                              If Owner IsNot Nothing Then CType(Owner.GetValue(Box), FolderBrowserDialog).SelectedPath = Folder
                          End Sub,
            Sub(Screen, Answers)
                ' The XML viewer, opened first on one of them, leaves the session's temp folder where the exports find their report.
                Dim Selection = CType(Screen.GetType().GetField("mGridCheckMarks", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                Selection.SelectRow(Listed(Screen).Rows.IndexOf(Row(Screen, Issued(1))), False)
                CType(xFoliosTests.Part(Screen, "rbiImprimirFactura"), DevExpress.XtraBars.BarItem).PerformClick()
                Selection.SelectRow(Listed(Screen).Rows.IndexOf(Row(Screen, Issued(1))), True)
                Click(Screen, "Exportar PDF")
                Assert.Equal(Names, IO.Directory.GetFiles(Folder).Select(AddressOf IO.Path.GetFileName).OrderBy(Function(f) f))
                Array.ForEach(IO.Directory.GetFiles(Folder), AddressOf IO.File.Delete)
                Click(Screen, "Exportar Word")
                Assert.Equal(Names.Select(Function(f) IO.Path.ChangeExtension(f, ".doc")), IO.Directory.GetFiles(Folder).Select(AddressOf IO.Path.GetFileName).OrderBy(Function(f) f))
            End Sub)
        OnChecked(Issued, Nothing,
            Sub(Screen, Answers)
                Click(Screen, "Crear Correo Electrónico")
                Assert.Contains("concluido satisfactoriamente", Answers.Texts.Last())
                Assert.All(Issued, Sub(c) Assert.NotEmpty(xFEP150010Tests.MailTo(c.Email)))
            End Sub)
    End Sub

    ''' <summary>Ver acuse opens the acuse viewer (xFEC770010) on the acuse stored with the checked cancelled comprobante.</summary>
    <Fact>
    Public Sub ShowAcuseOpensTheStoredAcuse()
        Dim Issued = IssueTwo()
        Issued(0).IsCancelled = True
        Issued(0).AcuseCancelado = String.Format("<Acuse><Folios><UUID>{0}</UUID></Folios></Acuse>", Issued(0).UUID)
        Call New CLS_ComprobanteBAL().Save(Issued(0))
        Dim Shown As New List(Of Form)
        OnChecked({Issued(0)}, AddressOf Shown.Add,
            Sub(Screen, Answers)
                Click(Screen, "Ver acuse")
                Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
                Assert.Equal(Issued(0).AcuseCancelado, CType(GetType(xFEC770010).GetField("m_Xml", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Assert.IsType(Of xFEC770010)(Shown.Single())), Xml.XmlDocument).OuterXml)
            End Sub)
    End Sub

    ''' <summary>
    ''' Opens the screen as the start does, in a configuration of a CFDI version before 4.0 (the list reads the comprobante
    ''' books themselves there, where from 4.0 on it lists only the comprobantes of operations), lists the month, checks the
    ''' given comprobantes and runs the action, answering message boxes and filling other dialogs with Fill.
    ''' </summary>
    Friend Shared Sub OnChecked(ByVal Issued As IEnumerable(Of CLS_ComprobanteInfo), ByVal Fill As Action(Of Form), ByVal Action As Action(Of Form, xFEC840011Tests.ScreenAnswers),
                                Optional ByVal Version As LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.CFDI32)
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Config = gGeneralConfig
        gGeneralConfig = New CLS_GeneralConfigBAL().LoadGeneralConfiguracion()
        gGeneralConfig.CFDVersion = Version
        Try
            Using Answers As New xFEC840011Tests.ScreenAnswers(Fill), Screen As Form = FacturakStart.OpenScreen("xFEC540011")
                Screen.Show()
                CType(xFoliosTests.Part(Screen, "bbtActualizar"), DevExpress.XtraBars.BarItem).PerformClick()
                Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
                Dim Selection = CType(Screen.GetType().GetField("mGridCheckMarks", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                For Each Comprobante In Issued
                    Selection.SelectRow(Listed(Screen).Rows.IndexOf(Row(Screen, Comprobante)), True)
                Next
                Action(Screen, Answers)
            End Using
        Finally
            gGeneralConfig = Config
        End Try
    End Sub

    Private Shared Function Listed(ByVal Screen As Form) As DataTable
        Return CType(CType(xFoliosTests.Part(Screen, "LookUpEdit"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
    End Function

    Private Shared Function Row(ByVal Screen As Form, ByVal Comprobante As CLS_ComprobanteInfo) As DataRow
        Return Listed(Screen).Rows.Cast(Of DataRow)().Single(Function(r) r("UUID").ToString().ToUpperInvariant() = Comprobante.UUID)
    End Function

    Friend Shared Sub Click(ByVal Screen As Form, ByVal Caption As String)
        CType(xFoliosTests.Part(Screen, "RibbonControl"), DevExpress.XtraBars.Ribbon.RibbonControl).Items.Cast(Of DevExpress.XtraBars.BarItem)().Single(Function(i) i.Caption = Caption).PerformClick()
    End Sub

    ''' <summary>
    ''' Runs Action on two invoices (or comprobantes of another type, in series Name, paid by Metodo) to the client of RFC Rfc in
    ''' the user's series, stamped at the PAC from their pending operations by the stamping screen (xFEC500010), with the
    ''' company's certificate still active.
    ''' </summary>
    Friend Shared Sub OnStamped(ByVal Action As Action(Of List(Of CLS_ComprobanteInfo)), Optional ByVal Rfc As String = "XAXX010101000",
                                Optional ByVal Name As String = "STA", Optional ByVal Tipo As String = "FACTURAS", Optional ByVal Metodo As String = "PUE")
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Tipos As New CLS_TipoComprobanteBAL
        Tipos.VerifyDefaultCFDTypes()
        Dim Serie = If(New CLS_SerieBAL().GetSeriesBySerie(Name), FC210010Tests.OperationsSerie(Name, Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = Tipo).Id))
        Dim Folios = Enumerable.Range(1, 2).Select(Function(i) Functions.InsertinBook(Serie.BookId, New List(Of CLS_FieldValues) From {
            New CLS_FieldValues("RFC", Rfc), New CLS_FieldValues("RazonSocial", "PUBLICO EN GENERAL"),
            New CLS_FieldValues("CodigoPostal", "42501"), New CLS_FieldValues("IsGenerated", 0),
            New CLS_FieldValues("numIVA", 16), New CLS_FieldValues("FormadePago", If(Metodo = "PPD", "99", "01")),
            New CLS_FieldValues("MetododePago", Metodo), New CLS_FieldValues("TotalaPagar", 116 * i), New CLS_FieldValues("IVACalculado", 16 * i)},
            New List(Of List(Of CLS_FieldValues)) From {New List(Of CLS_FieldValues) From {
            New CLS_FieldValues("Cantidad", i), New CLS_FieldValues("ValorUnitario", 100), New CLS_FieldValues("Importe", 100 * i),
            New CLS_FieldValues("Descripcion", "Servicio"), New CLS_FieldValues("Codigo", "SERVICIO"), New CLS_FieldValues("IVA", 16)}})).ToList()
        xFEC501010Tests.WithSerieOfUser(Name,
            Sub()
                xFEC500010Tests.WithStamping(
                    Sub()
                        StampOnScreen(Name, Folios)
                        Action(Folios.Select(Function(f) New CLS_ComprobanteBAL().GetComprobante(Name, f)).ToList())
                    End Sub)
            End Sub)
    End Sub

    ''' <summary>The pending operations Folios of series Serie, checked in the stamping screen (xFEC500010) and stamped with its button.</summary>
    Friend Shared Sub StampOnScreen(ByVal Serie As String, ByVal Folios As List(Of Integer))
        Using Screen As Form = FacturakStart.OpenScreen("xFEC500010"), Answers As New xFEC840011Tests.ScreenAnswers()
            Screen.Show()
            Dim Pending = CType(CType(xFoliosTests.Part(Screen, "GridFacturas"), DevExpress.XtraGrid.GridControl).DataSource, DataView).Cast(Of DataRowView)().ToList()
            Dim Selection = CType(Screen.GetType().GetField("mGridSelection", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
            Folios.ForEach(Sub(f) Selection.SelectRow(Pending.FindIndex(Function(r) CStr(r("Serie")) = Serie AndAlso CInt(r("Folio")) = f), True))
            CType(xFoliosTests.Part(Screen, "btnVistaPrevia"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.Equal("La transacción finalizó.", Answers.Texts.Single())
        End Using
    End Sub

    ''' <summary>
    ''' Two comprobantes issued today to clients with an e-mail, in a series of invoices that the list shows (one the user
    ''' sees, as series assigned to users limit it, and no payments' series, which it leaves out).
    ''' </summary>
    Friend Shared Function IssueTwo() As List(Of CLS_ComprobanteInfo)
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Payments = New CLS_SerieBAL().GetSeriesPAG().Rows.Cast(Of DataRow)().Select(Function(r) r(CLS_Serie.Columns.Serie).ToString()).ToList()
        Dim Seen = New CLS_ComprobanteBAL().GetComprobantesEmitidosTable(Now.Year, Now.Month)
        Dim Facturas As Integer = New CLS_TipoComprobanteBAL().GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS").Id
        ' A seen series of invoices with its operations book (another test's series of notes or tickets would refuse the payment).
        Dim Serie = If(Seen?.Rows.Cast(Of DataRow)().Select(Function(r) r("FolioSeries").ToString()).Where(Function(x) x <> "" AndAlso Not Payments.Contains(x)).Distinct().
                           Select(Function(x) New CLS_SerieBAL().GetSeriesBySerie(x)).FirstOrDefault(Function(s) s IsNot Nothing AndAlso s.OperationType = Facturas AndAlso s.BookId > 0),
                       If(New CLS_SerieBAL().GetSeriesBySerie("EMI"), FC210010Tests.OperationsSerie("EMI", Facturas)))
        Dim Name = Serie.Serie
        Return Enumerable.Range(1, 2).Select(
            Function(i)
                Dim Uuid = Guid.NewGuid().ToString().ToUpperInvariant()
                Dim Issued As New CLS_ComprobanteInfo With {.FolioSeries = Name, .SerieId = Serie.Id, .OperationType = Serie.OperationType, .FolioNumber = CStr(Now.Ticks Mod 1000000 + i),
                    .UUID = Uuid, .InvoiceDate = Now, .Version = "4.0", .ReceptorRfc = "XAXX010101000", .ReceptorName = "Cliente " & Uuid.Substring(0, 8), .Total = 116D * i,
                    .Email = Uuid.Substring(0, 8).ToLowerInvariant() & "@example.com",
                    .CFDXML = String.Format("<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/4"" Serie=""{0}"" Total=""{1}"" UUID=""{2}"" />", Name, 116 * i, Uuid)}
                Call New CLS_ComprobanteBAL().Save(Issued)
                Return Issued
            End Function).ToList()
    End Function

End Class
