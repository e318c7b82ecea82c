Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions

''' <summary>The pending-to-issue pre-invoices (002's xFEC500210).</summary>
Public Class xFEC500210Tests

    ''' <summary>A pending pre-invoice is listed, and deleting it once checked takes it out of its series' book and of the list.</summary>
    <Fact>
    Public Sub CheckedPreInvoiceIsDeletedFromItsBook()
        ' Each test starts and disposes the application as admin itself, so its series and book
        ' calls do not depend on another test having run first.
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Tipos As New CLS_TipoComprobanteBAL
        Tipos.VerifyDefaultCFDTypes()
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie("PFH", Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS").Id)
        ' TotalaPagar 116 is TOT_Importe 100 plus 16; the pre-invoice has no lines, since only its
        ' listed header is needed for the delete.
        Dim Folio As Integer = Functions.InsertinBook(Serie.BookId, New List(Of CLS_FieldValues) From {New CLS_FieldValues("RFC", "XAXX010101000"), New CLS_FieldValues("RazonSocial", "Huésped"),
                                                                                                  New CLS_FieldValues("IsGenerated", 0), New CLS_FieldValues("TOT_Importe", 100), New CLS_FieldValues("TotalaPagar", 116)}, Nothing)
        ' The same catalog entry that WithPreInvoices saves is saved here, because this test
        ' builds its series without that helper.
        Call New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_ProductoBAL().SaveToFillCatalog({New With {.Clave = "HOSPEDAJE", .Descripcion = "Hospedaje"}})
        xFEC501010Tests.WithSerieOfUser("PFH",
            Sub()
                ' Answers is created after the screen is built but before Show, so messages raised
                ' while showing and loading are caught.
                Using Screen As Form = FacturakStart.OpenScreen("xFEC500210"), Answers As New xFEC840011Tests.ScreenAnswers()
                    Screen.Show()
                    Application.DoEvents()
                    ' Loading must raise no message; the joined texts become the failure text.
                    Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
                    DeleteChecked(Screen, Answers, Function(r) CStr(r("Serie")) = "PFH" AndAlso CInt(r("NUM_DOC")) = Folio)
                End Using
            End Sub)
        ' Checked after the series scope closes: the header with this NUM_DOC is gone from the
        ' book itself, not just hidden from the list.
        Assert.Equal(0, New CLS_BookDataset(Serie.BookId, "NUM_DOC = " & Folio).HeaderTable.Rows.Count)
    End Sub

    ''' <summary>Generar Factura, in the OnQ import mode and with an active certificate, stamps the checked pre-invoice: its comprobante lands in the month's book with the PAC's UUID, the pre-invoice is generated with that UUID and leaves the list, the series' folio is consumed and the comprobante is mailed to the guest.</summary>
    <Fact>
    Public Sub CheckedPreInvoiceIsStamped()
        ' The opener is passed in, so the same generation steps can run against whichever screen a
        ' caller opens.
        GeneratesCheckedPreInvoice("PFT", Function() FacturakStart.OpenScreen("xFEC500210"))
    End Sub

    ''' <summary>A pre-invoice that re-issues an earlier one of its series (ExtraNumerico8) is stamped outside the OnQ import mode, and the earlier invoice gets its credit note: a comprobante of an Egreso series related to the earlier invoice's UUID.</summary>
    <Fact>
    Public Sub ReissuingPreInvoiceGeneratesCreditNoteOfTheEarlierInvoice()
        ' Tipos is not verified here; WithPreInvoices runs VerifyDefaultCFDTypes before the
        ' callback, so the lookup inside it finds the credit-note type.
        Dim Tipos As New CLS_TipoComprobanteBAL
        WithPreInvoices("PFR",
            Sub(Serie)
                ' The credit-note series is created before either generation, so it exists when
                ' the reissue is generated; its return value is not needed.
                FC210010Tests.OperationsSerie("PFN", Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "NOTAS DE CRÉDITO").Id)
                ' Earlier is generated first, so it has a UUID before the reissue that points at
                ' it through ExtraNumerico8 is generated.
                Dim Earlier As Integer = PreInvoice(Serie, "")
                Dim Reissue As Integer = PreInvoice(Serie, "", New CLS_FieldValues("ExtraNumerico8", Earlier))
                Assert.Contains("CFDs generados correctamente", Generate(Function() FacturakStart.OpenScreen("xFEC500210"), "PFR", Earlier))
                Assert.Contains("CFDs generados correctamente", Generate(Function() FacturakStart.OpenScreen("xFEC500210"), "PFR", Reissue))
                ' Reading the earlier invoice by series and folio gives the UUID the credit note
                ' must relate.
                Dim Invoice As CLS_ComprobanteInfo = New CLS_ComprobanteBAL().GetComprobante("PFR", Earlier)
                ' The whole month's book is searched because the credit note's number is not
                ' known; any XML of type E that relates that UUID passes.
                Assert.Contains(New CLS_BookDataset("eFact_Cfds" & Today.ToString("yyyyMM")).HeaderTable.Rows.Cast(Of DataRow)().Select(Function(r) r("CFDXML").ToString()),
                                Function(x) x.Contains("TipoDeComprobante=""E""") AndAlso x.Contains(String.Format("<cfdi:CfdiRelacionado UUID=""{0}""", Invoice.UUID)))
                Assert.True(New CLS_OperacionBAL().GetOperacion(Serie, Reissue).IsGenerated)
            End Sub, OnQ:=False)
    End Sub

    ''' <summary>In the Micros import mode (3): Importar Micros reads the tickets (.tck) of the OnQ configuration's input folder into pre-invoices of its series, with their lines, and moves each to Procesados; a ticket whose total doesn't add up goes to Error.</summary>
    <Fact>
    Public Sub MicrosTicketsAreImported()
        WithPreInvoices("PFM",
            Sub(Serie)
                ' A new folder per run, ending in the separator, because the ticket and subfolder
                ' paths below are built by concatenation.
                Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
                IO.Directory.CreateDirectory(Folder)
                ' Mod 100000000 keeps at most eight digits of the clock ticks, so the ticket
                ' number changes between runs and the control number searched below is unlikely to
                ' match an earlier import.
                Dim Ticket As String = (Now.Ticks Mod 100000000).ToString()
                ' Ticket 1001 adds up: its lines of 100.00 and 50.00 make 150.00, plus taxes of
                ' 16.00 and 8.00 (24.00) gives the 174.00 of its first line.
                IO.File.WriteAllLines(Folder & "1001.tck", {"T|" & Ticket & "||7|||||||174.00", "I||||||16||||24.00", "M||||||2|50.00|100.00|16.00|||Hospedaje", "M||||||1|50.00|50.00|8.00|||Desayuno"})
                ' Ticket 1002 does not add up: 50.00 plus 8.00 is 58.00, not the 99.00 it
                ' declares, so it is the one expected in Error.
                IO.File.WriteAllLines(Folder & "1002.tck", {"T|1002||7|||||||99.00", "I||||||16||||8.00", "M||||||1|50.00|50.00|8.00|||Desayuno"})
                ' The current configuration is read before it is changed, so the Finally can put
                ' its series and folder back.
                Dim Config = xFEC500213Tests.OnQConfig()
                ' The configuration now points at this series and at the new folder, so the import
                ' reads only these two tickets.
                OnQValues(New CLS_FieldValues("Serie", "PFM"), New CLS_FieldValues("DirectorioDeEntrada", Folder))
                Try
                    Using Screen As Form = FacturakStart.OpenScreen("xFEC500210"), Answers As New xFEC840011Tests.ScreenAnswers()
                        Screen.Show()
                        Application.DoEvents()
                        CType(xFoliosTests.Part(Screen, "bbtnImportMicrosPOS"), DevExpress.XtraBars.BarItem).PerformClick()
                        ' Exactly one import is reported, because 1002 is rejected.
                        Assert.Equal("Total de Facturas Importadas: 1", String.Join("|", Answers.Texts))
                        Dim Pending = CType(CType(xFoliosTests.Part(Screen, "GridControl1"), DevExpress.XtraGrid.GridControl).DataSource, DataView)
                        ' The expected control number joins the fourth field of the T line ("7")
                        ' and its second (the ticket number) with a dash; Trim drops padding.
                        Dim Row As DataRowView = Pending.Cast(Of DataRowView)().Single(Function(r) CStr(r("Serie")) = "PFM" AndAlso CStr(r("NoControl")).Trim() = "7-" & Ticket)
                        Dim Operacion As CLS_OperacionInfo = New CLS_OperacionBAL().GetOperacion(Serie, CInt(Row("NUM_DOC")))
                        ' The lines must come in ticket order, with their descriptions trimmed.
                        Assert.Equal({"Hospedaje", "Desayuno"}, Operacion.Detalle.Select(Function(d) d.Descripcion.Trim()).ToArray())
                        ' 174 as worked out for ticket 1001.
                        Assert.Equal(174D, CDec(Operacion.TotalImporte))
                    End Using
                Finally
                    ' Restoring in Finally keeps the configuration for later tests even when an
                    ' assertion fails.
                    OnQValues(New CLS_FieldValues("Serie", Config.Serie), New CLS_FieldValues("DirectorioDeEntrada", Config.DirectorioDeEntrada))
                End Try
                ' The file moves are checked after the screen closes and the configuration is
                ' restored; they are done by the import itself.
                Assert.True(IO.File.Exists(Folder & "Procesados" & IO.Path.DirectorySeparatorChar & "1001.tck"))
                Assert.True(IO.File.Exists(Folder & "Error" & IO.Path.DirectorySeparatorChar & "1002.tck"))
            End Sub, Mode:=3)
    End Sub

    ''' <summary>Dividir: a pre-invoice with no reference is not split; one with its reference is split by the lines chosen in the split dialog into two pre-invoices of the series with that reference, each with its own lines and totals.</summary>
    <Fact>
    Public Sub CheckedPreInvoiceIsSplit()
        WithPreInvoices("PFD",
            Sub(Serie)
                ' Plain has no NoDeOrden; Folio's NoDeOrden is what the list shows in its
                ' Referencia column, as the filter below relies on.
                Dim Plain As Integer = PreInvoice(Serie, "")
                ' A random reference, so the parts found by it belong to this run only.
                Dim Reference As String = "R" & Guid.NewGuid().ToString("N").Substring(0, 8)
                Dim Folio As Integer = PreInvoice(Serie, "", New CLS_FieldValues("NoDeOrden", Reference))
                ' Split keeps only row 1 of the dialog's lines selected, the second line
                ' (Desayuno), then presses Dividir, so that line goes to one part and the rest to
                ' the other.
                Dim Split As Action(Of Form) = Sub(Box)
                                                    Dim View = CType(xFoliosTests.Part(Box, "DetalleGridView"), DevExpress.XtraGrid.Views.Grid.GridView)
                                                    View.ClearSelection()
                                                    View.SelectRow(1)
                                                    CType(xFoliosTests.Part(Box, "DividirSimpleButton"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                                                End Sub
                Using Screen As Form = FacturakStart.OpenScreen("xFEC500210"), Answers As New xFEC840011Tests.ScreenAnswers(Split)
                    Screen.Show()
                    Application.DoEvents()
                    ' Plain is checked alone to draw the refusal, then unchecked, so only Folio is
                    ' checked at the second click.
                    Check(Screen, "PFD", Plain, True)
                    CType(xFoliosTests.Part(Screen, "DividirBarLargeButtonItem"), DevExpress.XtraBars.BarItem).PerformClick()
                    Assert.Equal("Para dividir una cuenta se requiere caprurar Referencia(NoControl).", String.Join("|", Answers.Texts))
                    Check(Screen, "PFD", Plain, False)
                    Check(Screen, "PFD", Folio, True)
                    CType(xFoliosTests.Part(Screen, "DividirBarLargeButtonItem"), DevExpress.XtraBars.BarItem).PerformClick()
                    ' The parts are found by series and reference, and each is read back from the
                    ' book for its lines and total.
                    Dim Parts = Listed(Screen).Where(Function(r) CStr(r("Serie")) = "PFD" AndAlso r("Referencia").ToString().Trim() = Reference).Select(Function(r) New CLS_OperacionBAL().GetOperacion(Serie, CInt(r("NUM_DOC")))).ToList()
                    ' Each part's lines are joined with commas and the results are sorted, so one
                    ' part must hold only Desayuno and the other only Hospedaje, in either order.
                    Assert.Equal({"Desayuno", "Hospedaje"}, Parts.Select(Function(o) String.Join(",", o.Detalle.Select(Function(d) d.Descripcion.Trim()))).OrderBy(Function(d) d).ToArray())
                    ' Worked: Desayuno, 1 × 30 with 16% IVA, is 30 × 1.16 = 34.8; Hospedaje, 2 ×
                    ' 50 = 100, gives 116.
                    Assert.Equal({34.8D, 116D}, Parts.Select(Function(o) CDec(o.TotalImporte)).OrderBy(Function(t) t).ToArray())
                End Using
            End Sub)
    End Sub

    ''' <summary>Agrupar: one checked pre-invoice is not grouped; two are joined into one pre-invoice of the series, referenced as a group, holding the lines of both under their references and the total of both with their ISH, and leave the list.</summary>
    <Fact>
    Public Sub CheckedPreInvoicesAreGrouped()
        WithPreInvoices("PFG",
            Sub(Serie)
                ' The two pre-invoices differ only in reference (R1, R2); each carries 3.9 of ISH,
                ' which must reach the group's total.
                Dim First As Integer = PreInvoice(Serie, "", New CLS_FieldValues("NoDeOrden", "R1"), New CLS_FieldValues("ISHimporte", 3.9))
                Dim Second As Integer = PreInvoice(Serie, "", New CLS_FieldValues("NoDeOrden", "R2"), New CLS_FieldValues("ISHimporte", 3.9))
                Using Screen As Form = FacturakStart.OpenScreen("xFEC500210"), Answers As New xFEC840011Tests.ScreenAnswers()
                    Screen.Show()
                    Application.DoEvents()
                    ' With a single pre-invoice checked, the grouping is refused with a message.
                    Check(Screen, "PFG", First, True)
                    CType(xFoliosTests.Part(Screen, "AgruparBarLargeButtonItem"), DevExpress.XtraBars.BarItem).PerformClick()
                    Assert.Equal("Favor de seleccionar mas de una Pre-factura para Agrupar", String.Join("|", Answers.Texts))
                    ' First stays checked, so two are checked for the second click.
                    Check(Screen, "PFG", Second, True)
                    CType(xFoliosTests.Part(Screen, "AgruparBarLargeButtonItem"), DevExpress.XtraBars.BarItem).PerformClick()
                    ' The rows are read after grouping; neither source pre-invoice may remain
                    ' listed.
                    Dim Rows = Listed(Screen).Where(Function(r) CStr(r("Serie")) = "PFG").ToList()
                    Assert.DoesNotContain(Rows, Function(r) CInt(r("NUM_DOC")) = First OrElse CInt(r("NUM_DOC")) = Second)
                    ' The highest NUM_DOC among rows whose Referencia starts with "Grupo" is taken
                    ' as the group just made, in case the list holds other groups of the series.
                    Dim Group As CLS_OperacionInfo = New CLS_OperacionBAL().GetOperacion(Serie, Rows.Where(Function(r) r("Referencia").ToString().StartsWith("Grupo")).Max(Function(r) CInt(r("NUM_DOC"))))
                    ' Each source contributes its lines in order, each prefixed with its reference
                    ' and " - ".
                    Assert.Equal({"R1 - Hospedaje", "R1 - Desayuno", "R2 - Hospedaje", "R2 - Desayuno"}, Group.Detalle.Select(Function(d) d.Descripcion.Trim()).ToArray())
                    ' Worked: each pre-invoice totals 150.8 and carries 3.9 of ISH; 2 × 150.8 + 2
                    ' × 3.9 = 301.6 + 7.8 = 309.4.
                    Assert.Equal(309.4D, CDec(Group.TotalImporte))
                End Using
            End Sub)
    End Sub

    ''' <summary>Relacionar Anticipos: two checked pre-invoices are not related; for one, the dialog lists the guest's stamped advances, and the checked pre-invoice is related (07) to the two chosen with the amount applied from each; its CFDI, once generated, relates their UUIDs.</summary>
    <Fact>
    Public Sub CheckedPreInvoiceIsRelatedToTwoAdvances()
        WithPreInvoices("PFI",
            Sub(Serie)
                ' The ANTICIPOS type is looked up with FirstOrDefault and created only when
                ' missing, so reruns reuse it.
                Dim Tipo As CLS_TipoComprobanteInfo = New CLS_TipoComprobanteBAL().GetTiposComprobante().FirstOrDefault(Function(t) t.Descripcion = "ANTICIPOS")
                If Tipo Is Nothing Then
                    Tipo = New CLS_TipoComprobanteInfo With {.Descripcion = "ANTICIPOS", .TipoCfd = TypeCFD.Ingreso, .TipoOperacion = TipoOperacion.Anticipo, .CFDDirection = CLS_ComprobanteInfo.eCFDDirection.Emitido}
                    Call New DataLayer.CLS_TipoComprobanteDAO().Save(Tipo)
                End If
                Dim Anticipos As CLS_SerieInfo = FC210010Tests.OperationsSerie("PFAN", Tipo.Id)
                ' The advances are generated with their own series assigned to the user, inside
                ' the scope of the invoices' series.
                xFEC501010Tests.WithSerieOfUser("PFAN",
                    Sub()
                        Dim UUIDs As New List(Of String)
                        ' Each advance is stamped through the same screen and its UUID is kept;
                        ' these are the UUIDs the dialog must list and the final XML must relate.
                        For Each Advance As Integer In {PreInvoice(Anticipos, ""), PreInvoice(Anticipos, "")}
                            Assert.Contains("CFDs generados correctamente", Generate(Function() FacturakStart.OpenScreen("xFEC500210"), "PFAN", Advance))
                            UUIDs.Add(New CLS_OperacionBAL().GetOperacion(Anticipos, Advance).UUID)
                        Next
                        ' Other exists only to draw the refusal when two are checked.
                        Dim Folio As Integer = PreInvoice(Serie, ""), Other As Integer = PreInvoice(Serie, "")
                        ' Related makes the callback act once; Failure carries any exception out
                        ' of the timer tick to an assertion on the test's path.
                        Dim Related As Boolean
                        Dim Failure As String = ""
                        Dim Relate As Action(Of Form) = Sub(Box)
                                                            ' The callback returns until the dialog's grid has a
                                                            ' data source, and after its first full run.
                                                            If Related OrElse CType(xFoliosTests.Part(Box, "GridControl1"), DevExpress.XtraGrid.GridControl).DataSource Is Nothing Then Return
                                                            Related = True
                                                            Try
                                                            CType(xFoliosTests.Part(Box, "checkEditActive"), DevExpress.XtraEditors.LookUpEdit).EditValue = "07"
                                                            Dim Advances = CType(CType(xFoliosTests.Part(Box, "GridControl1"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
                                                            Dim Selection = CType(Box.GetType().GetField("gridCheck", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Box), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                                                            ' Rows are matched by their "Proveedor" column
                                                            ' holding one of the two UUIDs; each gets 50 to
                                                            ' apply and is checked by its index in the table.
                                                            For Each Row As DataRow In Advances.Rows.Cast(Of DataRow)().Where(Function(r) UUIDs.Contains(r("Proveedor").ToString()))
                                                                Row("A Capitalizar") = 50
                                                                Selection.SelectRow(Advances.Rows.IndexOf(Row), True)
                                                            Next
                                                            ' After VerDocumento the dialog is closed if it is
                                                            ' still visible, so the click that opened it can
                                                            ' return.
                                                            CType(xFoliosTests.Part(Box, "BarButtonItem_VerDocumento"), DevExpress.XtraBars.BarItem).PerformClick()
                                                            If Box.Visible Then Box.Close()
                                                            Catch ex As Exception
                                                                Failure = ex.ToString()
                                                            End Try
                                                        End Sub
                        ' A Windows Forms timer ticks on the UI thread, also while a modal dialog
                        ' runs its message loop, so every 100 ms it can reach the dialog while the
                        ' ribbon click is still waiting.
                        Using Screen As Form = FacturakStart.OpenScreen("xFEC500210"), Answers As New xFoliosTests.Answers, Picker As New Timer With {.Interval = 100, .Enabled = True}
                            ' Each tick hands every open xFEC590110 form to Relate.
                            AddHandler Picker.Tick, Sub() Application.OpenForms.OfType(Of xFEC590110)().ToList().ForEach(Relate)
                            Screen.Show()
                            Application.DoEvents()
                            Check(Screen, "PFI", Other, True)
                            Check(Screen, "PFI", Folio, True)
                            CType(xFoliosTests.Part(Screen, "BarLargeButtonItem3"), DevExpress.XtraBars.BarItem).PerformClick()
                            ' Two checked pre-invoices are refused with a message.
                            Assert.StartsWith("Se ha seleccionado más de una Pre-Factura para Relacionar Documentos", Answers.Texts.Single())
                            Check(Screen, "PFI", Folio, True)
                            CType(xFoliosTests.Part(Screen, "BarLargeButtonItem3"), DevExpress.XtraBars.BarItem).PerformClick()
                            ' Failure must be empty; otherwise its text shows the exception raised
                            ' inside the dialog.
                            Assert.True(Failure = "", Failure)
                            Assert.Equal("Almacena la operación Id de Prefactura " & Folio, Answers.Texts.Last())
                        End Using
                        ' The generation runs after the relation, so the CFDI it produces carries
                        ' the related UUIDs.
                        Assert.Contains("CFDs generados correctamente", Generate(Function() FacturakStart.OpenScreen("xFEC500210"), "PFI", Folio))
                        ' The comprobante is read by the UUID saved on the operation.
                        Dim Xml As String = New CLS_ComprobanteBAL().GetComprobante(New CLS_OperacionBAL().GetOperacion(Serie, Folio).UUID).CFDXML
                        Assert.Contains("<cfdi:CfdiRelacionados TipoRelacion=""07""", Xml)
                        ' Every advance UUID must appear as a related CFDI in the XML.
                        Assert.All(UUIDs, Sub(u) Assert.Contains(String.Format("<cfdi:CfdiRelacionado UUID=""{0}""", u), Xml))
                    End Sub)
            End Sub)
    End Sub

    ''' <summary>Deleting a pre-invoice releases the row of its book linked to it (ExtraNumerico7) that has no control number, and the pre-invoice leaves the list with no other message.</summary>
    <Fact>
    Public Sub DeletedPreInvoiceReleasesItsLinkedRowWithNoControlNumber()
        WithPreInvoices("PFL",
            Sub(Serie)
                Dim Folio As Integer = PreInvoice(Serie, "")
                ' The linked row is already generated, points at Folio through ExtraNumerico7 and
                ' has no NoControl.
                Dim Linked As Integer = Functions.InsertinBook(Serie.BookId, New List(Of CLS_FieldValues) From {New CLS_FieldValues("RFC", "XAXX010101000"), New CLS_FieldValues("IsGenerated", 1), New CLS_FieldValues("ExtraNumerico7", Folio)}, Nothing)
                Using Screen As Form = FacturakStart.OpenScreen("xFEC500210"), Answers As New xFEC840011Tests.ScreenAnswers()
                    Screen.Show()
                    Application.DoEvents()
                    DeleteChecked(Screen, Answers, Function(r) CStr(r("Serie")) = "PFL" AndAlso CInt(r("NUM_DOC")) = Folio)
                End Using
                ' The linked row still exists after the delete; only its ExtraNumerico7 is reset
                ' to 0.
                Assert.Equal(0D, CDec(New CLS_BookDataset(Serie.BookId, "NUM_DOC = " & Linked).HeaderTable.Rows(0)("ExtraNumerico7")))
            End Sub)
    End Sub

    ''' <summary>The rows the screen lists.</summary>
    Private Shared Function Listed(ByVal Screen As Form) As List(Of DataRowView)
        ' DataSource is read anew on every call, so after a reload it returns the new rows; CType
        ' throws if it is not a DataView.
        Return CType(CType(xFoliosTests.Part(Screen, "GridControl1"), DevExpress.XtraGrid.GridControl).DataSource, DataView).Cast(Of DataRowView)().ToList()
    End Function

    ''' <summary>Checks or unchecks the listed pre-invoice of the series.</summary>
    Private Shared Sub Check(ByVal Screen As Form, ByVal Name As String, ByVal Folio As Integer, ByVal Value As Boolean)
        ' The private check-mark field is reached by reflection; Name is the series.
        Dim Selection = CType(Screen.GetType().GetField("TempGridCheckMarksSelection", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
        ' The row's position in the listed order is the index given to SelectRow.
        Selection.SelectRow(Listed(Screen).FindIndex(Function(r) CStr(r("Serie")) = Name AndAlso CInt(r("NUM_DOC")) = Folio), Value)
    End Sub

    ''' <summary>Sets values of the OnQ configuration's document.</summary>
    Private Shared Sub OnQValues(ByVal ParamArray Values() As CLS_FieldValues)
        ' The values are written to the document whose id GetDocumentId returns, in the book named
        ' by BookName, on the system connection.
        Functions.UpdateinBook(Interfaces.CLS_GalbedexOnQBAL.BookName, Values.ToList(), Nothing, New Interfaces.CLS_GalbedexOnQBAL().GetDocumentId(), LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString)
    End Sub

    ''' <summary>Opens the screen, checks a new pre-invoice of the series and presses its Generar Factura.</summary>
    Friend Shared Sub GeneratesCheckedPreInvoice(ByVal Name As String, ByVal Open As Func(Of Form))
        WithPreInvoices(Name,
            Sub(Serie)
                ' A unique address per run, so MailTo finds only the mail of this generation.
                Dim Address As String = Guid.NewGuid().ToString("N") & "@example.com"
                Dim Folio As Integer = PreInvoice(Serie, Address)
                Assert.Contains("CFDs generados correctamente", Generate(Open, Name, Folio))
                Dim Comprobante As CLS_ComprobanteInfo = New CLS_ComprobanteBAL().GetComprobante(Name, Folio)
                Assert.Equal(New CLS_Book().GetId("eFact_Cfds" & Today.ToString("yyyyMM")), Comprobante.ComprobanteBookId)
                Assert.Contains(String.Format("UUID=""{0}""", Comprobante.UUID), Comprobante.CFDXML)
                Dim Operacion As CLS_OperacionInfo = New CLS_OperacionBAL().GetOperacion(Serie, Folio)
                Assert.True(Operacion.IsGenerated)
                Assert.Equal(Comprobante.UUID, Operacion.UUID)
                ' Serie was read before the generation, so its NextFolio must have grown by one
                ' after one comprobante: 7 before gives 8 after.
                Assert.Equal(Serie.NextFolio + 1, New CLS_SerieBAL().GetSerie(Serie.Id).NextFolio)
                Assert.Single(xFEP150010Tests.MailTo(Address))
            End Sub)
    End Sub

    ''' <summary>Runs Action with the invoices' series Name assigned to the user, in the OnQ import mode with Name as its tickets series (or in the installation's import mode), and ready to stamp.</summary>
    Friend Shared Sub WithPreInvoices(ByVal Name As String, ByVal Action As Action(Of CLS_SerieInfo), Optional ByVal OnQ As Boolean = True, Optional ByVal Mode As Integer = 2)
        ' The same admin start as the tests, so the helper can run alone.
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Tipos As New CLS_TipoComprobanteBAL
        Tipos.VerifyDefaultCFDTypes()
        ' The FACTURAS series of the given name; Single throws if the type description is missing
        ' or duplicated.
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie(Name, Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS").Id)
        Call New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_ProductoBAL().SaveToFillCatalog({New With {.Clave = "HOSPEDAJE", .Descripcion = "Hospedaje"}})
        xFEC501010Tests.WithSerieOfUser(Name,
            Sub()
                ' With OnQ, WithOnQ is outermost and receives Name as its tickets series and Mode,
                ' then stamping, then Action; without it, Mode is not used.
                If OnQ Then xFEC500213Tests.WithOnQ(Sub() xFEC500010Tests.WithStamping(Sub() Action(Serie)), Name, Mode) Else xFEC500010Tests.WithStamping(Sub() Action(Serie))
            End Sub)
    End Sub

    ''' <summary>A new pre-invoice of the series: a guest of Pachuca mailed at Address, with two lines.</summary>
    Friend Shared Function PreInvoice(ByVal Serie As CLS_SerieInfo, ByVal Address As String, ByVal ParamArray Values() As CLS_FieldValues) As Integer
        ' Values come first in the list, then the fixed fields. Worked: Hospedaje 2 × 50 = 100 and
        ' Desayuno 1 × 30 = 30 give TOT_Importe 130; 16% of 130 is 20.8; 130 + 20.8 = 150.8.
        Return Functions.InsertinBook(Serie.BookId, New List(Of CLS_FieldValues)(Values).Concat({New CLS_FieldValues("RFC", "XAXX010101000"), New CLS_FieldValues("RazonSocial", "PUBLICO EN GENERAL"), New CLS_FieldValues("Email", Address),
                                      New CLS_FieldValues("CodigoPostal", "42501"), New CLS_FieldValues("Municipio", "Pachuca"), New CLS_FieldValues("Estado", "Hidalgo"),
                                      New CLS_FieldValues("IsGenerated", 0), New CLS_FieldValues("numIVA", 16), New CLS_FieldValues("FormadePago", "01"), New CLS_FieldValues("MetododePago", "PUE"),
                                      New CLS_FieldValues("TOT_Importe", 130), New CLS_FieldValues("IVACalculado", 20.8), New CLS_FieldValues("TotalaPagar", 150.8)}).ToList(),
                                      New List(Of List(Of CLS_FieldValues)) From {New List(Of CLS_FieldValues) From {New CLS_FieldValues("Cantidad", 2), New CLS_FieldValues("ValorUnitario", 50),
                                                                                                                     New CLS_FieldValues("Descripcion", "Hospedaje"), New CLS_FieldValues("Importe", 100), New CLS_FieldValues("IVA", 16)},
                                                                                  New List(Of CLS_FieldValues) From {New CLS_FieldValues("Cantidad", 1), New CLS_FieldValues("ValorUnitario", 30),
                                                                                                                     New CLS_FieldValues("Descripcion", "Desayuno"), New CLS_FieldValues("Importe", 30), New CLS_FieldValues("IVA", 16)}})
    End Function

    ''' <summary>Opens the screen, checks the pre-invoice and presses Generar Factura; the screen's messages. The pre-invoice has left the list.</summary>
    Friend Shared Function Generate(ByVal Open As Func(Of Form), ByVal Name As String, ByVal Folio As Integer) As List(Of String)
        ' Answers is created after the screen is built but before Show, so loading messages are
        ' caught.
        Using Screen As Form = Open(), Answers As New xFEC840011Tests.ScreenAnswers()
            Screen.Show()
            Application.DoEvents()
            ' Loading must raise no message before the generation.
            Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
            Dim Pending = CType(CType(xFoliosTests.Part(Screen, "GridControl1"), DevExpress.XtraGrid.GridControl).DataSource, DataView)
            Dim Selection = CType(Screen.GetType().GetField("TempGridCheckMarksSelection", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
            ' FindIndex gives the pre-invoice's position among the listed rows, the index checked.
            Selection.SelectRow(Pending.Cast(Of DataRowView)().ToList().FindIndex(Function(r) CStr(r("Serie")) = Name AndAlso CInt(r("NUM_DOC")) = Folio), True)
            CType(xFoliosTests.Part(Screen, "bbtnCFD"), DevExpress.XtraBars.BarItem).PerformClick()
            ' The DataSource is read again after the click, because the refreshed list may come as
            ' a new DataView.
            Pending = CType(CType(xFoliosTests.Part(Screen, "GridControl1"), DevExpress.XtraGrid.GridControl).DataSource, DataView)
            Assert.DoesNotContain(Pending.Cast(Of DataRowView)(), Function(r) CStr(r("Serie")) = Name AndAlso CInt(r("NUM_DOC")) = Folio)
            ' The texts are returned for callers to look for the success message.
            Return Answers.Texts
        End Using
    End Function

    ''' <summary>
    ''' Checks the pending pre-invoice Match of the screen's list, deletes it with the ribbon's button (its question
    ''' answered) and checks that it leaves the list.
    ''' </summary>
    Friend Shared Sub DeleteChecked(ByVal Screen As Form, ByVal Answers As xFEC840011Tests.ScreenAnswers, ByVal Match As Func(Of DataRowView, Boolean))
        ' The pending rows are read from the grid as the screen currently lists them.
        Dim Pending = CType(CType(xFoliosTests.Part(Screen, "GridControl1"), DevExpress.XtraGrid.GridControl).DataSource, DataView)
        Dim Row As Integer = Pending.Cast(Of DataRowView)().ToList().FindIndex(Function(r) Match(r))
        ' The pre-invoice must be listed before it is deleted.
        Assert.True(Row >= 0)
        Dim Selection = CType(Screen.GetType().GetField("TempGridCheckMarksSelection", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
        Selection.SelectRow(Row, True)
        CType(xFoliosTests.Part(Screen, "DeleteBarLargeButtonItem"), DevExpress.XtraBars.BarItem).PerformClick()
        ' The confirmation question must be the only message, answered by Answers; no error may
        ' follow the delete.
        Assert.Equal("¿Confirma que desea eliminar la pre-factura seleccionada?", String.Join("|", Answers.Texts))
        ' The DataSource is read again, since the delete reloads the list.
        Pending = CType(CType(xFoliosTests.Part(Screen, "GridControl1"), DevExpress.XtraGrid.GridControl).DataSource, DataView)
        Assert.DoesNotContain(Pending.Cast(Of DataRowView)(), Function(r) Match(r))
    End Sub

End Class
