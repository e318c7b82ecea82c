Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions

''' <summary>The sending of a CFDI to a special customer's receipt service (xFEP120010), on the receipt service stand-in.</summary>
Public Class xFEP120010Tests

    ''' <summary>A CFDI the service refuses (not stamped) keeps the service's reply as its constancy and stays not sent.</summary>
    <Fact>
    Public Sub RefusedCfdiKeepsTheReplyAndStaysNotSent()
        ' The start runs once as admin with -opcion:0 and its form is disposed at once, so the
        ' sign-in comes before any book below is created or read.
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Comprobantes As New CLS_ComprobanteBAL
        ' The book is created for Today.Year, the same year as the InvoiceDate given below, before
        ' anything is saved into it.
        Comprobantes.CreateComprobanteBook(Today.Year)
        ' The folio comes from Now.Ticks Mod 1000000, so it has at most six digits and varies
        ' between runs, and the UUID is a fresh uppercase GUID, so repeated runs do not reuse a
        ' record; the XML's Total matches .Total of 116.
        Dim Comprobante As New CLS_ComprobanteInfo With {.FolioSeries = "SOR", .FolioNumber = CStr(Now.Ticks Mod 1000000), .UUID = Guid.NewGuid().ToString().ToUpperInvariant(), .InvoiceDate = Today,
                                                         .CFDXML = "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/4"" Version=""4.0"" Total=""116.00""/>", .ReceptorRfc = "XAXX010101000", .Total = 116D}
        ' Saving comes before the screen because the screen works on this same object, and the Id
        ' and ComprobanteBookId that Save leaves on it are what the record is read back by after
        ' the screen closes.
        Comprobantes.Save(Comprobante)
        ' ScreenAnswers collects the texts of the messages raised while the screen is open, and
        ' Using disposes it together with the screen.
        Using Screen As New xFEP120010 With {.Comprobante = Comprobante}, Answers As New xFEC840011Tests.ScreenAnswers()
            Screen.Show()
            ' This comprobante was never stamped, so the service refuses it; Single below requires
            ' exactly one message and throws on none or several.
            CType(xFoliosTests.Part(Screen, "bbiValidar"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.Contains("no está timbrado", Answers.Texts.Single())
        End Using
        ' The record is read again from the book, so the assertions check what was stored rather
        ' than the object in memory.
        Dim Saved As CLS_ComprobanteInfo = Comprobantes.GetComprobante(New CLS_ComprobanteInfo With {.Id = Comprobante.Id, .ComprobanteBookId = Comprobante.ComprobanteBookId})
        Assert.False(Saved.IsSent)
        ' The reply is stored even on refusal: the refused reply contains Codigo_2, while the
        ' accepted replies in the next test contain Codigo_0.
        Assert.Contains("Codigo_2", Saved.ReceptorResponse)
    End Sub

    ''' <summary>
    ''' Two operations of a client with the Soriana addenda (a type the installation registers), stamped by the batch
    ''' stamping screen (xFEC500010), are sent with Enviar of the pending-to-send screen (xFEC510010) through the special
    ''' customer's sender, whose dialog, validated, gets the receipt service's acceptance: each comprobante is marked sent
    ''' with that constancy.
    ''' </summary>
    <Fact>
    Public Sub StampedComprobantesOfTheSpecialCustomerAreReceived()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Tipos As New CLS_TipoComprobanteBAL
        ' The default types must exist so that the search for the description FACTURAS finds
        ' exactly one type; Single throws otherwise.
        Tipos.VerifyDefaultCFDTypes()
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie("SRN", Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS").Id)
        ' The RFC is SOR, six zero-padded digits and AB1, so ticks ending in 42 give SOR000042AB1,
        ' a 12-character RFC that is new on each run, and the addenda row below applies to this
        ' client alone.
        Dim Rfc As String = "SOR" & (Now.Ticks Mod 1000000).ToString("000000") & "AB1"
        ' This inserts two operations with Cantidad 1 and 2 at a ValorUnitario of 50 with IVA 16;
        ' the values returned are the folios that are handed to stamping and to GetOperacion.
        Dim Folios = Enumerable.Range(1, 2).Select(Function(i) Functions.InsertinBook(Serie.BookId, New List(Of CLS_FieldValues) From {
            New CLS_FieldValues("RFC", Rfc), New CLS_FieldValues("RazonSocial", "TIENDAS SORIANA"), New CLS_FieldValues("CodigoPostal", "64000"), New CLS_FieldValues("IsGenerated", 0),
            New CLS_FieldValues("numIVA", 16), New CLS_FieldValues("FormadePago", "01"), New CLS_FieldValues("MetododePago", "PUE")},
            New List(Of List(Of CLS_FieldValues)) From {New List(Of CLS_FieldValues) From {New CLS_FieldValues("Cantidad", i), New CLS_FieldValues("ValorUnitario", 50),
                                                                                             New CLS_FieldValues("Descripcion", "Servicio"), New CLS_FieldValues("IVA", 16)}})).ToList()
        ' This ties the addenda type to this RFC only, with no detail rows.
        Functions.InsertinBook(CLS_AddendaBAL.BookName, New List(Of CLS_FieldValues) From {New CLS_FieldValues("Rfc", Rfc), New CLS_FieldValues("AddendaType", "Soriana")}, Nothing)
        Dim Texts As New List(Of String), Uuids As List(Of String) = Nothing
        ' Stamping and sending both run inside the two wrappers; Uuids stays Nothing until the
        ' inner body fills it.
        xFEC501010Tests.WithSerieOfUser("SRN",
            Sub()
                xFEC500010Tests.WithStamping(
                Sub()
                    xFEC540011Tests.StampOnScreen("SRN", Folios)
                    ' This reads one UUID per folio, in the order of Folios, once stamping has
                    ' finished.
                    Uuids = Folios.Select(Function(f) New CLS_OperacionBAL().GetOperacion(Serie, f).UUID).ToList()
                    ' Each sender's dialog is validated as the user does, its messages answered.
                    Dim Seen As New HashSet(Of Form)
                    ' The ticker starts before the screen so that it is already running when
                    ' Enviar opens modal dialogs.
                    Using Ticker As New Timer With {.Interval = 100, .Enabled = True}, Screen As Form = FacturakStart.OpenScreen("xFEC510010")
                        AddHandler Ticker.Tick, Sub()
                                                    ' Seen.Add returns False for a form handled on an
                                                    ' earlier tick, so each dialog is answered only
                                                    ' once; ToList takes a snapshot before any form is
                                                    ' acted on.
                                                    For Each Box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso Seen.Add(f)).ToList()
                                                        If Box.GetType().Name = "MessageBoxForm" Then
                                                            ' The text comes from the private field msgbox_text
                                                            ' through reflection, and the box is then answered
                                                            ' Yes.
                                                            Texts.Add(CStr(Box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Box)))
                                                            Box.DialogResult = DialogResult.Yes
                                                        Else
                                                            ' Any other modal form is the sender's dialog;
                                                            ' BeginInvoke queues the click on its bbiValidar
                                                            ' instead of running it inside the tick.
                                                            Box.BeginInvoke(Sub() CType(xFoliosTests.Part(Box, "bbiValidar"), DevExpress.XtraBars.BarItem).PerformClick())
                                                        End If
                                                    Next
                                                End Sub
                        Screen.Show()
                        ' Rows are taken in the order of the grid's DataView, so their indices are
                        ' the row numbers that SelectRow expects.
                        Dim Listed = CType(CType(Screen.Controls.Find("gcDatos", True).Single(), DevExpress.XtraGrid.GridControl).DataSource, DataView).Cast(Of DataRowView)().ToList()
                        Dim Selection = CType(Screen.GetType().GetField("MySelections", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                        ' FindIndex gives -1 for a UUID that is not listed.
                        Uuids.ForEach(Sub(u) Selection.SelectRow(Listed.FindIndex(Function(r) r("UUID").ToString() = u), True))
                        CType(xFoliosTests.Part(Screen, "bbiEnviarComprobante"), DevExpress.XtraBars.BarItem).PerformClick()
                    End Using
                End Sub)
            End Sub)
        ' One acceptance message is expected per comprobante, and the final summary must come
        ' last.
        Assert.Equal(2, Texts.Where(Function(t) t = "El CFDI se recepcionó satisfactoriamente.").Count())
        Assert.Equal("El comprobante ha sido enviado!", Texts.Last())
        For Each Uuid In Uuids
            Dim Sent As CLS_ComprobanteInfo = New CLS_ComprobanteBAL().GetComprobante(Uuid)
            Assert.True(Sent.IsSent)
            Assert.Contains("Codigo_0", Sent.ReceptorResponse)
        Next
    End Sub

End Class
