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
        Dim Before = Config.CFDVersion
        Config.CFDVersion = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.CFDI40
        Configuration.Save(Config)
        gGeneralConfig = CLS_GeneralConfigBAL.LoadGeneralConfiguracion()
        Try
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
        Finally
            Config.CFDVersion = Before
            Configuration.Save(Config)
            gGeneralConfig = CLS_GeneralConfigBAL.LoadGeneralConfiguracion()
        End Try
    End Sub

    ''' <summary>
    ''' F29: Cancelar on the client's list refuses two invoices at once and, on one of the configured version, reads the list's
    ''' Formato, where it compares the folio fiscal as a number and stops.
    ''' </summary>
    <Fact>
    Public Sub CancelReadsTheCheckedInvoiceOfTheList()
        Dim Rfc As String = "CXC" & Guid.NewGuid().ToString("N").Substring(0, 9).ToUpper()
        Dim Configuration As New CLS_GeneralConfigBAL
        Dim Config = Configuration.GetGeneralConfig()
        Dim Before = Config.CFDVersion
        Config.CFDVersion = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.CFDI40
        Configuration.Save(Config)
        Try
        xFEC540011Tests.OnStamped(
            Sub(Issued)
                Using Answers As New xFEC840011Tests.ScreenAnswers(Sub(Box) Return), Screen As Form = FacturakStart.OpenScreen("xFEC570010")
                    Screen.GetType().GetProperty("RFCClient").SetValue(Screen, Rfc)
                    Screen.Show()
                    Dim Grid = CType(xFoliosTests.Part(Screen, "gridInvoices"), DevExpress.XtraGrid.GridControl)
                    Dim Until As Date = Now.AddSeconds(60)
                    While Grid.DataSource Is Nothing AndAlso Now < Until
                        Application.DoEvents()
                    End While
                    Dim Invoices = CType(Grid.DataSource, DataTable)
                    Dim Selection = CType(Screen.GetType().GetField("gridSelection", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                    Issued.ForEach(Sub(c) Selection.SelectRow(Invoices.Rows.IndexOf(Invoices.Select(String.Format("UUID = '{0}'", c.UUID)).Single()), True))
                    Dim Cancel = CType(xFoliosTests.Part(Screen, "RibbonControl"), DevExpress.XtraBars.Ribbon.RibbonControl).Items.Cast(Of DevExpress.XtraBars.BarItem)().Single(Function(i) i.Caption = "Cancelar")
                    Cancel.PerformClick()
                    Assert.Single(Answers.Texts)
                    ' The cancel lists the client's invoices again.
                    While (Grid.DataSource Is Nothing OrElse Grid.DataSource Is Invoices) AndAlso Now < Until
                        Application.DoEvents()
                    End While
                    Invoices = CType(Grid.DataSource, DataTable)
                    Selection.SelectRow(Invoices.Rows.IndexOf(Invoices.Select(String.Format("UUID = '{0}'", Issued(0).UUID)).Single()), True)
                    Cancel.PerformClick()
                    While (Grid.DataSource Is Nothing OrElse Grid.DataSource Is Invoices) AndAlso Now < Until
                        Application.DoEvents()
                    End While
                    Assert.True(Answers.Texts.Count = 2 AndAlso Not Answers.Texts.Last().Contains("Formato"), String.Join("|", Answers.Texts))
                End Using
            End Sub, Rfc)
        Finally
            Config.CFDVersion = Before
            Configuration.Save(Config)
        End Try
    End Sub

End Class
