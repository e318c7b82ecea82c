Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The issued invoices by year/month (xFEC540011).</summary>
Public Class xFEC540011Tests

    ''' <summary>F25: the screen opens on the current month and its Actualizar button lists a comprobante issued today.</summary>
    <Fact>
    Public Sub UpdateListsTheComprobanteIssuedThisMonth()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        ' A series the user sees (the series assigned to users limit the list), else a new one.
        Dim Seen = New CLS_ComprobanteBAL().GetComprobantesEmitidosTable(Now.Year, Now.Month)
        Dim Serie As String = If(Seen IsNot Nothing AndAlso Seen.Rows.Count > 0, Seen.Rows(0)("FolioSeries").ToString(), "EMI")
        Dim Issued As New CLS_ComprobanteInfo With {.FolioSeries = Serie, .FolioNumber = CStr(Now.Ticks Mod 1000000), .UUID = Guid.NewGuid().ToString().ToUpperInvariant(), .InvoiceDate = Now,
                                                    .Version = "4.0", .ReceptorRfc = "XAXX010101000", .ReceptorName = "Cliente emitido", .Total = 116D}
        Call New CLS_ComprobanteBAL().Save(Issued)
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-MX")
        Try
            Using Answers As New xFEC840011Tests.ScreenAnswers(), Screen As Form = FacturakStart.OpenScreen("xFEC540011")
                Screen.Show()
                CType(xFoliosTests.Part(Screen, "bbtActualizar"), DevExpress.XtraBars.BarItem).PerformClick()
                Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
                Dim Listed = CType(CType(xFoliosTests.Part(Screen, "LookUpEdit"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
                Assert.Contains(Issued.UUID, Listed.Rows.Cast(Of DataRow)().Select(Function(r) r("UUID").ToString().ToUpperInvariant()))
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub

End Class
