Imports System.Reflection
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The issued invoices with receivables (xFEC570010): the client's invoices listed for their actions.</summary>
Public Class xFEC570010Tests

    ''' <summary>
    ''' F29: the screen opened for a client's RFC lists the invoices issued to that client, and its XMLs button shows the
    ''' XML of the invoice checked in the list.
    ''' </summary>
    <Fact>
    Public Sub ClientsInvoicesListedAndTheCheckedOnesXmlShown()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        ' The list goes by the client's RFC in the CFDI 4.0 configuration (the versions before 3.3 go by series).
        Dim Configuration As New CLS_GeneralConfigBAL
        Dim Config = Configuration.GetGeneralConfig()
        Config.CFDVersion = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.CFDI40
        Configuration.Save(Config)
        gGeneralConfig = CLS_GeneralConfigBAL.LoadGeneralConfiguracion()
        Dim Uuid As String = Guid.NewGuid().ToString().ToUpper()
        Dim Rfc As String = "CXC" & Uuid.Substring(0, 6) & "AB1"
        Call New CLS_ComprobanteBAL().Save(New CLS_ComprobanteInfo With {.FolioSeries = "CX", .FolioNumber = "7", .UUID = Uuid, .InvoiceDate = Today,
                                           .ReceptorRfc = Rfc, .ReceptorName = "CLIENTE CXC", .Total = 1160, .SubTotal = 1000,
                                           .CFDXML = String.Format("<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/4"" Serie=""CX"" Folio=""7"" Total=""1160"" UUID=""{0}"" />", Uuid)})
        Dim Shown As New List(Of Form)
        Using Answers As New xFEC840011Tests.ScreenAnswers(AddressOf Shown.Add), Screen As Form = FacturakStart.OpenScreen("xFEC570010")
            Screen.GetType().GetProperty("RFCClient").SetValue(Screen, Rfc)
            Screen.Show()
            Dim Grid = CType(xFoliosTests.Part(Screen, "gridInvoices"), DevExpress.XtraGrid.GridControl)
            Dim Until As Date = Now.AddSeconds(30)
            While Grid.DataSource Is Nothing AndAlso Now < Until
                Application.DoEvents()
            End While
            Dim Invoices = CType(Grid.DataSource, DataTable)
            Assert.Equal(Uuid, Invoices.Rows.Cast(Of DataRow)().Single()("UUID").ToString())
            Assert.Equal(1160.0, CDbl(Invoices.Rows(0)("Total")))

            CType(Screen.GetType().GetField("gridSelection", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection).SelectRow(0, True)
            CType(xFoliosTests.Part(Screen, "RibbonControl"), DevExpress.XtraBars.Ribbon.RibbonControl).Items.Cast(Of DevExpress.XtraBars.BarItem)().Single(Function(i) i.Caption = "XMLs").PerformClick()
            Dim Viewer = Assert.IsType(Of xFEC750010)(Shown.Single())
            Dim Comprobante = CType(GetType(xFEC750010).GetField("mComprobanteInfo", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Viewer), CLS_ComprobanteInfo)
            Assert.Equal(Uuid, Comprobante.UUID)
            Assert.Empty(Answers.Texts)
        End Using
    End Sub

End Class
