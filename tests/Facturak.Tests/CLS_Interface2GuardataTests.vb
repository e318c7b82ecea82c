Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The sending of issued comprobantes to Guardata (CLS_Interface2Guardata), into a Guardata database on the stand-in.</summary>
Public Class CLS_Interface2GuardataTests

    ''' <summary>A stamped 3.3 invoice with one IVA transfer and a local tax, issued in Facturak's book of its month.</summary>
    Private Shared Function Issued(ByVal UUID As String) As CLS_ComprobanteInfo
        Dim info As New CLS_ComprobanteInfo With {.FolioSeries = "G", .FolioNumber = "7", .UUID = UUID, .CFDXML = Stamped(UUID, "G", "7"), .Version = "3.3", .InvoiceDate = #1/15/2019#,
                                                  .SubTotal = 100, .Iva = 16, .Total = 113, .ReceptorRfc = "XAXX010101000", .ReceptorName = "Cliente"}
        Call New CLS_ComprobanteBAL().Save(info)
        Return info
    End Function

    ''' <summary>The stamped CFDI 3.3 of that invoice, under the given series and folio.</summary>
    Private Shared Function Stamped(ByVal UUID As String, ByVal Serie As String, ByVal Folio As String) As String
        Return String.Format(
            "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3"" xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" xmlns:implocal=""http://www.sat.gob.mx/implocal"" " &
            "Version=""3.3"" Serie=""{1}"" Folio=""{2}"" Fecha=""2026-03-02T10:00:00"" FormaPago=""03"" MetodoPago=""PUE"" SubTotal=""100.00"" Moneda=""MXN"" Total=""113.00"" TipoDeComprobante=""I"">" &
            "<cfdi:Emisor Rfc=""AAA010101AAA"" Nombre=""Emisor""/><cfdi:Receptor Rfc=""XAXX010101000"" Nombre=""Cliente""/>" &
            "<cfdi:Conceptos><cfdi:Concepto ClaveProdServ=""01010101"" Cantidad=""1"" ClaveUnidad=""H87"" Descripcion=""Servicio"" ValorUnitario=""100.00"" Importe=""100.00"">" &
            "<cfdi:Impuestos><cfdi:Traslados><cfdi:Traslado Base=""100.00"" Impuesto=""002"" TipoFactor=""Tasa"" TasaOCuota=""0.160000"" Importe=""16.00""/></cfdi:Traslados></cfdi:Impuestos></cfdi:Concepto></cfdi:Conceptos>" &
            "<cfdi:Impuestos TotalImpuestosTrasladados=""16.00""><cfdi:Traslados><cfdi:Traslado Impuesto=""002"" TipoFactor=""Tasa"" TasaOCuota=""0.160000"" Importe=""16.00""/></cfdi:Traslados></cfdi:Impuestos>" &
            "<cfdi:Complemento><implocal:ImpuestosLocales version=""1.0"" TotaldeRetenciones=""3.00"" TotaldeTraslados=""0""><implocal:RetencionesLocales ImpLocRetenido=""ISN"" TasadeRetencion=""3.00"" Importe=""3.00""/></implocal:ImpuestosLocales>" &
            "<tfd:TimbreFiscalDigital Version=""1.1"" UUID=""{0}"" FechaTimbrado=""2026-03-02T10:01:00""/></cfdi:Complemento></cfdi:Comprobante>", UUID, Serie, Folio)
    End Function

    ''' <summary>An issued invoice goes to Guardata's master index with its taxes, and its book marks it as sent.</summary>
    <Fact>
    Public Sub IssuedInvoiceIsImportedIntoGuardataWithItsTaxesAndMarkedInItsBook()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim UUID As String = Guid.NewGuid().ToString().ToUpperInvariant()
        Issued(UUID)
        Dim Guardata As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString
        Dim Count As Integer
        Using Splash As New DevExpress.XtraSplashScreen.SplashScreenManager(CType(Nothing, Form), GetType(WaitForm1), False, False)
            Dim Errors As Hashtable = New CLS_Interface2Guardata().StartImportation(UUID, Guardata, Splash, "Facturak", Count)
            Assert.True(Errors.Count = 0, String.Join("; ", Errors.Values.Cast(Of Object)()))
        End Using
        Assert.Equal(1, Count)
        Dim Maestra = New Business.CLS_gMaestraBAL With {.ConnectionString = Guardata}.GetEntityObjectsByUUID(UUID)
        Assert.Equal(113D, Maestra.Total)
        Assert.Equal("XAXX010101000", Maestra.RFCReceptor)
        Assert.Equal("PUE", Maestra.MetodoDePago)
        Dim Taxes = SqlTable(Guardata, "gTraslados", Maestra.Id)
        Assert.Equal(16D, CDec(Taxes.Rows.Cast(Of DataRow)().Single()("Importe")))
        Assert.Equal(3D, CDec(SqlTable(Guardata, "gImpuestosLocales", Maestra.Id).Rows.Cast(Of DataRow)().Single()("TotaldeRetenciones")))
        Assert.True(New Business.CLS_IoXMLBAL.CLS_Interface2GuardataCore().GetComprobanteInfo("Facturak", UUID).IsInGuardata)
    End Sub

    ''' <summary>A cancellation reaches the invoice already in Guardata and its book; a UUID that the books lack is reported, not counted.</summary>
    <Fact>
    Public Sub CancellationMarksTheGuardataRecordAndAnUnknownUuidIsReported()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim UUID As String = Guid.NewGuid().ToString().ToUpperInvariant()
        Issued(UUID)
        Dim Guardata As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString
        Dim Count As Integer
        Using Splash As New DevExpress.XtraSplashScreen.SplashScreenManager(CType(Nothing, Form), GetType(WaitForm1), False, False)
            Call New CLS_Interface2Guardata().StartImportation(UUID, Guardata, Splash, "Facturak", Count)
            Assert.Empty(New CLS_Interface2Guardata().StartCancelacion(UUID, Guardata, Splash, "Facturak", Count))
            Dim Unknown As String = Guid.NewGuid().ToString()
            Dim Errors As Hashtable = New CLS_Interface2Guardata().StartImportation(Unknown, Guardata, Splash, "Facturak", Count)
            Assert.Equal("No se encontró la factura en el origen", Errors(Unknown))
        End Using
        Assert.Equal(1, Count)
        Assert.True(New Business.CLS_gMaestraBAL With {.ConnectionString = Guardata}.GetEntityObjectsByUUID(UUID).Cancelado)
        Assert.True(New Business.CLS_IoXMLBAL.CLS_Interface2GuardataCore().GetComprobanteInfo("Facturak", UUID).IsCancelledInGuardata)
    End Sub

    ''' <summary>
    ''' In a list where an invoice is followed twice by a UUID that the books lack, the invoice is imported and the UUID reported,
    ''' and the invoice's entry in Guardata's log keeps its own message; the same UUID twice in a cancellation list is reported too.
    ''' </summary>
    <Fact>
    Public Sub UnknownUuidAfterAnInvoiceIsReportedAndLeavesTheInvoicesLogEntry()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim UUID As String = Guid.NewGuid().ToString().ToUpperInvariant()
        Issued(UUID)
        Dim Unknown As String = Guid.NewGuid().ToString()
        Dim Guardata As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString
        Dim Count As Integer
        Using Splash As New DevExpress.XtraSplashScreen.SplashScreenManager(CType(Nothing, Form), GetType(WaitForm1), False, False)
            Dim Errors As Hashtable = New CLS_Interface2Guardata().StartImportation(String.Join(";", UUID, Unknown, Unknown), Guardata, Splash, "Facturak", Count)
            Assert.Equal("No se encontró la factura en el origen", Errors(Unknown))
            Errors = New CLS_Interface2Guardata().StartCancelacion(Unknown & ";" & Unknown, Guardata, Splash, "Facturak", Count)
            Assert.Equal("No se encontró la factura en el origen", Errors(Unknown))
        End Using
        Assert.Equal(1, Count)
        Dim Maestra = New Business.CLS_gMaestraBAL With {.ConnectionString = Guardata}.GetEntityObjectsByUUID(UUID)
        Dim Entries = SqlTable(Guardata, "gBitacora", Maestra.Id).Rows.Cast(Of DataRow)()
        Assert.NotEmpty(Entries)
        Assert.DoesNotContain(Entries, Function(r) r("Message").ToString() = "No se encontró la factura en el origen")
    End Sub

    ''' <summary>
    ''' With a Guardata project chosen, "Enviar a Guardata" of the issued invoices' list sends two stamped 4.0 invoices checked
    ''' to that project, with their transferred VAT, with no error, marks each as sent in its book and the one cancelled at the SAT as cancelled in Guardata,
    ''' a mark that the list's "Verificar estatus SAT" keeps.
    ''' </summary>
    <Fact>
    Public Sub CheckedInvoicesAreSentFromTheIssuedList()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        WithGuardataProject(False,
            Sub()
                xFEC540011Tests.OnStamped(
                    Sub(Invoices)
                        xFEC540011Tests.OnChecked(Invoices.Take(1), Sub(Box) Return, Sub(Screen, Answers) xFEC540011Tests.Click(Screen, "Cancelar"))
                        xFEC540011Tests.OnChecked(Invoices, Nothing,
                            Sub(Screen, Answers)
                                ' The user clicks a row of the list: the current record.
                                CType(xFoliosTests.Part(Screen, "GridView1"), DevExpress.XtraGrid.Views.Grid.GridView).FocusedRowHandle = 1
                                xFEC540011Tests.Click(Screen, "Enviar a Guardata")
                                Assert.True(Answers.Texts.Count = 2 AndAlso Answers.Texts.Last().Contains("Fueron enviados 2 comprobantes"), String.Join("|", Answers.Texts))
                            End Sub)
                        xFEC540011Tests.OnChecked(Invoices, Nothing,
                            Sub(Screen, Answers)
                                xFEC540011Tests.Click(Screen, "Verificar estatus SAT")
                                Assert.Contains("Comprobantes Cancelados: 1", Answers.Texts.Single())
                            End Sub)
                        Assert.True(New Business.CLS_IoXMLBAL.CLS_Interface2GuardataCore().GetComprobanteInfo("Facturak", Invoices(0).UUID).IsCancelledInGuardata)
                        Assert.False(New Business.CLS_IoXMLBAL.CLS_Interface2GuardataCore().GetComprobanteInfo("Facturak", Invoices(1).UUID).IsCancelledInGuardata)
                        Dim Guardata As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString
                        For Each Invoice In Invoices
                            Assert.True(New Business.CLS_IoXMLBAL.CLS_Interface2GuardataCore().GetComprobanteInfo("Facturak", Invoice.UUID).IsInGuardata)
                            Dim Maestra = New Business.CLS_gMaestraBAL With {.ConnectionString = Guardata}.GetEntityObjectsByUUID(Invoice.UUID)
                            Assert.Equal(CDec(Invoice.Iva), CDec(SqlTable(Guardata, "gTraslados", Maestra.Id).Rows.Cast(Of DataRow)().Single()("Importe")))
                        Next
                    End Sub)
            End Sub)
    End Sub

    ''' <summary>
    ''' Runs Action with the general configuration's Guardata project the installation's first project and its automatic sending Automatico, as the
    ''' administrator writes them in the configuration book; the configuration as it was afterwards, in the book and loaded in the program.
    ''' </summary>
    Friend Shared Sub WithGuardataProject(ByVal Automatico As Boolean, ByVal Action As Action)
        Dim Configuration As New CLS_GeneralConfigBAL
        Dim Config = Configuration.GetGeneralConfig()
        Dim Proyecto As Integer = Config.IdGuardataProject, Envio As Boolean = Config.IsAutomaticSending2Guardata
        Config.IdGuardataProject = New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_Project().DeserializeProjects().First().Id
        Config.IsAutomaticSending2Guardata = Automatico
        Configuration.Save(Config)
        Try
            Action()
        Finally
            Config.IdGuardataProject = Proyecto
            Config.IsAutomaticSending2Guardata = Envio
            Configuration.Save(Config)
            gGeneralConfig = CLS_GeneralConfigBAL.LoadGeneralConfiguracion()
        End Try
    End Sub

    Private Shared Function SqlTable(ByVal ConnectionString As String, ByVal Book As String, ByVal IdgMaestra As Integer) As DataTable
        Dim Database As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BaseDataObject With {.ConnectionString = ConnectionString}
        Dim table As String = Database.ExecuteScalar("select m.tab_enc from dbconf_bloq b inner join dbmaestra m on b.cve_bloq = m.cve_bloq where b.des_bloq = @Book", New Hashtable From {{"@Book", Book}}).ToString().Trim()
        Return Database.ExecuteDatatable(String.Format("select * from {0} where IdgMaestra = @IdgMaestra", table), New Hashtable From {{"@IdgMaestra", IdgMaestra}})
    End Function

End Class
