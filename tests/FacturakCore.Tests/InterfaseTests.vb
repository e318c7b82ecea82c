Imports System.Configuration
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.Satelites.Facturak

''' <summary>
''' Interfaz de archivos de ventas: un archivo de su formato ([cfd], [receptor], [impuesto_trasladado] y un [concepto] por
''' partida, renglones "campo;valor") queda como operación en las tablas de intercambio de la base de la interfaz, y el
''' archivo pasa a la carpeta del mes.
''' </summary>
Public Class InterfaseTests

    <Fact>
    Public Sub UnArchivoDeVentasQuedaComoOperacionConSusPartidas()
        Dim connection As String = Settings.Value("InterfaseConnectionString")
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "FacturakCoreTests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Dim control As String = "VTA-" & Guid.NewGuid().ToString("N").Substring(0, 8)
        IO.File.WriteAllLines(IO.Path.Combine(folder, "venta.txt"), {
            "[cfd]", "serie;A", "tipodecomprobante;FACTURA", "formadepago;01", "condicionesdepago;CONTADO", "metododepago;PUE",
            "mensajepdf;" & control, "numcliente;C001", "subtotal;300", "descuento;0", "total;348", "ruta;R1",
            "[receptor]", "rfc;XAXX010101000", "razonsocial;PUBLICO EN GENERAL", "cp;64000", "email1;cliente@example.com",
            "[impuesto_trasladado]", "tasa;16", "importe;48",
            "[concepto]", "codigo;P1", "cantidad;2", "unidad;PZA", "descripcion;Producto uno", "precio;100", "importe;200",
            "[concepto]", "codigo;P2", "cantidad;1", "unidad;PZA", "descripcion;Producto dos", "precio;100", "importe;100"})
        Dim previous As String = gSystemConfig.InputDirectory
        Try
            gSystemConfig.InputDirectory = folder
            Call New DataLayer.Interfaces.CLS_SoldeniaInterfaseSalesDAO(connection).ImportDocuments()

            Dim operacion As DataTable = SqlHelper.ExecuteDatatable(String.Format("select * from InterfaseOperacion where NumeroControl = '{0}'", control), connection)
            Assert.Equal(1, operacion.Rows.Count)
            Assert.Equal("A", operacion.Rows(0)("FolioSerie"))
            Assert.Equal(348D, CDec(operacion.Rows(0)("TotalImporte")))
            Assert.Equal("XAXX010101000", operacion.Rows(0)("ReceptorRfc"))
            Dim detalle As DataTable = SqlHelper.ExecuteDatatable(String.Format("select * from InterfaseOperacionDetalle where OperacionId = {0} order by Id", operacion.Rows(0)("Id")), connection)
            Assert.Equal(2, detalle.Rows.Count)
            Assert.Equal("Producto dos", detalle.Rows(1)("Descripcion"))
            Assert.Equal(100D, CDec(detalle.Rows(1)("Importe")))
            Assert.False(IO.File.Exists(IO.Path.Combine(folder, "venta.txt")))
            Assert.True(IO.File.Exists(IO.Path.Combine(folder, Format(Now, "_yyyyMM"), "A", "venta.txt")))
        Finally
            gSystemConfig.InputDirectory = previous
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

End Class
