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
            ' The caller's wait form gives way to the dialog.
            Dim Waiting As New DevExpress.XtraSplashScreen.SplashScreenManager(Capture, GetType(WaitForm1), True, True)
            Waiting.ShowWaitForm()
            Capture.SplashScreenManager3 = Waiting
            Capture.Show()
            Assert.False(Waiting.IsSplashFormVisible)
            ' Each editor, the documents and both buttons have a place of their own in the dialog, with their captions.
            Dim Layout = Capture.Controls.Find("LayoutControl1", True)(0)
            Dim Placed = Layout.Controls.Cast(Of Control)().Where(Function(c) c.Visible AndAlso Not TypeOf c Is Label).ToList()
            Assert.Equal(20, Placed.Count)
            For Each Placing In Placed
                Assert.True(Layout.ClientRectangle.Contains(Placing.Bounds) AndAlso Placed.All(Function(o) o Is Placing OrElse Not o.Bounds.IntersectsWith(Placing.Bounds)), Placing.Name)
            Next
            Assert.Contains("Forma de pago", Layout.Controls.OfType(Of Label)().Where(Function(l) l.Visible).Select(Function(l) l.Text))
            CType(Capture.Controls.Find("AceptarSimpleButton", True)(0), Button).PerformClick()
            Assert.Equal(DialogResult.OK, Capture.DialogResult)
            Assert.Equal("650.50", Capture.Pago.Monto)
            Assert.Equal({"600", "0.00"}, Capture.Pago.Documentos.Select(Function(d) d.ImpSaldoInsoluto).ToArray())
        End Using
    End Sub

End Class
