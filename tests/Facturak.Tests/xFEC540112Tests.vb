Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The sales register (xFEC540112): the invoices and payment receipts of a month.</summary>
Public Class xFEC540112Tests

    ''' <summary>A control of the screen's designer, which gives it no name.</summary>
    Private Shared Function Member(ByVal Screen As Form, ByVal Name As String) As Object
        Return Screen.GetType().GetProperty(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Screen)
    End Function

    ''' <summary>F28: the month's button lists the comprobantes issued that month, with their UUID as the key of their payments.</summary>
    <Fact>
    Public Sub TheMonthButtonListsTheComprobantesIssuedThatMonth()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Uuid As String = Guid.NewGuid().ToString().ToUpper()
        Call New CLS_ComprobanteBAL().Save(New CLS_ComprobanteInfo With {.FolioSeries = "RV", .FolioNumber = "7", .UUID = Uuid, .InvoiceDate = Today,
                                           .ReceptorRfc = "XAXX010101000", .ReceptorName = "PUBLICO EN GENERAL", .Total = 1160, .Email = "cliente@example.com"})
        Using Screen As Form = FacturakStart.OpenScreen("xFEC540112")
            Screen.Show()
            CType(Member(Screen, "SimpleButton1"), Button).PerformClick()
            Dim Comprobantes = CType(CType(Member(Screen, "GridControl1"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
            Assert.Contains(Comprobantes.Rows.Cast(Of DataRow)(), Function(r) r("UUID").ToString() = Uuid AndAlso r("FolioSeries").ToString() = "RV")
            Assert.NotNull(Comprobantes.DataSet.Relations("Comprobantes"))
        End Using
    End Sub

End Class
