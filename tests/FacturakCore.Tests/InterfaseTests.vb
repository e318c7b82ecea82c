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

    <Fact>
    Public Sub LosArchivosTordeLixBuenosQuedanComoOperacionYElMaloSeReporta()
        Dim connection As String = Settings.Value("InterfaseConnectionString")
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "FacturakCoreTests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Dim folio As Integer = CInt(Now.Ticks Mod 100000000)
        ' Encabezado: remisión, folio, observación, subtotal, tasa, IVA, total (20), receptor (21-32), moneda (33) y paridad (43).
        Dim encabezado = Function(f As String, subtotal As String)
                             Dim campos = Enumerable.Repeat("", 44).ToArray()
                             campos(1) = "REM" & f : campos(2) = f : campos(4) = subtotal : campos(6) = "0.16" : campos(7) = "32" : campos(20) = "232"
                             campos(21) = "XAXX010101000" : campos(22) = "PUBLICO EN GENERAL" : campos(31) = "64000" : campos(33) = "MXP" : campos(43) = "1"
                             Return String.Join(",", campos)
                         End Function
        ' Partida: folio, renglón, cantidad, unidad, código, descripción, valor unitario, importe, folio final, clave SAT, tasa e IVA.
        Dim partida = Function(f As String, descripcion As String) String.Join(",", {"D", f, "", "1", "2", "H87", "", "P1", descripcion, "", "50", "100", f, "", "01010101", "0.16", "16"})
        IO.File.WriteAllLines(IO.Path.Combine(folder, "Header1.csv"), {encabezado(CStr(folio), "200")})
        IO.File.WriteAllLines(IO.Path.Combine(folder, "Detail1.csv"), {partida(CStr(folio), "Producto uno"), partida(CStr(folio), "Producto dos")})
        IO.File.WriteAllLines(IO.Path.Combine(folder, "Header2.csv"), {encabezado(CStr(folio + 1), "200")})
        IO.File.WriteAllLines(IO.Path.Combine(folder, "Detail2.csv"), {partida(CStr(folio + 1), "Producto tres")})
        IO.File.WriteAllLines(IO.Path.Combine(folder, "Header3.csv"), {encabezado(CStr(folio + 2), "doscientos")})
        IO.File.WriteAllLines(IO.Path.Combine(folder, "Detail3.csv"), {partida(CStr(folio + 2), "Producto cuatro")})
        Dim previous As String = gSystemConfig.InputDirectory
        Try
            gSystemConfig.InputDirectory = folder
            Call New DataLayer.Interfaces.CLS_TordeLixDAO(connection).ImportDocuments()

            Dim operaciones As DataTable = SqlHelper.ExecuteDatatable(String.Format("select * from InterfaseOperacion where NumeroControl in ('{0}', '{1}', '{2}') order by NumeroControl", folio, folio + 1, folio + 2), connection)
            Assert.Equal({CStr(folio), CStr(folio + 1)}, operaciones.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("NumeroControl"))).ToArray())
            Assert.Equal("SE", operaciones.Rows(0)("FolioSerie"))
            Assert.Equal(200D, CDec(operaciones.Rows(0)("Subtotal")))
            Dim detalle As DataTable = SqlHelper.ExecuteDatatable(String.Format("select * from InterfaseOperacionDetalle where OperacionId = {0} order by Id", operaciones.Rows(0)("Id")), connection)
            Assert.Equal({"Producto uno", "Producto dos"}, detalle.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Descripcion"))).ToArray())
            Assert.Equal("", detalle.Rows(0)("FhaPedimento"))
            Assert.True(IO.File.Exists(IO.Path.Combine(folder, Format(Now, "_yyyyMM"), "Detail1.csv")))
            ' El archivo con un subtotal que no es número no deja operación: se reporta y se queda en la carpeta.
            Assert.Contains(EntityObjects.MOD_Interfase.Mensajes, Function(m) m.Contains("ErrorImportacion:Header3.csv"))
            Assert.True(IO.File.Exists(IO.Path.Combine(folder, "Header3.csv")))
        Finally
            gSystemConfig.InputDirectory = previous
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

End Class
