Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The list of cancelled comprobantes (xFEC550010) on the database stand-in.</summary>
Public Class xFEC550010Tests

    ''' <summary>The screen lists the cancelled comprobantes of the issued books, and not the valid ones.</summary>
    <Fact>
    Public Sub ListShowsTheCancelledComprobantesOnly()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Comprobantes As New CLS_ComprobanteBAL
        Comprobantes.CreateComprobanteBook(Today.Year)
        Dim Cancelled As New CLS_ComprobanteInfo With {.FolioSeries = "CAN", .FolioNumber = "1", .UUID = Guid.NewGuid().ToString().ToUpperInvariant(), .InvoiceDate = Today, .IsCancelled = True,
                                                        .ReceptorRfc = "XAXX010101000", .ReceptorName = "Cliente cancelado", .Total = 116D}
        Dim Valid As New CLS_ComprobanteInfo With {.FolioSeries = "CAN", .FolioNumber = "2", .UUID = Guid.NewGuid().ToString().ToUpperInvariant(), .InvoiceDate = Today,
                                                    .ReceptorRfc = "XAXX010101000", .ReceptorName = "Cliente vigente", .Total = 116D}
        Comprobantes.Save(Cancelled)
        Comprobantes.Save(Valid)

        ' Using disposes both the screen and Answers when the block ends, even if an assertion
        ' fails.
        Using Screen As New xFEC550010, Answers As New xFEC840011Tests.ScreenAnswers()
            Screen.Show()
            ' DoEvents lets the shown screen handle its pending window messages before its grid is
            ' read.
            Application.DoEvents()
            ' Loading the list must put no text into Answers.
            Assert.Empty(Answers.Texts)
            ' Exactly one control named GridControl must exist in the screen's whole control tree,
            ' or Single throws.
            Dim Listed = CType(Screen.Controls.Find("GridControl", True).Single(), DevExpress.XtraGrid.GridControl).DataSource
            ' The grid's DataSource is cast to a DataView, and each row is mapped to its
            ' CFDICancelacionUUID text so it can be compared with the saved UUIDs.
            Dim Uuids = CType(Listed, DataView).Cast(Of DataRowView)().Select(Function(r) CStr(r("CFDICancelacionUUID"))).ToList()
            Assert.Contains(Cancelled.UUID, Uuids)
            Assert.DoesNotContain(Valid.UUID, Uuids)
        End Using
    End Sub

End Class
