Imports System.Reflection
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions

''' <summary>The receipt editor (xFEC501011) as the drafts' Editar opens it for a series' book.</summary>
Public Class xFEC501011Tests

    ''' <summary>
    ''' Once the SAT's catalogues are downloaded, a new receipt starts with the payment method PPD; one of a branch and a customer picked by their keys, of 116 with VAT, is worked out as 100 plus 16 and
    ''' Facturar saves it to the series' book with those amounts and the customer as receiver, then generates its CFDI: stamped
    ''' by the PAC into the month's comprobante book, the receipt generated with its UUID.
    ''' </summary>
    <Fact>
    Public Sub ReceiptIsWorkedOutAndSavedToTheSeriesBook()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Sucursal As Integer = Functions.InsertinBook("eFact_Sucursales", New List(Of CLS_FieldValues) From {New CLS_FieldValues("Nombre", "Sucursal Recibos"), New CLS_FieldValues("Rfc", "EKU9003173C9")}, Nothing)
        Dim Clave As String = "R" & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
        Call New CLS_ClienteBAL().Save(New CLS_ClienteInfo With {.ClaveCliente = Clave, .Rfc = "XAXX010101000", .RazonSocial = "Cliente Recibo", .RegimenFiscalReceptor = "616", .UsoCFDI = "S01"})
        Dim Tipos As New CLS_TipoComprobanteBAL
        Tipos.VerifyDefaultCFDTypes()
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie("RCB", Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS").Id)

        Call New Business.CLS_CFDIMaster().DescargarCatalogosCfdi33(Nothing)
        xFEC500010Tests.WithStamping(
            Sub()
                Using Answers As New xFEC840011Tests.ScreenAnswers(), Screen As New xFEC501011 With {.BookId = Serie.BookId}
                    Screen.Show()
                    Application.DoEvents()
                    ' The payment method starts as PPD, a key of the payment methods' catalogue eFact_MetodoPago that the SAT catalogue download fills.
                    Assert.Equal("PPD", xFoliosTests.Part(Screen, "GetCFDIVentas0TextBox16").Text)
                    Pick(Screen, Sucursal, Clave)
                    Assert.Equal("Cliente Recibo", xFoliosTests.Part(Screen, "txtRazonSocial").Text)
                    xFoliosTests.Part(Screen, "txtFormaPago").Text = "01"
                    xFoliosTests.Part(Screen, "txtImporte").Text = "116"
                    xFoliosTests.Part(Screen, "btnCalcular").PerformClick()
                    Application.DoEvents()
                    Assert.Equal("", String.Join("|", Answers.Texts))
                    Assert.Equal({"100.00", "16.00", "116.00"}, {xFoliosTests.Part(Screen, "txtSubtotal").Text, xFoliosTests.Part(Screen, "txtIVA").Text, xFoliosTests.Part(Screen, "txtTotal").Text})
                    xFoliosTests.Part(Screen, "btnFacturar").PerformClick()
                    Application.DoEvents()
                    Dim Saved As CLS_OperacionInfo = New CLS_OperacionBAL().GetOperacion(Serie, CInt(GetType(xFEC501011).GetField("Numero", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Screen)))
                    Assert.Equal({100.0, 16.0, 116.0}, {CDbl(Saved.Subtotal), CDbl(Saved.TotalIva), CDbl(Saved.TotalImporte)})
                    Assert.Equal("XAXX010101000", Saved.Receptor.Rfc.Trim())
                    Assert.Equal("La factura se ha generado y timbrado exitosamente.", Answers.Texts.Single())
                    Assert.True(Saved.IsGenerated)
                    Dim Comprobante As CLS_ComprobanteInfo = New CLS_ComprobanteBAL().GetComprobante("RCB", Saved.Id)
                    Assert.Equal(New CLS_Book().GetId("eFact_Cfds" & Today.ToString("yyyyMM")), Comprobante.ComprobanteBookId)
                    Assert.Equal(Comprobante.UUID, Saved.UUID)
                    Assert.Contains(String.Format("UUID=""{0}""", Comprobante.UUID), Comprobante.CFDXML)
                    Assert.Equal(116D, CDec(Comprobante.Total))
                End Using
            End Sub)
    End Sub

    ''' <summary>The second credit note of 116 of a series opened as the pending list's Editar opens it, with 69.60 typed and worked out with VAT, is saved and stamped with its line rewritten: 60 plus 9.60.</summary>
    <Fact>
    Public Sub EditedCreditNoteIsStampedWithTheAmountTyped()
        Dim Primera As Integer
        Dim Serie As CLS_SerieInfo = xFEC500110Tests.SentOperation("NOTAS DE CRÉDITO", Primera)
        ' The second credit note of the series is the one edited.
        Dim Nota As CLS_OperacionInfo = New CLS_OperacionBAL().GetOperacion(Serie, Primera)
        Nota.Id = 0
        Dim Folio As Integer = New CLS_OperacionBAL().Save(Serie, Nota)
        Dim Clave As String = "N" & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
        Call New CLS_ClienteBAL().Save(New CLS_ClienteInfo With {.ClaveCliente = Clave, .Rfc = "XAXX010101000", .RazonSocial = "Cliente Nota", .RegimenFiscalReceptor = "616", .UsoCFDI = "S01"})
        xFEC500010Tests.WithStamping(
            Sub()
                Using Answers As New xFEC840011Tests.ScreenAnswers(), Screen As New xFEC501011 With {.BookId = Serie.BookId, .OnlyOneDocument = True, .DocumentNumber = Folio}
                    Screen.Show()
                    Application.DoEvents()
                    Pick(Screen, Functions.InsertinBook("eFact_Sucursales", New List(Of CLS_FieldValues) From {New CLS_FieldValues("Nombre", "Sucursal Notas"), New CLS_FieldValues("Rfc", "EKU9003173C9")}, Nothing), Clave)
                    xFoliosTests.Part(Screen, "txtMonedaPago").Text = "MXN"
                    xFoliosTests.Part(Screen, "txtFormaPago").Text = "01"
                    xFoliosTests.Part(Screen, "txtImporte").Text = "69.60"
                    CType(xFoliosTests.Part(Screen, "chkTasaIva"), DevExpress.XtraEditors.CheckEdit).Checked = True
                    xFoliosTests.Part(Screen, "btnCalcular").PerformClick()
                    Application.DoEvents()
                    Assert.Equal({"60.00", "9.60", "69.60"}, {xFoliosTests.Part(Screen, "txtSubtotal").Text, xFoliosTests.Part(Screen, "txtIVA").Text, xFoliosTests.Part(Screen, "txtTotal").Text})
                    xFoliosTests.Part(Screen, "btnFacturar").PerformClick()
                    Application.DoEvents()
                    Assert.Equal("La factura se ha generado y timbrado exitosamente.", Answers.Texts.Single())
                End Using
                Assert.Equal(60D, New CLS_OperacionBAL().GetOperacion(Serie, Folio).Detalle.Single().Importe)
                Dim Comprobante As CLS_ComprobanteInfo = New CLS_ComprobanteBAL().GetComprobante(Serie.Serie, Folio)
                Assert.Contains("Importe=""60.00""", Comprobante.CFDXML)
                Assert.Equal(69.6D, CDec(Comprobante.Total))
            End Sub)
    End Sub

    ''' <summary>Picks the branch and the customer by their keys, as leaving their editors does.</summary>
    Private Shared Sub Pick(ByVal Screen As xFEC501011, ByVal Sucursal As Integer, ByVal Clave As String)
        Dim Leave As MethodInfo = GetType(xFEC501011).GetMethod("c_txtReciboSerieId_Leave", BindingFlags.NonPublic Or BindingFlags.Instance)
        For Each Picked In {New With {.Editor = CType(GetType(xFEC501011).GetField("cmbSerie", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Screen), Control), .Value = CStr(Sucursal)},
                          New With {.Editor = CType(xFoliosTests.Part(Screen, "cmbCliente"), Control), .Value = Clave}}
            Dim Editor As Control = Picked.Editor
            Editor.Text = Picked.Value
            Leave.Invoke(Screen, {Editor, EventArgs.Empty})
        Next
    End Sub

End Class
