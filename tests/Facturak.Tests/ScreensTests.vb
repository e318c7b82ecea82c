Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>Facturak's screens as the program builds them: their designers read the resources the program embeds.</summary>
Public Class ScreensTests

    ''' <summary>The cancellation monitor and its settings open: their designers find their images and icons.</summary>
    <Fact>
    Public Sub CancellationMonitorScreensAreBuiltWithTheirResources()
        Using Monitor As New Forms.xFCP100010, Settings As New Forms.xFCC100010
            Assert.NotNull(Monitor.Icon)
            Assert.False(Settings.IsDisposed)
        End Using
    End Sub

    ''' <summary>The payment capture returns the amount paid of each document and its new balance.</summary>
    <Fact>
    Public Sub PaymentCaptureSetsThePaidAmountAndTheBalancesOfItsDocuments()
        Using Capture As New xFEC1120010
            Capture.Pago.FormaDePagoP = "03"
            Capture.Pago.MonedaP = "MXN"
            Capture.Pago.FechaPago = "01/02/2026"
            Capture.SetDocuments(New List(Of EntityObjects.Complementos.CLS_DoctoRelacionado) From {
                New EntityObjects.Complementos.CLS_DoctoRelacionado With {.IdDocumento = "A", .ImpSaldoAnt = "1000", .ImpPagado = "400"},
                New EntityObjects.Complementos.CLS_DoctoRelacionado With {.IdDocumento = "B", .ImpSaldoAnt = "250.50", .ImpPagado = "250.50"}})
            Capture.Show()
            CType(Capture.Controls.Find("AceptarSimpleButton", True)(0), Button).PerformClick()
            Assert.Equal(DialogResult.OK, Capture.DialogResult)
            Assert.Equal("650.50", Capture.Pago.Monto)
            Assert.Equal({"600", "0.00"}, Capture.Pago.Documentos.Select(Function(d) d.ImpSaldoInsoluto).ToArray())
        End Using
    End Sub

End Class
