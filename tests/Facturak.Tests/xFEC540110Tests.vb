Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.ModEnums
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions

''' <summary>The retentions and CFD reports screen (xFEC540110): the comprobantes issued in a month.</summary>
Public Class xFEC540110Tests

    ''' <summary>A control of the screen's designer, which gives it no public name.</summary>
    Private Shared Function Member(ByVal Screen As Form, ByVal Name As String) As Object
        ' GetProperty returns Nothing when no non-public instance property has this name, so the
        ' GetValue call then throws. A renamed designer control therefore fails the test here.
        Return Screen.GetType().GetProperty(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Screen)
    End Function

    ''' <summary>The consult button lists the month's comprobantes of the user's series in the designer's grid, under the names its actions read.</summary>
    <Fact>
    Public Sub TheConsultButtonListsTheComprobantesIssuedThatMonth()
        ' Runs the application's startup with the admin login and option 0, then disposes what it
        ' returns. Only the effects of that startup remain for the screen opened below.
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        ' A new upper-cased GUID gives a UUID that no earlier run has stored, so the row matched
        ' below can only be the one saved here.
        Dim Uuid As String = Guid.NewGuid().ToString().ToUpper()
        ' The comprobante is dated today so that it falls in the month chosen on the combo below.
        Call New CLS_ComprobanteBAL().Save(New CLS_ComprobanteInfo With {.FolioSeries = "RT", .FolioNumber = "9", .UUID = Uuid, .InvoiceDate = Today,
                                           .ReceptorRfc = "XAXX010101000", .ReceptorName = "PUBLICO EN GENERAL", .Total = 116, .Email = "cliente@example.com"})
        ' The screen and the consult run inside this callback, so they only see the RT series as
        ' the user's while the helper holds it.
        xFEC501010Tests.WithSerieOfUser("RT",
            Sub()
                ' Both objects are disposed at the end of the Using block, so the screen and the
                ' message capture don't outlive the test.
                Using Screen As Form = FacturakStart.OpenScreen("xFEC540110"), Answers As New xFEC840011Tests.ScreenAnswers()
                    Screen.Show()
                    ' The month is chosen by position, starting at zero. For example, in July
                    ' Today.Month is 7, so index 6 is selected.
                    CType(Member(Screen, "Lista_Meses"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = Today.Month - 1
                    ' PerformClick runs the button's Click handler synchronously, so the grid's
                    ' data source is filled before the next lines read it.
                    CType(Member(Screen, "Minetra_ButtonConsultar"), Button).PerformClick()
                    ' No message box may appear. Any shown texts are joined into the failure
                    ' message, for example "a|b" for two boxes.
                    Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
                    ' The grid's data source must be a DataTable, otherwise this cast throws.
                    Dim Comprobantes = CType(CType(Member(Screen, "BardeSinTEspacios1"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
                    ' The UUID and the series must match on the same row, under the prefixed
                    ' column names the grid's table uses.
                    Assert.Contains(Comprobantes.Rows.Cast(Of DataRow)(), Function(r) r("lectfiscal_UUID").ToString() = Uuid AndAlso r("ingresos_Serie").ToString() = "RT")
                    ' The table must belong to a DataSet that has a relation named
                    ' RecepcionDePagos. A table with no DataSet makes DataSet Nothing, and this
                    ' line throws.
                    Assert.NotNull(Comprobantes.DataSet.Relations("RecepcionDePagos"))
                End Using
            End Sub)
    End Sub

    ''' <summary>Copiar operación copies the operation of each ticked comprobante into its series' book as a new, unissued one.</summary>
    <Fact>
    Public Sub CopyMakesANewOperationOfEachTickedComprobante()
        ' Issued(0) picks the series whose book is watched. The count of two checked below
        ' requires both copies to land in that book.
        Dim Issued = xFEC510010Tests.FromOperations(xFEC540011Tests.IssueTwo())
        Dim Serie As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie(Issued(0).FolioSeries)
        ' This is a function rather than a list, so each call re-reads the book's positive
        ' document numbers.
        Dim Operations = Function() New CLS_BookDataset(Serie.BookId, "NUM_DOC > 0").HeaderTable.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("NUM_DOC"))).ToList()
        ' This snapshot is taken before the copy, so Except below leaves only the numbers the copy
        ' adds.
        Dim Before = Operations()
        Using Screen As Form = FacturakStart.OpenScreen("xFEC540110"), Answers As New xFEC840011Tests.ScreenAnswers()
            Screen.Show()
            CType(Member(Screen, "Lista_Meses"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = Today.Month - 1
            CType(Member(Screen, "Minetra_ButtonConsultar"), Button).PerformClick()
            ' Row positions come from the table's DefaultView. FindIndex returns -1 for a UUID the
            ' list doesn't show.
            Dim Rows = CType(CType(Member(Screen, "BardeSinTEspacios1"), DevExpress.XtraGrid.GridControl).DataSource, DataTable).DefaultView.Cast(Of DataRowView)().ToList()
            ' The check-mark selection is a non-public field, not a property, so it is read with
            ' GetField instead of Member.
            Dim Selection = CType(Screen.GetType().GetField("oCheckMarksSelection", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
            Issued.ForEach(Sub(c) Selection.SelectRow(Rows.FindIndex(Function(r) r("lectfiscal_UUID").ToString() = c.UUID), True))
            ' The action is found by its caption among the ribbon's items. Single throws if no
            ' item, or more than one, has that caption.
            CType(Member(Screen, "RibbonControl"), DevExpress.XtraBars.Ribbon.RibbonControl).Items.Cast(Of DevExpress.XtraBars.BarItem)().Single(Function(i) i.Caption = "Copiar operación").PerformClick()
            ' Single fails unless exactly one message was shown, and that message must contain
            ' "copiado".
            Assert.Contains("copiado", Answers.Texts.Single())
        End Using
        ' For example, Before {1,2,3} and an after-list of {1,2,3,4,5} leave the copies {4,5}.
        Dim Copies = Operations().Except(Before).ToList()
        Assert.Equal(2, Copies.Count)
        ' Each new document is loaded as an operation of the series and must not be marked as
        ' generated.
        Assert.All(Copies, Sub(c) Assert.False(New CLS_OperacionBAL().GetOperacion(Serie, c).IsGenerated))
    End Sub

    ''' <summary>The detail button shows the ticked comprobante of the list in the CFDI viewer.</summary>
    <Fact>
    Public Sub TheDetailButtonShowsTheTickedComprobante()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Uuid As String = Guid.NewGuid().ToString().ToUpper()
        ' The stored XML carries the same Serie and Folio as the record, RT and 10.
        Call New CLS_ComprobanteBAL().Save(New CLS_ComprobanteInfo With {.FolioSeries = "RT", .FolioNumber = "10", .UUID = Uuid, .InvoiceDate = Today, .Total = 116,
                                           .ReceptorRfc = "XAXX010101000", .CFDXML = "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/4"" Version=""4.0"" Serie=""RT"" Folio=""10"" />"})
        ' The forms passed to the answer callback are collected here so that the viewer opened by
        ' the detail button can be found.
        Dim Shown As New List(Of Form)
        xFEC501010Tests.WithSerieOfUser("RT",
            Sub()
                Using Screen As Form = FacturakStart.OpenScreen("xFEC540110"), Answers As New xFEC840011Tests.ScreenAnswers(AddressOf Shown.Add)
                    Screen.Show()
                    CType(Member(Screen, "Lista_Meses"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = Today.Month - 1
                    CType(Member(Screen, "Minetra_ButtonConsultar"), Button).PerformClick()
                    Dim Rows = CType(CType(Member(Screen, "BardeSinTEspacios1"), DevExpress.XtraGrid.GridControl).DataSource, DataTable).DefaultView
                    Dim Selection = CType(Screen.GetType().GetField("oCheckMarksSelection", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                    Selection.SelectRow(Rows.Cast(Of DataRowView)().ToList().FindIndex(Function(r) r("lectfiscal_UUID").ToString() = Uuid), True)
                    CType(Member(Screen, "ButtonDetalle"), DevExpress.XtraBars.BarItem).PerformClick()
                    ' OfType keeps only viewer forms, and Single requires exactly one of them.
                    Dim Viewer = Shown.OfType(Of xFEC750010)().Single()
                    ' The viewer's private field must hold the comprobante whose UUID was ticked.
                    Assert.Equal(Uuid, CType(GetType(xFEC750010).GetField("mComprobanteInfo", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Viewer), CLS_ComprobanteInfo).UUID)
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' With the cancellations posted automatically, the cancel button cancels the ticked invoice of the list at the PAC and posts its
    ''' cancellation in the ePoliza book, found by the folio of its operation: the charge to the customer reversed.
    ''' </summary>
    <Fact>
    Public Sub TheCancelButtonPostsTheCancellationOfTheTickedInvoice()
        ' "CAN" plus 9 upper-cased hex characters gives a 12-character RFC unique to this run. Its
        ' client account 1105-RFC then matches only this run's postings.
        Dim Rfc As String = "CAN" & Guid.NewGuid().ToString("N").Substring(0, 9).ToUpper()
        xFEC540011Tests.OnStamped(
            Sub(Issued)
                ' Document 1 of eConfigGral is inserted only when it is missing, so repeated runs
                ' don't add another one.
                If New CLS_BookDataset("eConfigGral", "NUM_DOC = 1").HeaderTable.Rows.Count = 0 Then Functions.InsertinBook("eConfigGral", New List(Of CLS_FieldValues) From {New CLS_FieldValues("CveCtaIva16", "2101-016")}, Nothing)
                ' This client account is the value the ePoliza lookup after the click filters on.
                Call New Client().Save(New CLS_ClientInfo With {.RFC = Rfc, .RazonSocial = "Cliente cancelado", .CveCtaContable = "1105-" & Rfc})
                ' The SERVICIO product is inserted only when no product has that key.
                If New CLS_ProductoBAL().GetProductoByClaveIdentificacion("SERVICIO") Is Nothing Then Functions.InsertinBook("eProduct", New List(Of CLS_FieldValues) From {New CLS_FieldValues("Code", "SERVICIO"), New CLS_FieldValues("Clave", "SERVICIO"), New CLS_FieldValues("CveCtaContable", "4101-001")}, Nothing)
                Dim Configuration As New CLS_GeneralConfigBAL
                Dim Config = Configuration.GetGeneralConfig()
                ' The three settings are captured before they are changed, so the Finally block
                ' can write them back.
                Dim Before = New With {Config.CFDVersion, Config.CxCContabilizaAutomatica, Config.idCxCProcesoDeContabilizacion}
                Config.CFDVersion = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.CFDI40
                Config.CxCContabilizaAutomatica = True
                Config.idCxCProcesoDeContabilizacion = 0
                Configuration.Save(Config)
                Dim Shown As New List(Of Form)
                ' The Finally block restores the configuration even when an assertion inside
                ' fails.
                Try
                    Using Screen As Form = FacturakStart.OpenScreen("xFEC540110"), Answers As New xFEC840011Tests.ScreenAnswers(AddressOf Shown.Add)
                        Screen.Show()
                        CType(Member(Screen, "Lista_Meses"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = Today.Month - 1
                        CType(Member(Screen, "Minetra_ButtonConsultar"), Button).PerformClick()
                        Dim Grid = CType(Member(Screen, "BardeSinTEspacios1"), DevExpress.XtraGrid.GridControl)
                        Dim Rows = CType(Grid.DataSource, DataTable).DefaultView
                        Dim Selection = CType(Screen.GetType().GetField("oCheckMarksSelection", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                        ' Only the first issued comprobante is ticked, so exactly one invoice is
                        ' cancelled.
                        Selection.SelectRow(Rows.Cast(Of DataRowView)().ToList().FindIndex(Function(r) r("lectfiscal_UUID").ToString() = Issued(0).UUID), True)
                        CType(Member(Screen, "ButtonCancelar"), DevExpress.XtraBars.BarItem).PerformClick()
                        ' The postings are read after the click, filtered by this run's client
                        ' account.
                        Dim Posted = New CLS_BookDataset("ePoliza", String.Format("CveCtaContable = '1105-{0}'", Rfc)).HeaderTable
                        ' Exactly one form must have been shown, and it must be an xFEC830010.
                        Assert.IsType(Of Forms.xFEC830010)(Shown.Single())
                        ' One posting row is expected. The captured texts become the failure
                        ' message if there isn't one.
                        Assert.True(Posted.Rows.Count = 1, String.Join("|", Answers.Texts))
                        ' The grid's data source is re-read after the cancel, and the row with
                        ' this UUID must have cancelado equal to 1.
                        Assert.Equal(1, CType(Grid.DataSource, DataTable).Select(String.Format("UUID = '{0}'", Issued(0).UUID)).Single()("cancelado"))
                        ' The four columns are trimmed, and numeric text is formatted with "0".
                        ' For example, "116.00" becomes "116", to match the total formatted the
                        ' same way. A charge of "0" with the total as credit is the reversal.
                        Assert.Equal({"CAN", Issued(0).FolioNumber, "0", CDec(Issued(0).Total).ToString("0")}, {"CveBusqueda1", "NumReferencia", "Cargo", "Credito"}.Select(Function(c) Posted.Rows(0)(c).ToString().Trim()).Select(Function(v) If(IsNumeric(v), CDec(v).ToString("0"), v)).ToArray())
                    End Using
                Finally
                    ' The configuration is loaded again rather than reused, so the three old
                    ' values are written onto the current settings.
                    Config = Configuration.GetGeneralConfig()
                    Config.CFDVersion = Before.CFDVersion
                    Config.CxCContabilizaAutomatica = Before.CxCContabilizaAutomatica
                    Config.idCxCProcesoDeContabilizacion = Before.idCxCProcesoDeContabilizacion
                    Configuration.Save(Config)
                End Try
                ' This runs after the restore and outside the screen. The status queried by
                ' emisor, receptor, total and UUID must read "Cancelado".
                Assert.Equal("Cancelado", CLS_ComprobanteBAL.GetCfdiStatus(Issued(0).EmisorRFC, Issued(0).ReceptorRfc, Issued(0).Total, Issued(0).UUID).Estado)
            End Sub, Rfc)
    End Sub

End Class
