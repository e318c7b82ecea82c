Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions

''' <summary>The related-document pickers (xFEC590010, xFEC590110, xFEC590111) over the SAT relation types, for a new operation of a series.</summary>
Public Class xFEC590110Tests

    ''' <summary>Signs in as the start does (with the SINF project given, if any), opens the screen of the code and gives it a series whose operations are of a new type of the given kind.</summary>
    Private Shared Function Picker(ByVal Code As String, ByVal Kind As TipoOperacion, ByVal Cfd As TypeCFD, Optional ByVal SinfProject As Integer = 0) As Form
        ' Start signs in as admin and is disposed at once, before OpenScreen is called.
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        ' Only a positive project overrides the configured one. A value of 0 keeps whatever
        ' gGeneralConfig already holds.
        If SinfProject > 0 Then gGeneralConfig.IdSINFProject = SinfProject
        ' Each call creates a new issued comprobante type with the given kind and CFD type. Its Id
        ' becomes the series' OperationType, so the screen sees an operation of exactly that kind.
        Dim tipo As New CLS_TipoComprobanteInfo With {.Descripcion = "Pruebas " & Kind.ToString(), .TipoCfd = Cfd, .TipoOperacion = Kind,
                                                      .CFDDirection = CLS_ComprobanteInfo.eCFDDirection.Emitido}
        Call New DataLayer.CLS_TipoComprobanteDAO().Save(tipo)
        Dim Screen As Form = FacturakStart.OpenScreen(Code)
        ' Screen is typed as Form, so SerieInfo is set by reflection. Every test here sets it
        ' before Show.
        Screen.GetType().GetProperty("SerieInfo").SetValue(Screen, New CLS_SerieInfo With {.Serie = "A", .OperationType = tipo.Id})
        Screen.Show()
        Return Screen
    End Function

    Private Shared Function Find(Of T As Control)(ByVal Screen As Form, ByVal Name As String) As T
        ' Controls.Find searches nested controls too. Single throws when the name matches no
        ' control or several, and the cast throws when the control is not a T.
        Return CType(Screen.Controls.Find(Name, True).Single(), T)
    End Function

    ''' <summary>xFEC590111, opened as the pending list opens it under its licences (the series of the checked operation and its number): the selector shows the operation's receiver and amount, and Relacionar saves it with no relations.</summary>
    <Fact>
    Public Sub RelatedUuidSelectorOpensOnTheOperationAndSavesIt()
        Dim Folio As Integer
        ' SentOperation returns the series of a sent credit-note operation and hands back its
        ' number through Folio.
        Dim Serie As CLS_SerieInfo = xFEC500110Tests.SentOperation("NOTAS DE CRÉDITO", Folio)
        ' The series is re-read by name and the folio becomes OperationId, which is how the
        ' pending list opens the selector.
        Using Answers As New xFoliosTests.Answers, Screen As New xFEC590111 With {.SerieInfo = New CLS_SerieBAL().GetSeriesBySerie(Serie.Serie), .OperationId = Folio}
            Screen.Show()
            Application.DoEvents()
            ' LabelControl6 holds the receiver's RFC and LabelControl7 the amount.
            Assert.Equal({"XAXX010101000", "116"}, {Find(Of Control)(Screen, "LabelControl6").Text, Find(Of Control)(Screen, "LabelControl7").Text})
            CType(xFoliosTests.Part(Screen, "BarButtonItem5"), DevExpress.XtraBars.BarItem).PerformClick()
            ' Exactly one message must appear: the success text naming the folio.
            Assert.Equal(String.Format("Se relacionó correctamente el comprobante {0}.", Folio), Answers.Texts.Single())
        End Using
    End Sub

    ''' <summary>The advances picker offers every relation type and shows the description of the chosen one.</summary>
    <Fact>
    Public Sub AdvancesPickerShowsTheDescriptionOfTheChosenRelation()
        Using Screen As Form = Picker("xFEC590110", TipoOperacion.Factura, TypeCFD.Ingreso)
            Dim Relacion = Find(Of DevExpress.XtraEditors.LookUpEdit)(Screen, "checkEditActive")
            ' Seven relation types are offered. Choosing 07 must put its description in TextEdit9.
            Assert.Equal(7, CType(Relacion.Properties.DataSource, DataTable).Rows.Count)
            Relacion.EditValue = "07"
            Assert.Equal("CFDI por aplicación de anticipo", Find(Of Control)(Screen, "TextEdit9").Text)
        End Using
    End Sub

    ''' <summary>An income operation is offered relation 03 only, with its description in the notes; the screen's pending operations load with its fields.</summary>
    <Fact>
    Public Sub RelatedDocumentsOfAnIncomeOperationOfferTheReturnRelation()
        Using Answers As New xFoliosTests.Answers
            FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
            Dim Tipos As New CLS_TipoComprobanteBAL
            Tipos.VerifyDefaultCFDTypes()
            ' Single needs exactly one type described as FACTURAS. A REL series of that type
            ' exists before the picker opens.
            FC210010Tests.OperationsSerie("REL", Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS").Id)
            ' The picker is opened for an income kind with SINF project 1.
            Using Screen As Form = Picker("xFEC590010", TipoOperacion.Ingreso, TypeCFD.Ingreso, 1)
                Dim Relacion = Find(Of DevExpress.XtraEditors.LookUpEdit)(Screen, "lpeTipoRelacion")
                ' 03 must be the data source's only row, and it must also be the preselected
                ' value.
                Assert.Equal({"03"}, CType(Relacion.Properties.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) r("CFDI_ID").ToString()).ToArray())
                Assert.Equal("03", Relacion.EditValue)
                Assert.StartsWith("Devolución", Find(Of Control)(Screen, "txtNotes").Text)
            End Using
            ' Its fields (LibroId, r5.rfc, co.Saldo…) name columns the operations' books don't have: they load empty.
            Assert.DoesNotContain(Answers.Texts, Function(t) t.Contains("Unknown column 'LibroId'"))
        End Using
    End Sub

    ''' <summary>Without a SINF project chosen: a credit note relates two stamped invoices typed by series and folio (a folio not issued is reported); the list shows their series, folio and UUID, and Generar saves a pre-invoice of the note's series relating both UUIDs for their total.</summary>
    <Fact>
    Public Sub CreditNoteRelatesTwoStampedInvoices()
        WithTwoStampedInvoices(
            Sub(Name, Issued)
                ' The credit-note series PFNN is the one the new pre-invoice belongs to.
                Dim Notas As CLS_SerieInfo = FC210010Tests.OperationsSerie("PFNN", New CLS_TipoComprobanteBAL().GetTiposComprobante().Single(Function(t) t.Descripcion = "NOTAS DE CRÉDITO").Id)
                ' The SINF project is saved here and restored after the screen closes. It is set
                ' to 0 only after OpenScreen and before Show.
                Dim Sinf As Integer = gGeneralConfig.IdSINFProject
                Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("xFEC590010")
                    gGeneralConfig.IdSINFProject = 0
                    Screen.GetType().GetProperty("SerieInfo").SetValue(Screen, Notas)
                    Screen.Show()
                    Application.DoEvents()
                    ' A folio 999999 of the new series is typed first. It is not issued, so it
                    ' only yields a message; the two stamped invoices follow.
                    TypeInvoices(Screen, {Tuple.Create(Name, "999999")}.Concat(Issued.Select(Function(c) Tuple.Create(c.FolioSeries, c.FolioNumber))))
                    ' Paridad reads 1, the value TypeInvoices types once the first document
                    ' empties it.
                    Assert.Equal("1", Find(Of Control)(Screen, "txtParidad").Text)
                    Assert.Equal(String.Format("No se encontró el comprobante con serie {0} y folio 999999.", Name), Answers.Texts(0))
                    ' The list is cleared so the check after Generar sees only Generar's messages.
                    Answers.Texts.Clear()
                    Dim View = CType(Find(Of DevExpress.XtraGrid.GridControl)(Screen, "gridOperations").MainView, DevExpress.XtraGrid.Views.Grid.GridView)
                    ' For each row, FolioCFDI, Serie and Folio concatenated must equal the series,
                    ' folio and UUID of the matching invoice, in the order typed. The rejected
                    ' folio adds no row.
                    Assert.Equal(Issued.Select(Function(c) c.FolioSeries & c.FolioNumber & c.UUID), Enumerable.Range(0, View.DataRowCount).Select(Function(h) CStr(View.GetRowCellValue(h, "FolioCFDI")) & CStr(View.GetRowCellValue(h, "Serie")) & CStr(View.GetRowCellValue(h, "Folio"))))
                    Find(Of DevExpress.XtraEditors.CheckEdit)(Screen, "ckSumar").Checked = True
                    CType(xFoliosTests.Part(Screen, "btnNewOperation"), DevExpress.XtraBars.BarItem).PerformClick()
                    ' IdPrefactura is read after Generar. The single message must name it.
                    Dim Id As Integer = CInt(Screen.GetType().GetProperty("IdPrefactura").GetValue(Screen))
                    Assert.Equal(String.Format("El proceso ha creado la pre-fatura {0} , para que se genere el C.F.D, debe ser autorizar en el administrador de pre-factura.", Id), String.Join("|", Answers.Texts))
                    Dim Nota As CLS_OperacionInfo = New CLS_OperacionBAL().GetOperacion(Notas, Id)
                    ' The saved note relates both UUIDs, joined by "|" in issue order.
                    Assert.Equal(String.Join("|", Issued.Select(Function(c) c.UUID)), Nota.UUIDCFDIRelacionado)
                    Assert.Equal(260D, Nota.Subtotal)
                    ' The note's total is its subtotal plus its VAT.
                    Assert.Equal(Nota.Subtotal + Nota.TotalIva, Nota.TotalImporte)
                End Using
                ' The SINF project captured before the screen opened is put back.
                gGeneralConfig.IdSINFProject = Sinf
            End Sub)
    End Sub

    ''' <summary>Two invoices of a new pre-invoice series (its name and the invoices handed to Body), stamped for the customer XIA190128J61, who has an account, with a branch to issue from.</summary>
    Private Shared Sub WithTwoStampedInvoices(ByVal Body As Action(Of String, List(Of CLS_ComprobanteInfo)))
        ' A four-character suffix keeps the series name new on each run: NI followed by the first
        ' four hex digits of a GUID, upper-cased.
        Dim Name As String = "NI" & Guid.NewGuid().ToString("N").Substring(0, 4).ToUpper()
        ' WithPreInvoices provides the series, and all of the work runs inside its callback.
        xFEC500210Tests.WithPreInvoices(Name,
            Sub(Serie)
                Dim Clientes As New CLS_ClienteBAL
                ' The customer is saved only when no customer with that RFC exists, so repeated
                ' runs add no duplicates.
                If Clientes.FindBy(New CLS_ClienteInfo With {.Rfc = "XIA190128J61"}).Count = 0 Then
                    Clientes.Save(New CLS_ClienteInfo With {.Rfc = "XIA190128J61", .RazonSocial = "XENON INDUSTRIAL ARTICLES", .RegimenFiscalReceptor = "601", .CodigoPostal = "76343", .CveCtaContable = "1105-001"})
                End If
                ' A Matriz branch is inserted only when there are no branches at all.
                If New CLS_SucursalDAO().GetSucursales().Count = 0 Then Functions.InsertinBook("eFact_Sucursales", New List(Of CLS_FieldValues) From {New CLS_FieldValues("Nombre", "Matriz"), New CLS_FieldValues("Rfc", "EKU9003173C9")}, Nothing)
                Dim Issued As New List(Of CLS_ComprobanteInfo)
                ' Two pre-invoices of the series are created. Each folio is then pointed at the
                ' customer and generated.
                For Each Folio In {xFEC500210Tests.PreInvoice(Serie, ""), xFEC500210Tests.PreInvoice(Serie, "")}
                    ' The RFC and RazonSocial of the pre-invoice row in the series' book are set
                    ' to the customer's before generation.
                    Functions.UpdateinBook(Serie.BookId, New List(Of CLS_FieldValues) From {New CLS_FieldValues("RFC", "XIA190128J61"), New CLS_FieldValues("RazonSocial", "XENON INDUSTRIAL ARTICLES")}, Nothing, Folio, LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString)
                    ' Generate opens xFEC500210 through the given factory, and its result must
                    ' report success.
                    Assert.Contains("CFDs generados correctamente", xFEC500210Tests.Generate(Function() FacturakStart.OpenScreen("xFEC500210"), Name, Folio))
                    ' The stamped comprobante is looked up by the UUID its operation received.
                    Issued.Add(New CLS_ComprobanteBAL().GetComprobante(New CLS_OperacionBAL().GetOperacion(Serie, Folio).UUID))
                Next
                Body(Name, Issued)
            End Sub)
    End Sub

    ''' <summary>Types each series and folio in xFEC590010 and adds it; the first document sets the currency and empties Paridad, which the user types once.</summary>
    Private Shared Sub TypeInvoices(ByVal Screen As Form, ByVal Typed As IEnumerable(Of Tuple(Of String, String)))
        For Each SerieFolio In Typed
            ' Each tuple holds the series first and the folio second. btnAdd either lists the
            ' document or shows a message.
            Find(Of Control)(Screen, "txtSerieDoc").Text = SerieFolio.Item1
            Find(Of Control)(Screen, "txtFolio").Text = SerieFolio.Item2
            CType(Find(Of Control)(Screen, "btnAdd"), Button).PerformClick()
            ' Paridad is typed only when it is empty. After the first document empties it, 1 is
            ' entered once and kept for the rest.
            If Find(Of Control)(Screen, "txtParidad").Text = "" Then Find(Of Control)(Screen, "txtParidad").Text = "1"
        Next
    End Sub

    ''' <summary>A transfer's advance relation (07) of two stamped invoices, with an amount typed for each and Sumar Totales, is generated; opened again, it is generated again.</summary>
    <Fact>
    Public Sub ReopenedAdvanceRelationIsGeneratedAgain()
        WithTwoStampedInvoices(
            Sub(Name, Issued)
                Dim Tipo As New CLS_TipoComprobanteInfo With {.Descripcion = "Pruebas Traslado", .TipoCfd = TypeCFD.Traslado, .TipoOperacion = TipoOperacion.Traslado, .CFDDirection = CLS_ComprobanteInfo.eCFDDirection.Emitido}
                Call New DataLayer.CLS_TipoComprobanteDAO().Save(Tipo)
                Dim Traslados As CLS_SerieInfo = FC210010Tests.OperationsSerie("PFTR", Tipo.Id)
                ' Id starts at 0 for a new operation. After the first pass it holds the
                ' pre-invoice id, so the second pass reopens that pre-invoice.
                Dim Sinf As Integer = gGeneralConfig.IdSINFProject, Id As Double = 0
                ' The first pass types the invoices and their amounts. The reopened pass only
                ' checks Sumar and generates.
                For Each Reopened In {False, True}
                    Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("xFEC590010")
                        gGeneralConfig.IdSINFProject = 0
                        Screen.GetType().GetProperty("SerieInfo").SetValue(Screen, Traslados)
                        ' OperationId is set from a Double, the type Id is read back as below.
                        Screen.GetType().GetProperty("OperationId").SetValue(Screen, Id)
                        Screen.Show()
                        Application.DoEvents()
                        If Not Reopened Then
                            TypeInvoices(Screen, Issued.Select(Function(c) Tuple.Create(c.FolioSeries, c.FolioNumber)))
                            Dim View = CType(Find(Of DevExpress.XtraGrid.GridControl)(Screen, "gridOperations").MainView, DevExpress.XtraGrid.Views.Grid.GridView)
                            For h = 0 To View.DataRowCount - 1
                                ' Each listed invoice gets an AplicarPago of 10.
                                View.SetRowCellValue(h, "AplicarPago", 10D)
                            Next
                        End If
                        ' Messages from typing are cleared, so only Generar's message is compared.
                        Answers.Texts.Clear()
                        Find(Of DevExpress.XtraEditors.CheckEdit)(Screen, "ckSumar").Checked = True
                        CType(xFoliosTests.Part(Screen, "btnNewOperation"), DevExpress.XtraBars.BarItem).PerformClick()
                        ' This id is named in each pass's message and is the one reopened by the
                        ' second pass.
                        Id = CDbl(Screen.GetType().GetProperty("IdPrefactura").GetValue(Screen))
                        Assert.Equal(String.Format("El proceso ha creado la pre-fatura {0} , para que se genere el C.F.D, debe ser autorizar en el administrador de pre-factura.", Id), String.Join("|", Answers.Texts))
                    End Using
                Next
                ' The SINF project saved before the loop is restored.
                gGeneralConfig.IdSINFProject = Sinf
            End Sub)
    End Sub

    ''' <summary>Each invoice typed is listed with the balance of its own series and folio: two invoices of folio 1 in two series, each posted to the customer's account, show each its own total.</summary>
    <Fact>
    Public Sub TypedInvoicesShowTheBalanceOfTheirOwnSeries()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        ' Two new series names with random suffixes, so each series holds its own folio 1.
        Dim Names = {"SA", "SB"}.Select(Function(n) n & Guid.NewGuid().ToString("N").Substring(0, 4).ToUpper()).ToArray()
        Dim Facturas As Integer = New CLS_TipoComprobanteBAL().GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS").Id
        Dim Clientes As New CLS_ClienteBAL
        If Clientes.FindBy(New CLS_ClienteInfo With {.Rfc = "XIA190128J61"}).Count = 0 Then
            Clientes.Save(New CLS_ClienteInfo With {.Rfc = "XIA190128J61", .RazonSocial = "XENON INDUSTRIAL ARTICLES", .RegimenFiscalReceptor = "601", .CodigoPostal = "76343", .CveCtaContable = "1105-001"})
        End If
        ' The general configuration row NUM_DOC = 1, carrying the VAT account, is inserted only
        ' when it is missing.
        If New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset("eConfigGral", "NUM_DOC = 1").HeaderTable.Rows.Count = 0 Then Functions.InsertinBook("eConfigGral", New List(Of CLS_FieldValues) From {New CLS_FieldValues("CveCtaIva16", "2101-016")}, Nothing)
        ' The SERVICIO product with its account is inserted only when it is missing. The invoice
        ' lines use its code.
        If New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_ProductoBAL().GetProductoByClaveIdentificacion("SERVICIO") Is Nothing Then Functions.InsertinBook("eProduct", New List(Of CLS_FieldValues) From {New CLS_FieldValues("Code", "SERVICIO"), New CLS_FieldValues("Clave", "SERVICIO"), New CLS_FieldValues("CveCtaContable", "4101-001")}, Nothing)
        If New CLS_SucursalDAO().GetSucursales().Count = 0 Then Functions.InsertinBook("eFact_Sucursales", New List(Of CLS_FieldValues) From {New CLS_FieldValues("Nombre", "Matriz"), New CLS_FieldValues("Rfc", "EKU9003173C9")}, Nothing)
        ' Invoice i has quantity i at 100 each. For i = 1 that is 100 + 16 VAT = 116, and for i =
        ' 2 it is 200 + 32 = 232: the balances asserted below.
        For i = 1 To 2
            ' OperationsSerie creates each series, and one header row with one detail line is
            ' inserted into its book.
            Functions.InsertinBook(FC210010Tests.OperationsSerie(Names(i - 1), Facturas).BookId, New List(Of CLS_FieldValues) From {New CLS_FieldValues("RFC", "XIA190128J61"), New CLS_FieldValues("RazonSocial", "XENON INDUSTRIAL ARTICLES"),
                New CLS_FieldValues("IsGenerated", 0), New CLS_FieldValues("numIVA", 16), New CLS_FieldValues("FormadePago", "99"), New CLS_FieldValues("MetododePago", "PPD"), New CLS_FieldValues("TotalaPagar", 116 * i), New CLS_FieldValues("IVACalculado", 16 * i)},
                New List(Of List(Of CLS_FieldValues)) From {New List(Of CLS_FieldValues) From {New CLS_FieldValues("Cantidad", i), New CLS_FieldValues("ValorUnitario", 100), New CLS_FieldValues("Importe", 100 * i),
                New CLS_FieldValues("Descripcion", "Servicio"), New CLS_FieldValues("Codigo", "SERVICIO"), New CLS_FieldValues("IVA", 16)}})
        Next
        Dim Sinf As Integer = gGeneralConfig.IdSINFProject
        ' The body runs inside WithSerieOfUser for both series, nested, and then inside
        ' WithStamping.
        xFEC501010Tests.WithSerieOfUser(Names(0), Sub() xFEC501010Tests.WithSerieOfUser(Names(1), Sub() xFEC500010Tests.WithStamping(
            Sub()
                For Each Name In Names
                    ' Folio 1 of each series is stamped on screen and then posted with
                    ' ContabilizaFactura under FC.
                    xFEC540011Tests.StampOnScreen(Name, New List(Of Integer) From {1})
                    Call New Procesos.CLS_ContabilizaBAL().ContabilizaFactura("FC", New Procesos.CLS_ContabilizaBAL().ObtenInfoFACTURA(Name, 1))
                Next
                Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("xFEC590010")
                    gGeneralConfig.IdSINFProject = 0
                    Screen.GetType().GetProperty("SerieInfo").SetValue(Screen, FC210010Tests.OperationsSerie("PFNN", New CLS_TipoComprobanteBAL().GetTiposComprobante().Single(Function(t) t.Descripcion = "NOTAS DE CRÉDITO").Id))
                    Screen.Show()
                    Application.DoEvents()
                    For Each Name In Names
                        ' The same folio 1 is typed for both series, so each balance can only come
                        ' from the series it was typed with.
                        Find(Of Control)(Screen, "txtSerieDoc").Text = Name
                        Find(Of Control)(Screen, "txtFolio").Text = "1"
                        CType(Find(Of Control)(Screen, "btnAdd"), Button).PerformClick()
                    Next
                    Dim View = CType(Find(Of DevExpress.XtraGrid.GridControl)(Screen, "gridOperations").MainView, DevExpress.XtraGrid.Views.Grid.GridView)
                    ' There must be two rows. If not, the messages shown explain why.
                    Assert.True(View.DataRowCount = 2, String.Join("|", Answers.Texts))
                    ' The balances are 116 and 232, in the order the series were typed.
                    Assert.Equal({116D, 232D}, Enumerable.Range(0, 2).Select(Function(h) CDec(View.GetRowCellValue(h, "Saldo"))))
                End Using
                gGeneralConfig.IdSINFProject = Sinf
            End Sub)))
    End Sub

End Class
