Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessObjects

''' <summary>The relations of operations to comprobantes (CLS_DocumentoRelacionBAL over CLS_DocumentoRelacionDAO), on the stand-in.</summary>
Public Class CLS_DocumentoRelacionDAOTests

    ''' <summary>Once its operation is generated, a comprobante whose generated advances (10.10 and 20.20) add up to its total (30.30) is marked related.</summary>
    <Fact>
    Public Sub AdvancesAddingUpToTheTotalMarkTheComprobanteRelated()
        ' Start is run and disposed only to initialise the program under the admin login.
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Advance As New CLS_ComprobanteInfo With {.FolioSeries = "AN", .FolioNumber = "1", .UUID = Guid.NewGuid().ToString().ToUpperInvariant(), .Version = "4.0", .Total = 30.3D,
                                                     .InvoiceDate = Today, .ReceptorRfc = "XAXX010101000", .ReceptorName = "Cliente"}
        ' After Save, Advance.ComprobanteBookId and Advance.Id are read to point every relation at
        ' this comprobante.
        Call New CLS_ComprobanteBAL().Save(Advance)
        ' Random.Next excludes its upper bound, so the operation id falls between 100000 and
        ' 999998 and rarely repeats across runs.
        Dim Operation As New CLS_ComprobanteInfo With {.OperationBookId = Advance.ComprobanteBookId, .OperationId = New Random().Next(100000, 999999)}
        Dim Relations As New CLS_DocumentoRelacionBAL
        ' In Decimal, 10.10 + 20.20 equals the 30.30 total exactly, so the advances cover the
        ' whole comprobante.
        For Each Monto As Decimal In {10.1D, 20.2D}
            Relations.Save(New CLS_DocumentoRelacionInfo With {.ComprobanteBookId = Advance.ComprobanteBookId, .ComprobanteId = Advance.Id, .UUID = Advance.UUID, .Total = Advance.Total,
                                                               .InvoiceDate = Today, .FechaTimbrado = Today, .OperationBookId = Operation.OperationBookId, .OperationId = Operation.OperationId,
                                                               .TipoRelacion = "07", .Monto = Monto})
        Next

        ' True marks the operation as generated, which is the condition for the relation status to
        ' be set.
        Relations.SetEstatusRelacion(Operation, True)

        ' The advance's header row is fetched by its document number to read the stored
        ' EstatusRelacion.
        Assert.True(CBool(New CLS_BookDataset(Advance.ComprobanteBookId, "NUM_DOC = " & Advance.Id).HeaderTable.Rows(0)("EstatusRelacion")))
    End Sub

End Class
