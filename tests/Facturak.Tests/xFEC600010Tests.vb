Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The CFDI cancelled and pending before the SAT (xFEC600010) over the comprobante books.</summary>
Public Class xFEC600010Tests

    ''' <summary>A comprobante cancelled here and not yet before the SAT is listed to be cancelled; a valid one is not.</summary>
    <Fact>
    Public Sub CancelledComprobantePendingBeforeTheSatIsListed()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Comprobantes As New CLS_ComprobanteBAL
        Dim Cancelled As New CLS_ComprobanteInfo With {.FolioSeries = "PSAT", .FolioNumber = "1", .UUID = Guid.NewGuid().ToString().ToUpperInvariant(), .InvoiceDate = Today, .IsCancelled = True,
                                                       .ReceptorRfc = "XAXX010101000", .ReceptorName = "Cliente", .Total = 116D}
        Dim Valid As New CLS_ComprobanteInfo With {.FolioSeries = "PSAT", .FolioNumber = "2", .UUID = Guid.NewGuid().ToString().ToUpperInvariant(), .InvoiceDate = Today,
                                                   .ReceptorRfc = "XAXX010101000", .ReceptorName = "Cliente", .Total = 116D}
        Comprobantes.Save(Cancelled)
        Comprobantes.Save(Valid)
        Using Screen As Form = FacturakStart.OpenScreen("xFEC600010"), Answers As New xFEC840011Tests.ScreenAnswers()
            Screen.Show()
            Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
            Dim Listed = CType(CType(xFoliosTests.Part(Screen, "gridCDFIs"), DevExpress.XtraGrid.GridControl).DataSource, DataView).Cast(Of DataRowView)().Select(Function(r) r("UUID").ToString()).ToList()
            Assert.Contains(Cancelled.UUID, Listed)
            Assert.DoesNotContain(Valid.UUID, Listed)
        End Using
    End Sub

End Class
