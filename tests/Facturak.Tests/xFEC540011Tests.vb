Imports System.Reflection
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The issued invoices by year/month (xFEC540011).</summary>
Public Class xFEC540011Tests

    ''' <summary>
    ''' F25: the screen opens on the current month, its Actualizar button lists a comprobante issued today, and Ver Documento
    ''' shows the XML of the comprobante checked in the list.
    ''' </summary>
    <Fact>
    Public Sub UpdateListsTheComprobanteIssuedThisMonth()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Serie As String = ListedSerie()
        Dim Uuid As String = Guid.NewGuid().ToString().ToUpperInvariant()
        Dim Issued As New CLS_ComprobanteInfo With {.FolioSeries = Serie, .FolioNumber = CStr(Now.Ticks Mod 1000000), .UUID = Uuid, .InvoiceDate = Now,
                                                    .Version = "4.0", .ReceptorRfc = "XAXX010101000", .ReceptorName = "Cliente emitido", .Total = 116D,
                                                    .CFDXML = String.Format("<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/4"" Serie=""{0}"" Total=""116"" UUID=""{1}"" />", Serie, Uuid)}
        Call New CLS_ComprobanteBAL().Save(Issued)
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-MX")
        Dim Config = Before40Configuration()
        Dim Shown As New List(Of Form)
        Try
            Using Answers As New xFEC840011Tests.ScreenAnswers(AddressOf Shown.Add), Screen As Form = FacturakStart.OpenScreen("xFEC540011")
                Screen.Show()
                CType(xFoliosTests.Part(Screen, "bbtActualizar"), DevExpress.XtraBars.BarItem).PerformClick()
                Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
                Dim Listed = CType(CType(xFoliosTests.Part(Screen, "LookUpEdit"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
                Dim Row = Listed.Rows.Cast(Of DataRow)().Single(Function(r) r("UUID").ToString().ToUpperInvariant() = Issued.UUID)

                Dim Selection = CType(Screen.GetType().GetField("mGridCheckMarks", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                Selection.SelectRow(Listed.Rows.IndexOf(Row), True)
                CType(xFoliosTests.Part(Screen, "rbiImprimirFactura"), DevExpress.XtraBars.BarItem).PerformClick()
                Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
                Dim Viewer = Assert.IsType(Of xFEC750010)(Shown.Single())
                Dim Comprobante = CType(GetType(xFEC750010).GetField("mComprobanteInfo", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Viewer), CLS_ComprobanteInfo)
                Assert.Equal(Issued.UUID, Comprobante.UUID.ToUpperInvariant())
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            gGeneralConfig = Config
        End Try
    End Sub

    ''' <summary>F25: Cancelar, with the reason given in its dialog, marks the checked comprobante cancelled in its book.</summary>
    <Fact>
    Public Sub CancelMarksTheCheckedComprobanteCancelled()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Serie As String = ListedSerie()
        Dim Issued As New CLS_ComprobanteInfo With {.FolioSeries = Serie, .FolioNumber = CStr(Now.Ticks Mod 1000000), .UUID = Guid.NewGuid().ToString().ToUpperInvariant(), .InvoiceDate = Now,
                                                    .Version = "4.0", .ReceptorRfc = "XAXX010101000", .ReceptorName = "Cliente cancelado", .Total = 116D}
        Call New CLS_ComprobanteBAL().Save(Issued)
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-MX")
        Dim Config = Before40Configuration()
        Dim Shown As New List(Of Form)
        Try
            Using Answers As New xFEC840011Tests.ScreenAnswers(AddressOf Shown.Add), Screen As Form = FacturakStart.OpenScreen("xFEC540011")
                Screen.Show()
                CType(xFoliosTests.Part(Screen, "bbtActualizar"), DevExpress.XtraBars.BarItem).PerformClick()
                Dim Listed = CType(CType(xFoliosTests.Part(Screen, "LookUpEdit"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
                Dim Row = Listed.Rows.Cast(Of DataRow)().Single(Function(r) r("UUID").ToString().ToUpperInvariant() = Issued.UUID)
                CType(Screen.GetType().GetField("mGridCheckMarks", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection).SelectRow(Listed.Rows.IndexOf(Row), True)
                CType(xFoliosTests.Part(Screen, "RibbonControl"), DevExpress.XtraBars.Ribbon.RibbonControl).Items.Cast(Of DevExpress.XtraBars.BarItem)().Single(Function(i) i.Caption = "Cancelar").PerformClick()
                Dim Cancelled = New CLS_ComprobanteBAL().GetComprobante(New CLS_ComprobanteInfo With {.Id = CInt(Row("Id")), .ComprobanteBookId = CInt(Row("ComprobanteBookId"))})
                Assert.IsType(Of Forms.xFEC830010)(Shown.Single())
                Assert.True(Cancelled.IsCancelled, String.Join("|", Answers.Texts))
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            gGeneralConfig = Config
        End Try
    End Sub

    ''' <summary>
    ''' Puts a configuration of a CFDI version before 4.0 in the global one and hands back the one that was there: the list reads
    ''' the comprobante books themselves there, where from 4.0 on it lists only the comprobantes of operations.
    ''' </summary>
    Private Shared Function Before40Configuration() As LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo
        Before40Configuration = gGeneralConfig
        gGeneralConfig = New CLS_GeneralConfigBAL().LoadGeneralConfiguracion()
        gGeneralConfig.CFDVersion = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.CFDI32
    End Function

    ''' <summary>A series the list shows: one the user sees (series assigned to users limit it) and no payments' series (it leaves those out), else a new one.</summary>
    Private Shared Function ListedSerie() As String
        Dim Payments = New CLS_SerieBAL().GetSeriesPAG().Rows.Cast(Of DataRow)().Select(Function(r) r(CLS_Serie.Columns.Serie).ToString()).ToList()
        Dim Seen = New CLS_ComprobanteBAL().GetComprobantesEmitidosTable(Now.Year, Now.Month)
        Return If(Seen?.Rows.Cast(Of DataRow)().Select(Function(r) r("FolioSeries").ToString()).FirstOrDefault(Function(x) x <> "" AndAlso Not Payments.Contains(x)), "EMI")
    End Function

End Class
