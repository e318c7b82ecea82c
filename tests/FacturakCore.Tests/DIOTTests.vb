Imports LORVAVEX.MINETRA.Satelites.Guardata.Core.BusinessLayer

''' <summary>La DIOT de Guardata (CLS_DIOT_BAL) sobre los CFDI importados a Guardata desde sus archivos (Business.Guardata.CLS_ImportationBAL).</summary>
Public Class DIOTTests

    ''' <summary>
    ''' The connection string is read per test instance and set as the global system connection
    ''' before the import.
    ''' </summary>
    Private ReadOnly m_Connection As String = Settings.Value("SystemConnectionString")

    ''' <summary>Un CFDI 4.0 timbrado de ingreso del proveedor, con un concepto y su IVA trasladado al 16%.</summary>
    Private Shared Function Cfdi(ByVal Rfc As String, ByVal Fecha As Date, ByVal Base As Decimal) As String
        ' The VAT is 16% of the base, formatted with two decimals: 100 gives 16.00 and 500 gives
        ' 80.00.
        Dim iva As String = (Base * 0.16D).ToString("0.00")
        ' The placeholders are the issuer RFC (0), the date (1), the base (2), the VAT text (3),
        ' the total of base plus VAT (4) and a fresh UUID (5), so each call yields a new stamped
        ' CFDI; for a base of 100 the total is 116.00.
        Return String.Format("<?xml version=""1.0"" encoding=""utf-8""?><cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/4"" xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" " &
            "Version=""4.0"" Serie=""P"" Folio=""7"" Fecha=""{1:yyyy-MM-ddTHH:mm:ss}"" FormaPago=""03"" MetodoPago=""PUE"" SubTotal=""{2:0.00}"" Moneda=""MXN"" Total=""{4:0.00}"" TipoDeComprobante=""I"" Exportacion=""01"" LugarExpedicion=""64000"">" &
            "<cfdi:Emisor Rfc=""{0}"" Nombre=""PROVEEDOR {0}"" RegimenFiscal=""601""/><cfdi:Receptor Rfc=""XAXX010101000"" Nombre=""EMPRESA"" DomicilioFiscalReceptor=""64000"" RegimenFiscalReceptor=""601"" UsoCFDI=""G03""/>" &
            "<cfdi:Conceptos><cfdi:Concepto ClaveProdServ=""01010101"" Cantidad=""1"" ClaveUnidad=""H87"" Descripcion=""Servicio"" ValorUnitario=""{2:0.00}"" Importe=""{2:0.00}"" ObjetoImp=""02"">" &
            "<cfdi:Impuestos><cfdi:Traslados><cfdi:Traslado Base=""{2:0.00}"" Impuesto=""002"" TipoFactor=""Tasa"" TasaOCuota=""0.160000"" Importe=""{3}""/></cfdi:Traslados></cfdi:Impuestos></cfdi:Concepto></cfdi:Conceptos>" &
            "<cfdi:Impuestos TotalImpuestosTrasladados=""{3}""><cfdi:Traslados><cfdi:Traslado Base=""{2:0.00}"" Impuesto=""002"" TipoFactor=""Tasa"" TasaOCuota=""0.160000"" Importe=""{3}""/></cfdi:Traslados></cfdi:Impuestos>" &
            "<cfdi:Complemento><tfd:TimbreFiscalDigital Version=""1.1"" UUID=""{5}"" FechaTimbrado=""{1:yyyy-MM-ddTHH:mm:ss}"" RfcProvCertif=""SPR190613I52"" SelloCFD=""A"" NoCertificadoSAT=""30001000000500003456"" SelloSAT=""B""/></cfdi:Complemento></cfdi:Comprobante>",
            Rfc, Fecha, Base, iva, Base + CDec(iva), Guid.NewGuid().ToString().ToUpperInvariant())
    End Function

    <Fact>
    Public Sub LaDIOTDelMesListaACadaProveedorConSuIVA()
        LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString = m_Connection
        ' Each run writes its XML files to its own temporary folder, which the Finally block
        ' deletes.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "FacturakCoreTests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        ' Both CFDIs fall in February 2025, on the 10th and the 15th, so they belong to the same
        ' DIOT month.
        Dim fecha As New Date(2025, 2, 10, 9, 30, 0)
        ' The supplier RFCs embed the current time, so rows from earlier runs do not match this
        ' run's filter.
        Dim rfcs = {"PRA" & Now.ToString("HHmmss") & "AB1", "PRB" & Now.ToString("HHmmss") & "AB2"}
        Try
            Dim importacion As New LORVAVEX.MINETRA.Satelites.Facturak.Business.Guardata.CLS_ImportationBAL(m_Connection)
            IO.File.WriteAllText(IO.Path.Combine(folder, "a.xml"), Cfdi(rfcs(0), fecha, 100D))
            IO.File.WriteAllText(IO.Path.Combine(folder, "b.xml"), Cfdi(rfcs(1), fecha.AddDays(5), 500D))
            importacion.Start(IO.Path.Combine(folder, "a.xml"))
            importacion.Start(IO.Path.Combine(folder, "b.xml"))
            ' El mismo archivo otra vez no se importa dos veces.
            Assert.Equal("El comprobante ya existe en Guardata", importacion.Start(IO.Path.Combine(folder, "b.xml")))

            ' The DIOT is asked for February 2025, the month of both imported CFDIs.
            Dim diot As DataTable = New CLS_DIOT_BAL().GetDIOT(2025, 2)

            ' Only this test's suppliers are kept, so other data in the database does not affect
            ' the assertions.
            Dim renglones = diot.Rows.Cast(Of DataRow).Where(Function(r) rfcs.Contains(CStr(r("RFC")))).ToList()
            ' Each supplier appears once, in the order PRA then PRB.
            Assert.Equal(rfcs, renglones.Select(Function(r) CStr(r("RFC"))).ToArray())
            ' The paid amounts are the CFDI bases, and the paid VAT is 16% of each: 16 and 80.
            Assert.Equal({100D, 500D}, renglones.Select(Function(r) CDec(r("ValorActosPagados"))).ToArray())
            Assert.Equal({16D, 80D}, renglones.Select(Function(r) CDec(r("IvaPagado"))).ToArray())
            ' March 2025 has none of these suppliers, since both CFDIs are dated in February.
            Assert.Empty(New CLS_DIOT_BAL().GetDIOT(2025, 3).Rows.Cast(Of DataRow).Where(Function(r) rfcs.Contains(CStr(r("RFC")))))
            ' El reporte de la DIOT corre la misma sentencia sobre las tablas de los libros.
            Dim reporte = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL().GetReport(New CLS_DIOT_BAL().GetOrCreateReportDIOT())
            ' The stored DIOT report must hold the data layer's script verbatim.
            Assert.Equal(New LORVAVEX.MINETRA.Satelites.Guardata.Core.DataLayer.CLS_DIOT_DAL().GetScript(), reporte.SQLStatement)
            Assert.DoesNotContain("FROM  E", reporte.SQLStatement)
        Finally
            ' The temporary folder and its XML files are removed even when an assertion fails.
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

End Class
