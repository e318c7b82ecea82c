Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions

''' <summary>The pending operations generation screen (xFEC500110), on the stand-in.</summary>
Public Class xFEC500110Tests

    ''' <summary>Its update shows the list of the operations being sent to the fixed invoices, and its delete button takes the checked one out of its book.</summary>
    <Fact>
    Public Sub ListShowsOperationsSentToFixedInvoicesAndDeletesThem()
        ' Each test starts and disposes the application as admin itself, so its book and series
        ' calls do not depend on another test having run first.
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        ' Two pending operations of the same series differ only in Estatus, so one can be expected
        ' in the list and the other left out of it.
        Dim Sent As Integer = xFEC501010Tests.PendingOperation("GFI", New CLS_FieldValues("Estatus", "Enviando a Facturas Fijas"))
        Dim Other As Integer = xFEC501010Tests.PendingOperation("GFI", New CLS_FieldValues("Estatus", "Pendiente"))
        xFEC501010Tests.WithSerieOfUser("GFI",
            Sub()
                ' The configuration is changed and saved inside the series scope and before the
                ' screen opens, so the screen finds it already saved when it loads.
                Dim GeneralConfig = CLS_GeneralConfigBAL.LoadGeneralConfiguracion()
                GeneralConfig.FieldsOperation = "Estatus&Estatus"
                Call New CLS_GeneralConfigBAL().Save(GeneralConfig)
                ' Answers comes first in the Using, so it exists before the screen is built and is
                ' disposed after it.
                Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("xFEC500110")
                    Screen.Show()
                    ' DoEvents lets the messages queued by Show run before the grid is read.
                    Application.DoEvents()
                    Dim Grid = CType(xFoliosTests.Part(Screen, "xtraGridComprasGenerarFiscales"), DevExpress.XtraGrid.GridControl)
                    ' The list is filled by the update button, so it is pressed before any row is
                    ' looked for.
                    CType(xFoliosTests.Part(Screen, "bbtnActualizar"), DevExpress.XtraBars.BarItem).PerformClick()
                    Assert.True(Grid.Visible)
                    Assert.Empty(Answers.Texts)
                    ' The operation with status Pendiente must not appear, while the one being
                    ' sent must appear once, with its comprobante type description.
                    Assert.Empty(xFEC501010Tests.Listed(Grid, "GFI", Other))
                    Assert.Equal("FACTURAS", xFEC501010Tests.Listed(Grid, "GFI", Sent).Single()("Desc_Tipo_MM"))
                    ' The check-mark helper is a private field reached by reflection; if the field
                    ' is renamed, GetField returns Nothing and GetValue throws
                    ' NullReferenceException.
                    Dim Selection = CType(Screen.GetType().GetField("Marcador", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                    ' The row's position in the DataView is the index given to SelectRow; Single
                    ' throws unless the operation is listed exactly once.
                    Selection.SelectRow(CType(Grid.DataSource, DataView).Cast(Of DataRowView)().ToList().IndexOf(xFEC501010Tests.Listed(Grid, "GFI", Sent).Single()), True)
                    CType(xFoliosTests.Part(Screen, "bbtnEliminarEvento"), DevExpress.XtraBars.BarItem).PerformClick()
                    ' DoEvents again so the work queued by the delete finishes before the list is
                    ' read.
                    Application.DoEvents()
                    ' Exactly one message is expected from the delete, and the row must be gone
                    ' from the refreshed grid.
                    Assert.Single(Answers.Texts)
                    Assert.Empty(xFEC501010Tests.Listed(Grid, "GFI", Sent))
                End Using
            End Sub)
    End Sub

    ''' <summary>On an installation with no FieldsOperation: the checked operation being sent to the fixed invoices is generated: stamped by the PAC into the month's comprobante book, the operation generated with its UUID, and the list no longer shows it.</summary>
    <Fact>
    Public Sub CheckedOperationIsGeneratedAndStamped()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Tipos As New CLS_TipoComprobanteBAL
        Tipos.VerifyDefaultCFDTypes()
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie("GSA", Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS").Id)
        ' The client is saved only when the lookup by RFC finds none, so reruns do not add a
        ' second client with the same RFC.
        If New CLS_ClienteBAL().GetClienteByRfc("XAXX010101000") Is Nothing Then Call New CLS_ClienteBAL().Save(New CLS_ClienteInfo With {.ClaveCliente = "PUBGRAL", .Rfc = "XAXX010101000", .RazonSocial = "PUBLICO EN GENERAL", .RegimenFiscalReceptor = "616", .UsoCFDI = "S01"})
        ' The insurance book whose first document tells the generation how it posts (installed with the accounting).
        If New CLS_BookDataset("Seguros", "NUM_DOC = 1").HeaderTable.Rows.Count = 0 Then Functions.InsertinBook("Seguros", New List(Of CLS_FieldValues) From {New CLS_FieldValues("Cve_Movto", "Definitivo")}, Nothing)
        ' One line of 1 × 100 with IVA 16 gives the 116 total checked at the end: 100 + 16.
        Dim Folio As Integer = Functions.InsertinBook(Serie.BookId, New List(Of CLS_FieldValues) From {New CLS_FieldValues("RFC", "XAXX010101000"), New CLS_FieldValues("RazonSocial", "PUBLICO EN GENERAL"),
                                                                                                  New CLS_FieldValues("CodigoPostal", "42501"), New CLS_FieldValues("IsGenerated", 0),
                                                                                                  New CLS_FieldValues("numIVA", 16), New CLS_FieldValues("FormadePago", "01"), New CLS_FieldValues("MetododePago", "PUE"),
                                                                                                  New CLS_FieldValues("Estatus", "Enviando a Facturas Fijas")},
                                                  New List(Of List(Of CLS_FieldValues)) From {New List(Of CLS_FieldValues) From {New CLS_FieldValues("Cantidad", 1), New CLS_FieldValues("ValorUnitario", 100),
                                                                                                                                 New CLS_FieldValues("Descripcion", "Servicio"), New CLS_FieldValues("IVA", 16)}})
        xFEC501010Tests.WithSerieOfUser("GSA",
            Sub()
                xFEC500010Tests.WithStamping(
                    Sub()
                        ' Generate returns the messages shown and whether the list still holds the
                        ' operation.
                        Dim Generated = Generate("GSA", Folio)
                        Assert.Contains("Proceso terminado", Generated.Texts.Single())
                        Assert.False(Generated.StillListed)
                        ' The operation is read back from its series' book to check its generated
                        ' flag and UUID against the comprobante's.
                        Dim Operacion As CLS_OperacionInfo = New CLS_OperacionBAL().GetOperacion(Serie, Folio)
                        Assert.True(Operacion.IsGenerated)
                        Dim Comprobante As CLS_ComprobanteInfo = New CLS_ComprobanteBAL().GetComprobante("GSA", Folio)
                        ' Today.ToString("yyyyMM") builds the name of the current month's book, so
                        ' the expected id follows the date of the run.
                        Assert.Equal(New CLS_Book().GetId("eFact_Cfds" & Today.ToString("yyyyMM")), Comprobante.ComprobanteBookId)
                        Assert.Equal(Comprobante.UUID, Operacion.UUID)
                        Assert.Contains(String.Format("UUID=""{0}""", Comprobante.UUID), Comprobante.CFDXML)
                        ' The general public with no regime or use of its own is stamped with 616 and S01.
                        Assert.Contains("RegimenFiscalReceptor=""616""", Comprobante.CFDXML)
                        Assert.Contains("UsoCFDI=""S01""", Comprobante.CFDXML)
                        ' Worked: 1 × 100 plus 16% IVA is 100 + 16 = 116.
                        Assert.Equal(116D, CDec(Comprobante.Total))
                    End Sub)
            End Sub)
    End Sub

    ''' <summary>Posting automatically with process 2 in version 5: a peso operation to a client with its accounting account passes the client's check and stops at its products' accounts.</summary>
    <Fact>
    Public Sub PostingProcess2AsksForTheClientsAccountOnlyWhenItHasNone()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Tipos As New CLS_TipoComprobanteBAL
        Tipos.VerifyDefaultCFDTypes()
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie("GPD", Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS").Id)
        ' "GPD" plus nine upper-case hex characters of a new GUID gives a twelve-character RFC
        ' that changes each run, so the client saved next is always a new one.
        Dim Rfc As String = "GPD" & Guid.NewGuid().ToString("N").Substring(0, 9).ToUpper()
        ' The client is saved with its own accounting account, so the client check of the posting
        ' must pass.
        Call New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.Client().Save(New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_ClientInfo With {.RFC = Rfc, .RazonSocial = "Cliente contable", .CveCtaContable = "1105-" & Rfc, .RegimenFiscalReceptor = "601"})
        ' The same guarded insert as in the stamping test, so document 1 of Seguros exists before
        ' the generation.
        If New CLS_BookDataset("Seguros", "NUM_DOC = 1").HeaderTable.Rows.Count = 0 Then Functions.InsertinBook("Seguros", New List(Of CLS_FieldValues) From {New CLS_FieldValues("Cve_Movto", "Definitivo")}, Nothing)
        Dim Folio As Integer = Functions.InsertinBook(Serie.BookId, New List(Of CLS_FieldValues) From {New CLS_FieldValues("RFC", Rfc), New CLS_FieldValues("RazonSocial", "Cliente contable"),
                                                                                                  New CLS_FieldValues("IsGenerated", 0), New CLS_FieldValues("Moneda", "Pesos"), New CLS_FieldValues("MetododePago", "PUE"),
                                                                                                  New CLS_FieldValues("Estatus", "Enviando a Facturas Fijas")},
                                                  New List(Of List(Of CLS_FieldValues)) From {New List(Of CLS_FieldValues) From {New CLS_FieldValues("Cantidad", 1), New CLS_FieldValues("ValorUnitario", 100), New CLS_FieldValues("Descripcion", "Servicio")}})
        ' The in-memory version is kept, for the Finally to put back.
        Dim Version = gGeneralConfig.CFDVersion
        xFEC501010Tests.WithSerieOfUser("GPD",
            Sub()
                ' Automatic posting with process 2 and version 5 is saved in the configuration
                ' before the screen opens.
                Dim Config = CLS_GeneralConfigBAL.LoadGeneralConfiguracion()
                Config.CxCContabilizaAutomatica = True
                Config.idCxCProcesoDeContabilizacion = 2
                Config.CFDVersion = 5
                Call New CLS_GeneralConfigBAL().Save(Config)
                ' The in-memory global is set as well as the saved configuration, and only this
                ' global is restored afterwards.
                gGeneralConfig.CFDVersion = 5
                Try
                    ' Only the messages are used; whether the operation stays listed is not
                    ' checked here.
                    Dim Texts = Generate("GPD", Folio).Texts
                    ' The client message must be absent and the product message present: the
                    ' process got past the client and stopped at the products.
                    Assert.DoesNotContain(Texts, Function(t) t.Contains("cuenta contable del cliente"))
                    Assert.Contains(Texts, Function(t) t.Contains("No está configurada la cuenta contable del producto"))
                Finally
                    ' Restoring in Finally puts the global version back for later tests even when
                    ' an assertion above fails.
                    gGeneralConfig.CFDVersion = Version
                End Try
            End Sub)
    End Sub

    ''' <summary>The screen opened as the start does, its list updated, the operation Folio of series Serie checked and "Generar SAT" clicked: the messages shown, and whether the list still shows the operation.</summary>
    Private Shared Function Generate(ByVal Serie As String, ByVal Folio As Integer) As (Texts As List(Of String), StillListed As Boolean)
        ' Answers comes first in the Using, so it exists before the screen is built and is
        ' disposed after it.
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("xFEC500110")
            Screen.Show()
            Application.DoEvents()
            Dim Grid = CType(xFoliosTests.Part(Screen, "xtraGridComprasGenerarFiscales"), DevExpress.XtraGrid.GridControl)
            ' The list is filled by the update button before the operation is looked for in it.
            CType(xFoliosTests.Part(Screen, "bbtnActualizar"), DevExpress.XtraBars.BarItem).PerformClick()
            Dim Selection = CType(Screen.GetType().GetField("Marcador", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
            ' Single throws unless the operation is listed once; its DataView position is the row
            ' index given to SelectRow.
            Selection.SelectRow(CType(Grid.DataSource, DataView).Cast(Of DataRowView)().ToList().IndexOf(xFEC501010Tests.Listed(Grid, Serie, Folio).Single()), True)
            ' DoEvents after the click lets the generation's queued work finish before the list is
            ' read again.
            CType(xFoliosTests.Part(Screen, "bbtnGenerarSAT"), DevExpress.XtraBars.BarItem).PerformClick()
            Application.DoEvents()
            ' The list is read again after the generation, so StillListed reflects the refreshed
            ' grid.
            Return (Answers.Texts, xFEC501010Tests.Listed(Grid, Serie, Folio).Count > 0)
        End Using
    End Function

    ''' <summary>Enviar a Facturas Fijas copies the checked operation, with the date and periodicity answered, into the fixed invoices' book, and xRALVONEX lists it.</summary>
    <Fact>
    Public Sub CheckedOperationIsSentToTheFixedInvoices()
        ' Folio is filled by SentOperation through its ByRef parameter.
        Dim Folio As Integer
        Dim Serie As CLS_SerieInfo = SentOperation("FACTURAS", Folio)
        ' VerifyFacturasFijas runs before the first count, so Before and the later count are taken
        ' on the same prepared book.
        Call New CLS_FacturasFijasBAL().VerifyFacturasFijas()
        ' Before is the baseline; the send must add exactly one row.
        Dim Before As Integer = New CLS_FacturasFijasBAL().GetFacturasFijas(Nothing).Rows.Count
        ' The date dialog keeps today; the periodicity is typed.
        Using Answers As New xFEC840011Tests.ScreenAnswers(Sub(Dialog) If TypeOf Dialog Is LORVAVEX.MINETRA.WinForms.xEBR230013 Then Dialog.Controls.Find("QuestionsPanel", True).Single().Controls.OfType(Of DevExpress.XtraEditors.TextEdit)().Single().EditValue = "3")
            xFEC501010Tests.WithSerieOfUser(Serie.Serie,
                Sub()
                    Using Screen As Form = FacturakStart.OpenScreen("xFEC500110")
                        Screen.Show()
                        Application.DoEvents()
                        Dim Grid = CType(xFoliosTests.Part(Screen, "xtraGridComprasGenerarFiscales"), DevExpress.XtraGrid.GridControl)
                        CType(xFoliosTests.Part(Screen, "bbtnActualizar"), DevExpress.XtraBars.BarItem).PerformClick()
                        ' The private field is read through the Field helper instead of inline
                        ' reflection.
                        Dim Selection = CType(xFEC840011Tests.Field(Screen, "Marcador"), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                        Selection.SelectRow(CType(Grid.DataSource, DataView).Cast(Of DataRowView)().ToList().IndexOf(xFEC501010Tests.Listed(Grid, Serie.Serie, Folio).Single()), True)
                        ' The ribbon item is found by its caption.
                        xFEC840011Tests.Ribbon(Screen, "Enviar a Facturas Fijas").PerformClick()
                    End Using
                End Sub)
            ' The joined texts are the failure message, so a failing run shows every message the
            ' screen raised.
            Assert.True(Answers.Texts.LastOrDefault() = "La prefactura fue autorizada.", String.Join("|", Answers.Texts))
            ' The row with the highest NUM_DOC is taken as the one the send just added.
            Dim Sent As DataRow = New CLS_FacturasFijasBAL().GetFacturasFijas(Nothing).Select("", "NUM_DOC DESC").First()
            Assert.Equal(Before + 1, New CLS_FacturasFijasBAL().GetFacturasFijas(Nothing).Rows.Count)
            ' Periodicidad is trimmed before comparing, and SiguienteFecha is compared by its date
            ' part only.
            Assert.Equal({"XAXX010101000", "3", CStr(Today)}, {CStr(Sent("RFC")), CStr(Sent("Periodicidad")).Trim(), CStr(CDate(Sent("SiguienteFecha")).Date)})
            ' The list screen is created directly, not through OpenScreen, and searched for the
            ' sent NUM_DOC.
            Using Screen As New Forms.xRALVONEX
                Screen.Show()
                Application.DoEvents()
                Dim View = CType(CType(Screen.Controls.Find("FacturaGridControl", True).Single(), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView)
                ' Enumerable.Range walks the row handles; Single requires exactly one row with
                ' that NUM_DOC, whose TotalaPagar must be the 116 that SentOperation wrote.
                Assert.Equal(116D, CDec(View.GetDataRow(Enumerable.Range(0, View.DataRowCount).Single(Function(h) CInt(View.GetDataRow(h)("NUM_DOC")) = CInt(Sent("NUM_DOC"))))("TotalaPagar")))
            End Using
        End Using
    End Sub

    ''' <summary>Editar opens the checked operation of a credit-note series in the receipt editor, with its receiver and amount.</summary>
    <Fact>
    Public Sub EditarOpensTheCheckedCreditNoteInTheReceiptEditor()
        ' Read joins the two text boxes with "|"; OpenFromRibbon puts the dialog's type name and
        ' ":" in front, so the expected text also names the dialog opened.
        Dim Shown As String = OpenFromRibbon("NOTAS DE CRÉDITO", "Editar", Function(Editor) xFoliosTests.Part(Editor, "txtRazonSocial").Text & "|" & xFoliosTests.Part(Editor, "txtImporte").Text)
        Assert.Equal("xFEC501011:Público en general|116", Shown)
    End Sub

    ''' <summary>Agregar opens the advances of the checked operation of an invoice series, for its receiver and amount.</summary>
    <Fact>
    Public Sub AgregarOpensTheAdvancesOfTheCheckedOperation()
        ' The picker's TextEdit1 and TextEdit3 must show the receiver's RFC and the operation's
        ' 116.
        Dim Shown As String = OpenFromRibbon("FACTURAS", "Agregar", Function(Picker) xFoliosTests.Part(Picker, "TextEdit1").Text & "|" & xFoliosTests.Part(Picker, "TextEdit3").Text)
        Assert.Equal("xFEC590110:XAXX010101000|116", Shown)
    End Sub

    ''' <summary>An operation of 116 being sent to the fixed invoices, in a new series of the comprobante type given, checked in the list, and the ribbon item of the caption clicked; the name of the dialog it opens and what Read reads of it.</summary>
    Private Shared Function OpenFromRibbon(ByVal Tipo As String, ByVal Caption As String, ByVal Read As Func(Of Form, String)) As String
        Dim Folio As Integer
        Dim Serie As CLS_SerieInfo = SentOperation(Tipo, Folio)
        ' Shown stays Nothing if no dialog opens; each dialog seen overwrites it, so the last one
        ' wins.
        Dim Shown As String = Nothing
        xFEC501010Tests.WithSerieOfUser(Serie.Serie,
            Sub()
                ' The callback records each dialog's type name and what Read reads of it.
                Using Answers As New xFEC840011Tests.ScreenAnswers(Sub(Dialog) Shown = Dialog.GetType().Name & ":" & Read(Dialog)), Screen As Form = FacturakStart.OpenScreen("xFEC500110")
                    Screen.Show()
                    Application.DoEvents()
                    Dim Grid = CType(xFoliosTests.Part(Screen, "xtraGridComprasGenerarFiscales"), DevExpress.XtraGrid.GridControl)
                    CType(xFoliosTests.Part(Screen, "bbtnActualizar"), DevExpress.XtraBars.BarItem).PerformClick()
                    Dim Selection = CType(Screen.GetType().GetField("Marcador", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                    Selection.SelectRow(CType(Grid.DataSource, DataView).Cast(Of DataRowView)().ToList().IndexOf(xFEC501010Tests.Listed(Grid, Serie.Serie, Folio).Single()), True)
                    xFEC840011Tests.Ribbon(Screen, Caption).PerformClick()
                    ' The ribbon action must raise no message, only the dialog.
                    Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
                End Using
            End Sub)
        ' Shown is returned after the series scope closes.
        Return Shown
    End Function

    ''' <summary>A new series of the comprobante type given with an operation of 116 to the general public being sent to the fixed invoices (Folio, its number).</summary>
    Friend Shared Function SentOperation(ByVal Tipo As String, ByRef Folio As Integer) As CLS_SerieInfo
        ' The application is started here, so callers need no start of their own.
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Tipos As New CLS_TipoComprobanteBAL
        Tipos.VerifyDefaultCFDTypes()
        ' "RB" plus four upper-case hex characters of a new GUID names a fresh series per call;
        ' Single throws if the type description is missing or duplicated.
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie("RB" & Guid.NewGuid().ToString("N").Substring(0, 4).ToUpper(), Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = Tipo).Id)
        ' TotalaPagar 116 matches the single line: 1 × 100 plus IVA 16.
        Folio = Functions.InsertinBook(Serie.BookId, New List(Of CLS_FieldValues) From {New CLS_FieldValues("RFC", "XAXX010101000"), New CLS_FieldValues("RazonSocial", "Público en general"), New CLS_FieldValues("IsGenerated", 0),
                                                                                     New CLS_FieldValues("TotalaPagar", 116), New CLS_FieldValues("Estatus", "Enviando a Facturas Fijas")},
                                       New List(Of List(Of CLS_FieldValues)) From {New List(Of CLS_FieldValues) From {New CLS_FieldValues("Cantidad", 1), New CLS_FieldValues("ValorUnitario", 100), New CLS_FieldValues("IVA", 16)}})
        Return Serie
    End Function

End Class
