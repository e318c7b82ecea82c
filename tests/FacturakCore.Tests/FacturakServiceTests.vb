Imports Org.BouncyCastle.X509

''' <summary>
''' Validación de CFDI del servicio de Facturak (sin servicio configurado corre en el mismo proceso): cada archivo se lee,
''' se consulta en el SAT (servicio de consulta de stubs/Services) y su renglón queda con sus datos y su estado.
''' </summary>
Public Class FacturakServiceTests

    Public Sub New()
        ' The data access reads its provider before the web service clients of this test replace the configuration (Mono).
        LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteScalar("select 1", Settings.Value("SystemConnectionString"))
    End Sub

    <Fact>
    Public Sub UnCfdiTimbradoQuedaVigenteYUnoSinTimbreNoEsValido()
        Dim certificate As X509Certificate = Nothing
        Dim key As Byte() = CertificadoTests.NewCsd("12345678a", certificate)
        Dim op As New CLS_OperacionInfo With {.FormaPago = "01", .MetodoPago = "PUE", .TasaIva = 16, .UsoCFDI = "G03", .TipoComprobante = New CLS_TipoComprobanteInfo With {.TipoCfd = TypeCFD.Ingreso}}
        op.Receptor.Rfc = "URE180429TM6" : op.Receptor.RazonSocial = "UNIVERSIDAD ROBOTICA ESPAÑOLA" : op.Receptor.CodigoPostal = "86991" : op.Receptor.RegimenFiscalReceptor = "601"
        op.Detalle.Add(New LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.CLS_OperacionDetalleInfo With {.Cantidad = 1, .ValorUnitario = 300, .Descripcion = "Servicio"})
        Dim sealed As String = New CFDLib.CFD40().GeneraCFDI(CLS_OperacionBAL.BuildCfdi40(op, New CLS_SerieInfo With {.Serie = "A", .NextFolio = 1}, "EKU9003173C9", "ESCUELA KEMPER URGATE", "601", "86991"),
                                                            certificate.GetEncoded(), key, "12345678a")
        Dim stamped As String = New CFDLib.Bussines.FacturaHandler().InvoiceOneTimbraCFDI(False, "demo", "demo", sealed)

        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "FacturakCoreTests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Try
            IO.File.WriteAllText(IO.Path.Combine(folder, "timbrado.xml"), stamped)
            IO.File.WriteAllText(IO.Path.Combine(folder, "sintimbre.xml"), sealed)
            Dim table As New DataTable()
            For Each name As String In {"Archivo", "UUID", "Total", "EmisorRFC", "Estado"}
                table.Columns.Add(name, GetType(String))
            Next
            table.Columns.Add("IsValidated", GetType(Boolean))
            table.Columns.Add("reasonError", GetType(String))
            table.Rows.Add("timbrado.xml")
            table.Rows.Add("sintimbre.xml")

            Dim result As DataTable = New CLS_FacturakServiceProxy().ValidateSATRequirementsWebService(CLS_ComprobanteInfo.eCFDDirection.Recibido, folder, 0, table)

            Assert.Equal("Vigente", result.Rows(0)("Estado"))
            Assert.True(CBool(result.Rows(0)("IsValidated")))
            Assert.Equal("EKU9003173C9", result.Rows(0)("EmisorRFC"))
            Assert.Equal(36, CStr(result.Rows(0)("UUID")).Length)
            Assert.False(CBool(result.Rows(1)("IsValidated")))
            Assert.Contains("timbrado", CStr(result.Rows(1)("reasonError")))
        Finally
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

End Class
