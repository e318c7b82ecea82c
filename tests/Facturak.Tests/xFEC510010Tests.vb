Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The pending-to-send comprobantes screen (xFEC510010) over the comprobante books.</summary>
Public Class xFEC510010Tests

    ''' <summary>F34: a payroll receipt not yet sent is listed with its e-mail and series, ready to be sent; a sent one is not.</summary>
    <Fact>
    Public Sub PendingPayrollReceiptsAreListedWithTheirMailAndSentOnesAreNot()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Comprobantes As New CLS_ComprobanteBAL
        Dim Folio As Integer = CInt(Now.Ticks Mod 1000000)
        For Each Enviado As Boolean In {False, True}
            Comprobantes.Save(New CLS_ComprobanteInfo With {.FolioSeries = "N", .FolioNumber = (Folio + If(Enviado, 1, 0)).ToString(), .IsSent = Enviado,
                              .OperationType = CLS_ComprobanteInfo.eTipoComprobante.ReciboNomina, .Email = "empleado@example.com", .InvoiceDate = Today,
                              .UUID = Guid.NewGuid().ToString(), .ReceptorName = "EMPLEADO", .Total = 1500})
        Next
        Using Screen As xFEC510010 = CType(FacturakStart.OpenScreen("xFEC510010"), xFEC510010)
            Screen.IsRecibonet = True
            Screen.Show()
            Dim Grid = CType(Screen.Controls.Find("gcDatos", True).Single(), DevExpress.XtraGrid.GridControl)
            Dim Rows = CType(Grid.DataSource, DataView).Cast(Of DataRowView)().Where(Function(r) r("Serie").ToString() = "N").ToList()
            Dim Pendiente = Rows.Single(Function(r) CInt(r("Folio")) = Folio)
            Assert.Equal("empleado@example.com", Pendiente("Nombre_Impreso"))
            Assert.DoesNotContain(Rows, Function(r) CInt(r("Folio")) = Folio + 1)
        End Using
    End Sub

End Class
