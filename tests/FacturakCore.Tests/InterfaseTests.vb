Imports System.Configuration
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.Satelites.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.ModEnums
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions

''' <summary>
''' Interfaz de archivos de ventas: un archivo de su formato ([cfd], [receptor], [impuesto_trasladado] y un [concepto] por
''' partida, renglones "campo;valor") queda como operación en las tablas de intercambio de la base de la interfaz, y el
''' archivo pasa a la carpeta del mes.
''' </summary>
Public Class InterfaseTests

    ''' <summary>
    ''' Builds a sales file with two concept lines and imports it through ImportaVenta. The checks
    ''' run inside the callback, while the temporary folder still exists. The figures agree with
    ''' each other: the concepts are 2 × 100 = 200 and 1 × 100 = 100, so the subtotal is 300; 16% of
    ''' 300 is 48, and 300 + 48 gives the total of 348.
    ''' </summary>
    <Fact>
    Public Sub UnArchivoDeVentasQuedaComoOperacionConSusPartidas()
        ' Eight hex characters of a new GUID make a control value for this run only. The test
        ' writes it in the mensajepdf field and later looks for it in the NumeroControl column, so
        ' rows left by earlier runs do not match.
        Dim control As String = "VTA-" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' Each string becomes one line of venta.txt. A bracketed line opens a section, and each
        ' "campo;valor" line fills a field of that section, so the two [concepto] sections become
        ' the two detail rows checked below.
        ImportaVenta({
            "[cfd]", "serie;A", "tipodecomprobante;FACTURA", "formadepago;01", "condicionesdepago;CONTADO", "metododepago;PUE",
            "mensajepdf;" & control, "numcliente;C001", "subtotal;300", "descuento;0", "total;348", "ruta;R1",
            "[receptor]", "rfc;XAXX010101000", "razonsocial;PUBLICO EN GENERAL", "cp;64000", "email1;cliente@example.com",
            "[impuesto_trasladado]", "tasa;16", "importe;48",
            "[concepto]", "codigo;P1", "cantidad;2", "unidad;PZA", "descripcion;Producto uno", "precio;100", "importe;200",
            "[concepto]", "codigo;P2", "cantidad;1", "unidad;PZA", "descripcion;Producto dos", "precio;100", "importe;100"},
            Sub(connection, folder)
                ' Looks up the operation by the control value. One matching row means the file
                ' produced exactly one operation.
                Dim operacion As DataTable = Database(connection).ExecuteDatatable("select * from InterfaseOperacion where NumeroControl = @p0", Parameters(control))
                Assert.Equal(1, operacion.Rows.Count)
                Assert.Equal("A", operacion.Rows(0)("FolioSerie"))
                Assert.Equal(348D, CDec(operacion.Rows(0)("TotalImporte")))
                Assert.Equal("XAXX010101000", operacion.Rows(0)("ReceptorRfc"))
                ' Ordering by Id keeps the detail rows in insertion order, so row 1 is the second
                ' [concepto] section.
                Dim detalle As DataTable = Database(connection).ExecuteDatatable("select * from InterfaseOperacionDetalle where OperacionId = @p0 order by Id", Parameters(operacion.Rows(0)("Id")))
                Assert.Equal(2, detalle.Rows.Count)
                Assert.Equal("Producto dos", detalle.Rows(1)("Descripcion"))
                Assert.Equal(100D, CDec(detalle.Rows(1)("Importe")))
                ' After a successful import the file is no longer in the input folder.
                Assert.False(IO.File.Exists(IO.Path.Combine(folder, "venta.txt")))
                ' The file moves to a subfolder named after the month (for example _202601) and
                ' then the series "A". Format is evaluated here, at assertion time.
                Assert.True(IO.File.Exists(IO.Path.Combine(folder, Format(Now, "_yyyyMM"), "A", "venta.txt")))
            End Sub)
    End Sub

    ''' <summary>Un renglón en blanco entre secciones no detiene el archivo, y el último renglón de la partida se lee con su nombre.</summary>
    <Fact>
    Public Sub UnArchivoDeVentasConRenglonEnBlancoYLaDescripcionAlFinalQuedaCompleto()
        ' Same control scheme as the first test, so this run's operation is found only by its own
        ' value.
        Dim control As String = "VTA-" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' The empty string after the [cfd] section writes a blank line into the file. Descripcion
        ' comes last in the only [concepto], after importe. The totals fit: 200 plus 16% (32) is
        ' 232.
        ImportaVenta({
            "[cfd]", "serie;A", "tipodecomprobante;FACTURA", "formadepago;01", "metododepago;PUE", "mensajepdf;" & control, "subtotal;200", "descuento;0", "total;232",
            "",
            "[receptor]", "rfc;XAXX010101000", "razonsocial;PUBLICO EN GENERAL",
            "[impuesto_trasladado]", "tasa;16", "importe;32",
            "[concepto]", "codigo;P1", "cantidad;2", "precio;100", "importe;200", "descripcion;Producto uno"},
            Sub(connection, folder)
                ' The join reaches the detail rows through the control value without reading the
                ' operation row first. Exactly one row is expected, because there is a single
                ' concept.
                Dim detalle As DataTable = Database(connection).ExecuteDatatable("select d.* from InterfaseOperacionDetalle d join InterfaseOperacion o on o.Id = d.OperacionId where o.NumeroControl = @p0", Parameters(control))
                Assert.Equal(1, detalle.Rows.Count)
                Assert.Equal("Producto uno", detalle.Rows(0)("Descripcion"))
                Assert.Equal(200D, CDec(detalle.Rows(0)("Importe")))
            End Sub)
    End Sub

    ''' <summary>Deja el archivo de ventas en una carpeta de entrada nueva, lo importa con la interfaz de ventas y revisa el resultado.</summary>
    Private Shared Sub ImportaVenta(ByVal Lineas As String(), ByVal Revisa As Action(Of String, String))
        ' Every import in these tests writes to the interface database named by
        ' InterfaseConnectionString.
        Dim connection As String = Settings.Value("InterfaseConnectionString")
        ' A folder named by a new GUID under the temp path keeps parallel or repeated runs apart.
        ' Deleting it in Finally removes the month subfolder too.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "FacturakCoreTests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        ' The importer picks up files from the folder, so venta.txt must be written before the
        ' switch of InputDirectory below.
        IO.File.WriteAllLines(IO.Path.Combine(folder, "venta.txt"), Lineas)
        ' gSystemConfig is global state that other tests share, so its current value is saved and
        ' put back in Finally, even when the import or a check throws.
        Dim previous As String = gSystemConfig.InputDirectory
        Try
            gSystemConfig.InputDirectory = folder
            ' The importer is given only the connection. It reaches the folder through
            ' gSystemConfig.InputDirectory, which is why that setting is changed first.
            Call New DataLayer.Interfaces.CLS_SoldeniaInterfaseSalesDAO(connection).ImportDocuments()
            ' Revisa runs before the Finally block, so the moved file can still be checked on
            ' disk.
            Revisa(connection, folder)
        Finally
            gSystemConfig.InputDirectory = previous
            ' The recursive delete also removes whatever the importer moved into subfolders.
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    ''' <summary>
    ''' Writes four header files and three detail files in one folder and imports them in a single
    ''' run. Two well-formed pairs must become operations; Header3 must fail and Header4 must be
    ''' left waiting.
    ''' </summary>
    <Fact>
    Public Sub LosArchivosTordeLixBuenosQuedanComoOperacionYElMaloSeReporta()
        Dim connection As String = Settings.Value("InterfaseConnectionString")
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "FacturakCoreTests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        ' Ticks modulo 100000000 gives at most eight digits. Even folio + 3 stays well inside
        ' Integer, and the value changes between runs, so earlier rows are unlikely to share these
        ' control numbers.
        Dim folio As Integer = CInt(Now.Ticks Mod 100000000)
        ' Encabezado: remisión, folio, observación, subtotal, tasa, IVA, total (20), receptor (21-32), moneda (33) y paridad (43).
        Dim encabezado = Function(f As String, subtotal As String)
                             ' Forty-four empty fields (indices 0 to 43) give the comma-separated
                             ' header line its full width before the used positions are filled.
                             Dim campos = Enumerable.Repeat("", 44).ToArray()
                             ' A subtotal of 200 with IVA of 32 at rate 0.16 matches the total of
                             ' 232 in field 20. The caller passes the subtotal, so Header3 can
                             ' receive a non-numeric one.
                             campos(1) = "REM" & f : campos(2) = f : campos(4) = subtotal : campos(6) = "0.16" : campos(7) = "32" : campos(20) = "232"
                             campos(21) = "XAXX010101000" : campos(22) = "PUBLICO EN GENERAL" : campos(31) = "64000" : campos(33) = "MXP" : campos(43) = "1"
                             Return String.Join(",", campos)
                         End Function
        ' Partida: folio, renglón, cantidad, unidad, código, descripción, valor unitario, importe, folio final, clave SAT, tasa e IVA.
        Dim partida = Function(f As String, descripcion As String) String.Join(",", {"D", f, "", "1", "2", "H87", "", "P1", descripcion, "", "50", "100", f, "", "01010101", "0.16", "16"})
        ' Header1 and Detail1 share the folio, and Detail1 carries two partidas of importe 100,
        ' which add up to the subtotal of 200.
        IO.File.WriteAllLines(IO.Path.Combine(folder, "Header1.csv"), {encabezado(CStr(folio), "200")})
        IO.File.WriteAllLines(IO.Path.Combine(folder, "Detail1.csv"), {partida(CStr(folio), "Producto uno"), partida(CStr(folio), "Producto dos")})
        IO.File.WriteAllLines(IO.Path.Combine(folder, "Header2.csv"), {encabezado(CStr(folio + 1), "200")})
        IO.File.WriteAllLines(IO.Path.Combine(folder, "Detail2.csv"), {partida(CStr(folio + 1), "Producto tres")})
        ' "doscientos" in the subtotal position is the bad value that makes this header fail.
        IO.File.WriteAllLines(IO.Path.Combine(folder, "Header3.csv"), {encabezado(CStr(folio + 2), "doscientos")})
        IO.File.WriteAllLines(IO.Path.Combine(folder, "Detail3.csv"), {partida(CStr(folio + 2), "Producto cuatro")})
        ' Header4 has no Detail4.csv, so this header is left in the folder.
        IO.File.WriteAllLines(IO.Path.Combine(folder, "Header4.csv"), {encabezado(CStr(folio + 3), "200")})
        Dim previous As String = gSystemConfig.InputDirectory
        Try
            gSystemConfig.InputDirectory = folder
            ' One call handles every file in the folder, good and bad together.
            Call New DataLayer.Interfaces.CLS_TordeLixDAO(connection).ImportDocuments()

            ' Only the first three folios are queried. folio + 2 is included so that the array
            ' check below shows it left no operation.
            Dim operaciones As DataTable = Database(connection).ExecuteDatatable("select * from InterfaseOperacion where NumeroControl in (@p0, @p1, @p2) order by NumeroControl", Parameters(CStr(folio), CStr(folio + 1), CStr(folio + 2)))
            ' Only folio and folio + 1 come back, in that order because of "order by
            ' NumeroControl".
            Assert.Equal({CStr(folio), CStr(folio + 1)}, operaciones.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("NumeroControl"))).ToArray())
            ' The header lines built above write no series field, yet the row carries "SE", so
            ' that value comes from this importer.
            Assert.Equal("SE", operaciones.Rows(0)("FolioSerie"))
            ' The Subtotal column is checked directly here, unlike the other importers, where
            ' TotalImporte is checked.
            Assert.Equal(200D, CDec(operaciones.Rows(0)("Subtotal")))
            Dim detalle As DataTable = Database(connection).ExecuteDatatable("select * from InterfaseOperacionDetalle where OperacionId = @p0 order by Id", Parameters(operaciones.Rows(0)("Id")))
            Assert.Equal({"Producto uno", "Producto dos"}, detalle.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Descripcion"))).ToArray())
            ' The asserted value is an empty string, not DBNull. The cell must hold "" for this
            ' check to pass.
            Assert.Equal("", detalle.Rows(0)("FhaPedimento"))
            ' With this importer the detail file moves under the month folder with no series
            ' subfolder.
            Assert.True(IO.File.Exists(IO.Path.Combine(folder, Format(Now, "_yyyyMM"), "Detail1.csv")))
            ' El archivo con un subtotal que no es número no deja operación: se reporta y se queda en la carpeta.
            Assert.Contains(EntityObjects.MOD_Interfase.Mensajes, Function(m) m.Contains("ErrorImportacion:Header3.csv"))
            ' The failing header stays where it was.
            Assert.True(IO.File.Exists(IO.Path.Combine(folder, "Header3.csv")))
            ' Un encabezado cuyo detalle aún no llega espera en la carpeta.
            Assert.True(IO.File.Exists(IO.Path.Combine(folder, "Header4.csv")))
        Finally
            gSystemConfig.InputDirectory = previous
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    ''' <summary>Archivos genéricos (.dig con sus partidas .cpo, y .pag de pagos cuando no hay .dig): los buenos quedan en las tablas de intercambio, el mal formado se reporta.</summary>
    <Fact>
    Public Sub LosArchivosGenericosBuenosQuedanEnLaInterfazYElMaloSeReporta()
        ' Same connection, folder and global-setting pattern as ImportaVenta, written out here
        ' because this test runs the importer twice.
        Dim connection As String = Settings.Value("InterfaseConnectionString")
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "FacturakCoreTests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        ' An "HHmmssff" time stamp makes the control. Each document adds its own suffix, so "like
        ' control%" finds only this run's rows.
        Dim control As String = "G" & Now.ToString("HHmmssff")
        ' Encabezado 3.3: emisor, tipo, folio, serie, sucursal, forma y método de pago, moneda, control, receptor, uso, importes (42-53); sin impuestos locales (84).
        Dim dig = Function(n As String)
                      ' Eighty-six empty fields (0 to 85) fill the pipe-separated header. Unset
                      ' positions stay empty.
                      Dim c = Enumerable.Repeat("", 86).ToArray()
                      ' Field 14 receives control & n, which later appears as NumeroControl. Field
                      ' 4 receives n as the folio.
                      c(1) = "3.3" : c(2) = "EKU9003173C9" : c(3) = "FACTURA" : c(4) = n : c(5) = "A" : c(6) = "1" : c(8) = "01" : c(10) = "PUE" : c(12) = "MXN" : c(13) = "1" : c(14) = control & n
                      ' The amounts fit: 100 plus tax 16 gives 116 in field 53. Fields 80, 81 and
                      ' 83 are set to zero.
                      c(20) = "XAXX010101000" : c(22) = "PUBLICO EN GENERAL" : c(32) = "64000" : c(41) = "G03" : c(42) = "100" : c(51) = "16" : c(52) = "16" : c(53) = "116" : c(80) = "0" : c(81) = "0" : c(83) = "0"
                      Return String.Join("|", c)
                  End Function
        ' Partida: clave SAT, cantidad, unidad, descripción, valor unitario, importe (16), pedimento en cero (21-23).
        Dim partida = Enumerable.Repeat("0", 47).ToArray()
        ' The partida starts as 47 zeros. Fields that hold text or amounts are overwritten, and
        ' field 0 is cleared.
        partida(0) = "" : partida(2) = "01010101" : partida(4) = "H87" : partida(5) = "PIEZA" : partida(8) = "Producto" : partida(9) = "100" : partida(16) = "100"
        ' Positions 24 to 33 are set empty rather than zero.
        For i = 24 To 33 : partida(i) = "" : Next
        ' Every .cpo file in this test, including F3.cpo, gets this same single partida line.
        Dim cpo As String = String.Join("|", partida)
        ' Pago: encabezado H (control, emisor, receptor, fecha, forma, moneda, monto en 23, estatus) y su documento D.
        Dim pago = Function(n As String)
                       ' The payment is two arrays: a 48-field header defaulting to "" and a
                       ' 32-field document defaulting to "0".
                       Dim h = Enumerable.Repeat("", 48).ToArray(), d = Enumerable.Repeat("0", 32).ToArray()
                       ' Field 23 holds the amount, 116, which the check on Monto expects. The
                       ' header's control, control & n, lands in NoDeControl.
                       h(0) = "H" : h(1) = "1.0" : h(2) = control & n : h(4) = "EKU9003173C9" : h(5) = "XAXX010101000" : h(8) = "2026-01-05T10:00:00" : h(9) = "03" : h(10) = "MXN" : h(11) = "1" : h(12) = "1" : h(23) = "116" : h(24) = "A"
                       For i = 37 To 47 : h(i) = "0" : Next
                       ' Field 1 receives a fresh GUID string. Field 3 links the document to folio
                       ' n, with amounts of 116.
                       d(0) = "D" : d(1) = Guid.NewGuid().ToString() : d(2) = "A" : d(3) = n : d(4) = "MXN" : d(5) = "MXN" : d(6) = "PPD" : d(9) = "116" : d(10) = "116"
                       For i = 12 To 21 : d(i) = "" : Next
                       ' Returns the H line and the D line in that order. WriteAllLines writes
                       ' them as two lines of the .pag file.
                       Return {String.Join("|", h), String.Join("|", d)}
                   End Function
        Dim previous As String = gSystemConfig.InputDirectory
        Try
            gSystemConfig.InputDirectory = folder
            ' Writes F1 and F2 as good .dig/.cpo pairs that share the partida line.
            For Each n In {"1", "2"}
                IO.File.WriteAllText(IO.Path.Combine(folder, "F" & n & ".dig"), dig(n))
                IO.File.WriteAllText(IO.Path.Combine(folder, "F" & n & ".cpo"), cpo)
            Next
            ' F3.dig has only three fields, far fewer than the 86 a good header has, so it is the
            ' malformed document.
            IO.File.WriteAllText(IO.Path.Combine(folder, "F3.dig"), "|3.3|EKU9003173C9|FACTURA")
            IO.File.WriteAllText(IO.Path.Combine(folder, "F3.cpo"), cpo)
            ' The first run takes the .dig files, before any .pag file exists.
            Call New DataLayer.Interfaces.CLS_FilesGenericDAO(connection).ImportDocuments()
            ' The failed F3.dig remains in the input folder. Deleting it leaves no .dig, so the
            ' second run goes on to the .pag files.
            IO.File.Delete(IO.Path.Combine(folder, "F3.dig"))
            IO.File.WriteAllLines(IO.Path.Combine(folder, "P1.pag"), pago("1"))
            IO.File.WriteAllLines(IO.Path.Combine(folder, "P2.pag"), pago("2"))
            ' P3 holds two header lines and no D line, which the importer reports as a format
            ' error.
            IO.File.WriteAllLines(IO.Path.Combine(folder, "P3.pag"), {pago("3")(0), pago("4")(0)})
            ' The second run over the same folder imports the payments.
            Call New DataLayer.Interfaces.CLS_FilesGenericDAO(connection).ImportDocuments()

            ' The like pattern also matches P-file controls, but only InterfaseOperacion is
            ' queried here, so just the two .dig documents should appear.
            Dim operaciones As DataTable = Database(connection).ExecuteDatatable("select NumeroControl, TotalImporte from InterfaseOperacion where NumeroControl like @p0 order by NumeroControl", Parameters(control & "%"))
            Assert.Equal({control & "1", control & "2"}, operaciones.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("NumeroControl"))).ToArray())
            ' Payment headers are stored in PagoEncabezado under NoDeControl. P3's controls,
            ' control & "3" and control & "4", must be missing.
            Dim pagos As DataTable = Database(connection).ExecuteDatatable("select NoDeControl, Monto from PagoEncabezado where NoDeControl like @p0 order by NoDeControl", Parameters(control & "%"))
            Assert.Equal({control & "1", control & "2"}, pagos.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("NoDeControl"))).ToArray())
            ' Row 0 is control & "1", and its Monto comes from field 23, 116.
            Assert.Equal(116D, CDec(pagos.Rows(0)("Monto")))
            ' The failure of the first run stays in MOD_Interfase.Mensajes while the second run
            ' executes, so it can still be checked here.
            Assert.Contains(EntityObjects.MOD_Interfase.Mensajes, Function(m) m.Contains("ErrorImportacion:F3.dig"))
            Assert.Contains(EntityObjects.MOD_Interfase.Mensajes, Function(m) m.Contains("ErrorImportacion:P3.pag:Error de formato"))
        Finally
            gSystemConfig.InputDirectory = previous
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    ''' <summary>Modo Terra: la factura que la base de la interfaz no recibe, ya movida a la carpeta de su serie, pasa a Error con su .RES, y la siguiente se lee.</summary>
    <Fact>
    Public Sub EnModoTerraLaFacturaQueLaBaseNoRecibeSeReportaYSigueLaSiguiente()
        ' This test also creates its own GUID-named temp folder, removed in Finally.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "FacturakCoreTests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        ' One 86-field header, never given a folio, is reused for both files, so FAC_1 and FAC_2
        ' carry the same control value in field 14.
        Dim c = Enumerable.Repeat("", 86).ToArray()
        c(1) = "3.3" : c(2) = "EKU9003173C9" : c(3) = "FACTURA" : c(5) = "A" : c(12) = "MXN" : c(14) = "T" & Now.ToString("HHmmssff") : c(20) = "XAXX010101000"
        ' An anonymous object captures the three global settings this test changes, so Finally can
        ' restore each one.
        Dim previous = New With {gSystemConfig.InputDirectory, gSystemConfig.OutputDirectory, gSystemConfig.FeedBackProcess}
        Try
            ' The output folder lies inside the temp folder, so the recursive delete removes it as
            ' well.
            gSystemConfig.InputDirectory = folder : gSystemConfig.OutputDirectory = IO.Path.Combine(folder, "salida")
            ' Switching FeedBackProcess to this mode is what produces the Error subfolder and the
            ' .RES files checked below.
            gSystemConfig.FeedBackProcess = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_ConfiguracionInfo.eFeedBackProcess.Facturak_To_Terra
            For Each n In {"1", "2"}
                IO.File.WriteAllText(IO.Path.Combine(folder, "FAC_" & n & ".dig"), String.Join("|", c))
                ' Each .dig gets an empty .cpo file.
                IO.File.WriteAllText(IO.Path.Combine(folder, "FAC_" & n & ".cpo"), "")
            Next
            ' Only the database name in the connection string is replaced, so the import fails
            ' when it writes to the database. If "efact_interface" is not in the setting, Replace
            ' leaves the string as it is.
            Call New DataLayer.Interfaces.CLS_FilesGenericDAO(Settings.Value("InterfaseConnectionString").Replace("efact_interface", "efact_nohay")).ImportDocuments()

            For Each n In {"1", "2"}
                ' The failed file has already been moved to the month and series folder, and then
                ' into Error beneath it.
                Assert.True(IO.File.Exists(IO.Path.Combine(folder, Format(Now, "_yyyyMM"), "A", "Error", "FAC_" & n & ".dig")))
                ' The .RES file has the same base name as the document and stays in the input
                ' folder. Both files having one proves the failure of FAC_1 did not stop FAC_2.
                Assert.True(IO.File.Exists(IO.Path.Combine(folder, "FAC_" & n & ".RES")))
            Next
        Finally
            gSystemConfig.InputDirectory = previous.InputDirectory : gSystemConfig.OutputDirectory = previous.OutputDirectory : gSystemConfig.FeedBackProcess = previous.FeedBackProcess
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    ''' <summary>Fenmeren: un .dig con su .cpo de partidas queda como operación en la interfaz y ambos pasan a la carpeta del mes y su serie; un .dig sin .cpo se reporta.</summary>
    <Fact>
    Public Sub LosArchivosDeFenmerenQuedanEnLaInterfazYElQueNoTieneDetalleSeReporta()
        ' Same connection and folder pattern as the other importer tests.
        Dim connection As String = Settings.Value("InterfaseConnectionString")
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "FacturakCoreTests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        ' The control is based on the time, and both .dig files written below carry it.
        Dim control As String = "M" & Now.ToString("HHmmssff")
        ' Encabezado: tipo, folio, serie, sucursal, forma y método de pago, moneda, control (12), receptor (16, 18), importes (34, 39-41).
        Dim c = Enumerable.Repeat("", 53).ToArray()
        ' Field 2 is the folio "7" and field 3 the series "A", which names the subfolder checked
        ' below.
        c(1) = "FAC" : c(2) = "7" : c(3) = "A" : c(4) = "1" : c(6) = "01" : c(8) = "PUE" : c(10) = "MXN" : c(11) = "1" : c(12) = control
        ' The amounts fit: 100 plus 16 of tax gives the 116 expected in TotalImporte.
        c(16) = "XAXX010101000" : c(18) = "PUBLICO EN GENERAL" : c(28) = "64000" : c(34) = "100" : c(39) = "16" : c(40) = "16" : c(41) = "116"
        Dim previous As String = gSystemConfig.InputDirectory
        Try
            gSystemConfig.InputDirectory = folder
            IO.File.WriteAllText(IO.Path.Combine(folder, "F1.dig"), String.Join("|", c))
            ' The detail file uses an upper-case .CPO extension. The operation asserted for F1
            ' shows it is still paired with F1.dig.
            IO.File.WriteAllText(IO.Path.Combine(folder, "F1.CPO"), "||1|PZA||P1|Producto|100|0|0|16|16|100|")
            ' F2.dig repeats F1's header, control included, but has no detail file.
            IO.File.WriteAllText(IO.Path.Combine(folder, "F2.dig"), String.Join("|", c))
            ' A single run handles both files.
            Call New DataLayer.Interfaces.CLS_InterfaseFenmerenDAO(connection).ImportDocuments()

            Dim operaciones As DataTable = Database(connection).ExecuteDatatable("select TotalImporte from InterfaseOperacion where NumeroControl = @p0", Parameters(control))
            ' Single() throws unless exactly one row has this control. Since F1 and F2 share it,
            ' this also shows F2 left no operation.
            Assert.Equal(116D, CDec(operaciones.Rows.Cast(Of DataRow).Single()("TotalImporte")))
            Assert.True(IO.File.Exists(IO.Path.Combine(folder, Format(Now, "_yyyyMM"), "A", "F1.dig")))
            ' The message names the file and the reason.
            Assert.Contains(EntityObjects.MOD_Interfase.Mensajes, Function(m) m.Contains("ErrorImportacion:F2.dig:No encontré la tabla de detalle."))
        Finally
            gSystemConfig.InputDirectory = previous
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    ''' <summary>CFD 3.2: el XML con IVA retenido queda con el total que trae (ya sin la retención), y un XML mal formado en la carpeta se reporta sin detener a los demás.</summary>
    <Fact>
    Public Sub UnXMLDeCFD32ConRetencionQuedaConSuTotalYElMalFormadoSeReporta()
        ' Same connection and folder pattern as the other importer tests.
        Dim connection As String = Settings.Value("InterfaseConnectionString")
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "FacturakCoreTests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        ' The folio doubles as the key of the lookup: NumeroControl together with series "A".
        Dim folio As String = "R" & Now.ToString("HHmmssff")
        ' The stated total follows the 3.2 rule: subTotal 1000 + traslado 160 − retención 106.67 =
        ' 1053.33. The importer must store it as given, not work it out again.
        IO.File.WriteAllText(IO.Path.Combine(folder, "F1.xml"),
            "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3"" version=""3.2"" serie=""A"" folio=""" & folio & """ fecha=""2026-01-05T10:00:00"" formaDePago=""PAGO EN UNA SOLA EXHIBICION"" " &
            "metodoDePago=""Efectivo"" subTotal=""1000"" total=""1053.33"" Moneda=""MXN"" tipoDeComprobante=""ingreso""><cfdi:Emisor rfc=""EKU9003173C9""/>" &
            "<cfdi:Receptor rfc=""XAXX010101000"" nombre=""PUBLICO EN GENERAL""><cfdi:Domicilio calle=""Uno"" pais=""Mexico"" codigoPostal=""64000""/></cfdi:Receptor>" &
            "<cfdi:Conceptos><cfdi:Concepto cantidad=""1"" unidad=""PZA"" descripcion=""Servicio"" valorUnitario=""1000"" importe=""1000""/></cfdi:Conceptos>" &
            "<cfdi:Impuestos><cfdi:Retenciones><cfdi:Retencion impuesto=""IVA"" importe=""106.67""/></cfdi:Retenciones>" &
            "<cfdi:Traslados><cfdi:Traslado impuesto=""IVA"" tasa=""16"" importe=""160""/></cfdi:Traslados></cfdi:Impuestos></cfdi:Comprobante>")
        ' F2.xml breaks off in the middle of its start tag, so it cannot be parsed.
        IO.File.WriteAllText(IO.Path.Combine(folder, "F2.xml"), "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3"" version=""3.2""")
        Dim previous As String = gSystemConfig.InputDirectory
        Try
            gSystemConfig.InputDirectory = folder
            Call New DataLayer.Interfaces.CLS_XmlCfdV32(connection).ImportDocuments()

            ' Single() requires exactly one operation for this folio and series.
            Dim operacion As DataRow = Database(connection).ExecuteDatatable("select * from InterfaseOperacion where NumeroControl = @p0 and FolioSerie = @p1", Parameters(folio, "A")).Rows.Cast(Of DataRow).Single()
            Assert.Equal(1053.33D, CDec(operacion("TotalImporte")))
            ' The withheld IVA is kept in its own column.
            Assert.Equal(106.67D, CDec(operacion("IvaRetenido")))
            Assert.True(IO.File.Exists(IO.Path.Combine(folder, Format(Now, "_yyyyMM"), "A", "F1.xml")))
            ' This importer's message carries the full path, not the bare file name the others
            ' use.
            Assert.Contains(EntityObjects.MOD_Interfase.Mensajes, Function(m) m.Contains("ErrorImportacion:" & IO.Path.Combine(folder, "F2.xml")))
        Finally
            gSystemConfig.InputDirectory = previous
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    ''' <summary>Navision: dos XML de factura quedan como operaciones de la serie de su configuración (libro NavisionCfg, capturado en la configuración) y pasan a la carpeta de salida del mes; el que no es una factura no deja operación y se reporta.</summary>
    <Fact>
    Public Sub LosXMLDeNavisionBuenosQuedanComoOperacionYElMaloSeReporta()
        ' Only the entrada subfolder is created below. The salida path is set in the
        ' configuration, and the importer writes its output there.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "FacturakCoreTests", Guid.NewGuid().ToString("N"))
        Dim control As String = "N" & Now.ToString("HHmmssff")
        ' Returns the "NAV" series with its BookId, which the query below uses to find the header
        ' table.
        Dim serie As CLS_SerieInfo = SerieConLibro("NAV")
        ' These fields make up the configuration record. The input and output folders point into
        ' this run's temp folder.
        Dim config = New List(Of CLS_FieldValues) From {New CLS_FieldValues("SucursalId", Sucursal(), FieldType.decimal_data), New CLS_FieldValues("Serie", serie.Serie),
            New CLS_FieldValues("DirectorioDeEntrada", IO.Path.Combine(folder, "entrada")), New CLS_FieldValues("DirectorioDeSalida", IO.Path.Combine(folder, "salida")),
            New CLS_FieldValues("FormaPago", "Pago en una sola exhibición"), New CLS_FieldValues("CondicionesPago", "30 Dias"), New CLS_FieldValues("MetodoPago", "Efectivo")}
        ' Makes sure the configuration book's structure exists before reading or writing its
        ' record.
        Call New CLS_Book().VerifyBookStruct(Interfaces.CLS_XMLNavisionBAL.GetBookStructure("Facturak"), False)
        ' When a configuration record already exists its id is returned, and that record is
        ' updated instead of a second one being added.
        Dim id As Integer = New Interfaces.CLS_XMLNavisionBAL().GetDocumentId()
        If id > 0 Then Functions.UpdateinBook(Interfaces.CLS_XMLNavisionBAL.BookName, config, Nothing, id) Else Functions.InsertinBook(Interfaces.CLS_XMLNavisionBAL.BookName, config, Nothing)
        IO.Directory.CreateDirectory(IO.Path.Combine(folder, "entrada"))
        For Each n In {"1", "2"}
            IO.File.WriteAllText(IO.Path.Combine(folder, "entrada", "F" & n & ".xml"),
                "<Document><Invoice><currencyID>MXN</currencyID><referencenumber>" & control & n & "</referencenumber><sellToPersonalaccountID>C" & n & "</sellToPersonalaccountID>" &
                "<Lines><quantity>1</quantity><Type>Servicio</Type><accountID>A1</accountID><amountForeignCurrency>100</amountForeignCurrency></Lines>" &
                "<Lines><quantity>2</quantity><Type>Servicio</Type><accountID>A2</accountID><amountForeignCurrency>50.5</amountForeignCurrency></Lines></Invoice></Document>")
        Next
        ' F3.xml has no Invoice element, so it must not produce an operation.
        IO.File.WriteAllText(IO.Path.Combine(folder, "entrada", "F3.xml"), "<Document><Pedido><referencenumber>" & control & "3</referencenumber></Pedido></Document>")
        Try
            ' The configuration is loaded once and passed to every import call.
            Dim info = New Interfaces.CLS_XMLNavisionBAL().LoadGeneralConfiguracion()
            ' Sorting the paths imports F1, F2 and F3 in that order.
            For Each archivo In IO.Directory.GetFiles(IO.Path.Combine(folder, "entrada"), "*.xml").OrderBy(Function(f) f)
                Call New Interfaces.CLS_XMLNavisionBAL().ImportXMLMGARZA(New IO.FileInfo(archivo), info)
            Next

            ' Database(Nothing) uses the default connection, since this importer writes into the
            ' series' operations book, not into the interface tables. NUM_DOC > 0 limits the rows
            ' to numbered documents.
            Dim operaciones As DataTable = Database(Nothing).ExecuteDatatable(String.Format("select * from {0} where NUM_DOC > 0 and NoControl like @p0", New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA().GetHeaderTableName(serie.BookId)), Parameters(control & "%"))
            ' The query has no "order by", so the values are sorted before comparing.
            Assert.Equal({control & "1", control & "2"}, operaciones.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("NoControl"))).OrderBy(Function(c) c).ToArray())
            ' The expected 201 equals 1 × 100 plus 2 × 50.5, with no tax added.
            Assert.Equal(201D, CDec(operaciones.Rows(0)("TotalaPagar")))
            Assert.True(IO.File.Exists(IO.Path.Combine(folder, "salida", Format(Now, "_yyyyMM"), serie.Serie, "F1.xml")))
            ' The file that is not an invoice stays in entrada.
            Assert.True(IO.File.Exists(IO.Path.Combine(folder, "entrada", "F3.xml")))
            ' This importer writes a space after the colon in its messages, which the text checked
            ' here includes.
            Assert.Contains(EntityObjects.MOD_Interfase.Mensajes, Function(m) m.Contains("ErrorImportacion: F3.xml"))
        Finally
            ' Only the folder is removed. The configuration record and the series stay in the
            ' database.
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    ''' <summary>OnQ (PMS actual): dos archivos CSV del front desk (sin encabezado, un cargo por renglón) quedan como pre-facturas de la serie de su configuración (libro GalbedexOnQCfg), con los conceptos del catálogo eProduct, y pasan a Procesados; el que trae un importe que no es número no deja pre-factura y se queda.</summary>
    <Fact>
    Public Sub LosCSVDeOnQBuenosQuedanComoPreFacturaYElMaloSeQueda()
        ' A trailing separator is added because the paths below are built by plain string
        ' concatenation.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "FacturakCoreTests", Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        Dim control As String = "Q" & Now.ToString("HHmmssff")
        ' The OnQ series supplies the BookId that selects the header table queried below.
        Dim serie As CLS_SerieInfo = SerieConLibro("ONQ")
        ' Three mode fields, all set to zero, are added to the base configuration that
        ' ConfiguracionOnQ writes.
        ConfiguracionOnQ(serie, folder, New CLS_FieldValues("TipoInterfaz", 0D, FieldType.decimal_data), New CLS_FieldValues("FacturaMasDeUnaRazon", 0D, FieldType.decimal_data), New CLS_FieldValues("TipoBusqueda", 0D, FieldType.decimal_data))
        ' Renglón: huésped (5), llegada (7) y salida (11), número de control (33), fecha, concepto e importe del cargo (53, 55, 56), orden (71).
        Dim cargo = Function(n As String, concepto As String, importe As String)
                        ' Each comma-separated row is 72 fields wide. Field 33 carries control &
                        ' n, the NoControl checked below.
                        Dim c = Enumerable.Repeat("", 72).ToArray()
                        c(5) = "HUESPED " & n : c(7) = "3/12/2026" : c(11) = "5/12/2026" : c(33) = control & n : c(53) = "4/12/2026" : c(55) = concepto : c(56) = importe : c(71) = "R" & n
                        Return String.Join(",", c)
                    End Function
        IO.Directory.CreateDirectory(folder)
        For Each n In {"1", "2"}
            ' Each good file holds a room charge, an ISH charge and a laundry charge under one
            ' control.
            IO.File.WriteAllLines(folder & "F" & n & ".csv", {cargo(n, "HABONQ SENCILLA", "1160"), cargo(n, "ISHONQ", "30"), cargo(n, "LAVANDERIA", "50")})
        Next
        ' "mil" is not a number, so F3 cannot be imported.
        IO.File.WriteAllLines(folder & "F3.csv", {cargo("3", "HABONQ SENCILLA", "mil")})
        Try
            For Each n In {"1", "2"}
                ' The files are CSV, but they are passed to GetDataXLS, which takes a FileInfo.
                Call New Interfaces.CLS_GalbedexOnQBAL().GetDataXLS(New IO.FileInfo(folder & "F" & n & ".csv"))
            Next
            ' xUnit's Assert.Throws matches the exact type, so the bad file must raise
            ' System.Exception itself, not a derived exception.
            Assert.Throws(Of Exception)(Function() New Interfaces.CLS_GalbedexOnQBAL().GetDataXLS(New IO.FileInfo(folder & "F3.csv")))

            ' Pre-invoices are read from the series' header table through the default connection,
            ' filtered to numbered rows of this run.
            Dim operaciones As DataTable = Database(Nothing).ExecuteDatatable(String.Format("select * from {0} where NUM_DOC > 0 and NoControl like @p0", New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA().GetHeaderTableName(serie.BookId)), Parameters(control & "%"))
            ' The values are sorted because the query sets no order.
            Assert.Equal({control & "1", control & "2"}, operaciones.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("NoControl"))).OrderBy(Function(c) c).ToArray())
            ' Habitación 1000 + IVA 160, lavandería 50, ISH 30.
            Assert.Equal(1240D, CDec(operaciones.Rows(0)("TotalaPagar")))
            ' Imported files move to a Procesados subfolder of the input folder.
            Assert.True(IO.File.Exists(folder & "Procesados" & IO.Path.DirectorySeparatorChar & "F1.csv"))
            Assert.True(IO.File.Exists(folder & "F3.csv"))
        Finally
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    ''' <summary>OnQ de Tampico, sin conceptos excluidos en la rejilla: el cargo de una habitación con IVA incluido (IVA configurado 16) queda como partida con su importe neto y su IVA, y el total es el cargo más el ISH.</summary>
    <Fact>
    Public Sub UnCSVDeTampicoConIVAIncluidoQuedaConSuImporteNetoYSuIVA()
        ' The path ends with a separator so that file names can be appended with &.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "FacturakCoreTests", Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        Dim control As String = "TQ" & Now.ToString("HHmmssff")
        ' Uses the same OnQ series, and so the same header table, as the previous test.
        Dim serie As CLS_SerieInfo = SerieConLibro("ONQ")
        ' TipoInterfaz 1 is the only extra field written to the configuration for this run.
        ConfiguracionOnQ(serie, folder, New CLS_FieldValues("TipoInterfaz", 1D, FieldType.decimal_data))
        ' Sin conceptos que no se facturan en la rejilla, como queda la configuración nueva.
        Database(Nothing).ExecuteNonQuery("delete from " & New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA().GetDetailTableName(Interfaces.CLS_GalbedexOnQBAL.BookName))
        ' Renglón: huésped (0), llegada (5) y salida (9), concepto e importe del cargo (36, 37), tipo y orden (38, 39).
        Dim cargo = Function(concepto As String, importe As String)
                        ' Rows in this layout are 42 fields wide. Field 0 holds the control, which
                        ' is later matched against Observaciones2.
                        Dim c = Enumerable.Repeat("", 42).ToArray()
                        ' Field 38 holds "FACTURA" and field 39 the order value "R1".
                        c(0) = control : c(5) = "3/12/2026" : c(9) = "5/12/2026" : c(36) = concepto : c(37) = importe : c(38) = "FACTURA" : c(39) = "R1"
                        Return String.Join(",", c)
                    End Function
        IO.Directory.CreateDirectory(folder)
        ' One room charge of 1160 and one ISH charge of 30.
        IO.File.WriteAllLines(folder & "T1.csv", {cargo("HABONQ SENCILLA", "1160"), cargo("ISHONQ", "30")})
        Try
            ' This layout is read by GetDataXLSTampico, not by GetDataXLS.
            Call New Interfaces.CLS_GalbedexOnQBAL().GetDataXLSTampico(New IO.FileInfo(folder & "T1.csv"))

            ' Single() requires exactly one pre-invoice for this control.
            Dim operacion As DataRow = Database(Nothing).ExecuteDatatable(String.Format("select * from {0} where NUM_DOC > 0 and Observaciones2 = @p0", New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA().GetHeaderTableName(serie.BookId)), Parameters(control)).Rows.Cast(Of DataRow).Single()
            ' Habitación 1000 + IVA 160, ISH 30.
            Assert.Equal(1000D, CDec(operacion("TOT_Importe")))
            ' With IVA at 16 the net amount is 1160 / 1.16 = 1000, and the remaining 160 is the
            ' IVA.
            Assert.Equal(160D, CDec(operacion("IVACalculado")))
            ' The expected total is the raw charge 1160 plus the ISH 30, which gives 1190.
            Assert.Equal(1190D, CDec(operacion("TotalaPagar")))
        Finally
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    ''' <summary>Guarda la configuración OnQ (libro GalbedexOnQCfg) de la serie y la carpeta de entrada, con IVA 16, ISH 3 y los campos dados, y el catálogo del usuario: la habitación (el cargo incluye IVA) y el impuesto sobre hospedaje.</summary>
    Private Shared Sub ConfiguracionOnQ(ByVal serie As CLS_SerieInfo, ByVal folder As String, ByVal ParamArray campos() As CLS_FieldValues)
        ' The configuration book's structure must exist before GetDocumentId reads it.
        Call New CLS_Book().VerifyBookStruct(Interfaces.CLS_GalbedexOnQBAL.GetBookStructure("Facturak"), False)
        Dim config = New List(Of CLS_FieldValues) From {New CLS_FieldValues("Serie", serie.Serie), New CLS_FieldValues("DirectorioDeEntrada", folder),
            New CLS_FieldValues("IVAPorcentaje", 16D, FieldType.decimal_data), New CLS_FieldValues("ISHPorcentaje", 3D, FieldType.decimal_data)}
        ' The caller's fields go after the base fields and are written in the same insert or
        ' update.
        config.AddRange(campos)
        ' A positive id means a configuration record already exists, and it is updated instead of
        ' a new one being added.
        Dim id As Integer = New Interfaces.CLS_GalbedexOnQBAL().GetDocumentId()
        If id > 0 Then Functions.UpdateinBook(Interfaces.CLS_GalbedexOnQBAL.BookName, config, Nothing, id) Else Functions.InsertinBook(Interfaces.CLS_GalbedexOnQBAL.BookName, config, Nothing)
        ' Loads the current product catalog once, so each code can be checked before inserting.
        Dim productos As DataTable = New CLS_BookDataset("eProduct").HeaderTable
        ' The room product has TipoCuenta 1 and the ISH product TipoCuenta 0. Both are flagged
        ' GeneraISH.
        For Each p In {New With {.Codigo = "HABONQ", .Clave = "HAB", .TipoCuenta = 1D}, New With {.Codigo = "ISHONQ", .Clave = "ISH", .TipoCuenta = 0D}}
            ' DataTable.Select with a filter on CodigoProducto inserts the product only when it is
            ' missing, so repeated runs add no duplicates.
            If productos.Select(String.Format("CodigoProducto = '{0}'", p.Codigo)).Length = 0 Then
                Functions.InsertinBook("eProduct", New List(Of CLS_FieldValues) From {New CLS_FieldValues("CodigoProducto", p.Codigo), New CLS_FieldValues("Clave", p.Clave), New CLS_FieldValues("Descripcion", p.Codigo),
                                       New CLS_FieldValues("TipoCuenta", p.TipoCuenta, FieldType.decimal_data), New CLS_FieldValues("GeneraISH", 1D, FieldType.decimal_data)}, Nothing)
            End If
        Next
    End Sub

    ''' <summary>La serie de facturas Nombre, dada de alta con su libro de operaciones eFact_S(Nombre)09 (con la configuración general cargada, como al iniciar el programa).</summary>
    Private Shared Function SerieConLibro(ByVal Nombre As String) As CLS_SerieInfo
        ' Loads the general configuration only if it has not been loaded already.
        If gGeneralConfig Is Nothing Then gGeneralConfig = CLS_GeneralConfigBAL.LoadGeneralConfiguracion()
        Dim tipos As New CLS_TipoComprobanteBAL
        ' Creates the series with folios 1 to 1000 when none exists, typed as the comprobante type
        ' described "FACTURAS". First throws if no such type exists.
        If New CLS_SerieBAL().GetSeriesBySerie(Nombre) Is Nothing Then Call New CLS_SerieBAL().Save(New CLS_SerieInfo With {.Serie = Nombre, .OperationType = tipos.GetTiposComprobante().First(Function(t) t.Descripcion = "FACTURAS").Id, .Active = True, .FirstFolio = 1, .LastFolio = 1000, .NextFolio = 1}, True)
        ' Reads the series back, so the caller receives the stored record with its BookId.
        Return New CLS_SerieBAL().GetSeriesBySerie(Nombre)
    End Function

    ''' <summary>La sucursal que el usuario dio de alta (la primera); si no hay, se da de alta una.</summary>
    Private Shared Function Sucursal() As Integer
        ' The first stored branch is used whenever one exists.
        Dim sucursales = New CLS_SucursalBAL().GetSucursales()
        If sucursales.Count > 0 Then Return sucursales(0).Id
        ' With no branches, one is inserted, and the value InsertinBook returns is used as the
        ' branch id.
        Return Functions.InsertinBook("eFact_Sucursales", New List(Of CLS_FieldValues) From {New CLS_FieldValues("Nombre", "Matriz"), New CLS_FieldValues("RFC", "EKU9003173C9"), New CLS_FieldValues("CodigoPostal", "64000")}, Nothing)
    End Function

End Class
