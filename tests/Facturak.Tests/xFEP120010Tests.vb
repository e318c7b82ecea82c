Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The sending of a CFDI to a special customer's receipt service (xFEP120010), on the receipt service stand-in.</summary>
Public Class xFEP120010Tests

    ''' <summary>F35: a CFDI the service refuses (not stamped) keeps the service's reply as its constancy and stays not sent.</summary>
    <Fact>
    Public Sub RefusedCfdiKeepsTheReplyAndStaysNotSent()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Comprobantes As New CLS_ComprobanteBAL
        Comprobantes.CreateComprobanteBook(Today.Year)
        Dim Comprobante As New CLS_ComprobanteInfo With {.FolioSeries = "SOR", .FolioNumber = CStr(Now.Ticks Mod 1000000), .UUID = Guid.NewGuid().ToString().ToUpperInvariant(), .InvoiceDate = Today,
                                                         .CFDXML = "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/4"" Version=""4.0"" Total=""116.00""/>", .ReceptorRfc = "XAXX010101000", .Total = 116D}
        Comprobantes.Save(Comprobante)
        Using Screen As New xFEP120010 With {.Comprobante = Comprobante}, Answers As New xFEC840011Tests.ScreenAnswers()
            Screen.Show()
            CType(xFoliosTests.Part(Screen, "bbiValidar"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.Contains("no está timbrado", Answers.Texts.Single())
        End Using
        Dim Saved As CLS_ComprobanteInfo = Comprobantes.GetComprobante(New CLS_ComprobanteInfo With {.Id = Comprobante.Id, .ComprobanteBookId = Comprobante.ComprobanteBookId})
        Assert.False(Saved.IsSent)
        Assert.Contains("Codigo_2", Saved.ReceptorResponse)
    End Sub

End Class
