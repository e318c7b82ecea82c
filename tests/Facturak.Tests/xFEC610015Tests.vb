Imports LORVAVEX.MINETRA.Satelites.Facturak

''' <summary>The CFD import console (xFEC610015) as the start opens it, over a folder of received CFDIs.</summary>
Public Class xFEC610015Tests

    ''' <summary>
    ''' F42: "Importar de Pac" validates the folder's files against the SAT stand-in, which doesn't know an unstamped UUID,
    ''' so none is imported; clearing the result moves the file to the folder's Procesados.
    ''' </summary>
    <Fact>
    Public Sub ImportValidatesTheFolderAgainstTheSatAndMovesTheCheckedFilesToProcessed()
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "xFEC610015Tests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        IO.File.WriteAllText(IO.Path.Combine(Folder, "a.xml"),
            "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3"" xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" Version=""3.3"" Serie=""R"" Folio=""9"" " &
            "Fecha=""2026-03-02T10:00:00"" FormaPago=""03"" MetodoPago=""PUE"" SubTotal=""100.00"" Moneda=""MXN"" Total=""116.00"" TipoDeComprobante=""I"">" &
            "<cfdi:Emisor Rfc=""AAA010101AAA"" Nombre=""Proveedor""/><cfdi:Receptor Rfc=""XAXX010101000"" Nombre=""Empresa"" UsoCFDI=""G03""/>" &
            "<cfdi:Complemento><tfd:TimbreFiscalDigital Version=""1.1"" UUID=""" & Guid.NewGuid().ToString().ToUpperInvariant() & """ FechaTimbrado=""2026-03-02T10:01:00""/></cfdi:Complemento></cfdi:Comprobante>")
        Using Console = CType(FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC610015"}), xFEC610015)
            If New BusinessLayer.Interfaces.CLS_InterfaseBetaConfigBAL().LoadConfiguration() Is Nothing Then
                Call New BusinessLayer.Interfaces.CLS_InterfaseBetaConfigBAL().Save(New EntityObjects.Interfaces.CLS_InterfaseBetaConfigInfo With {.ImportPath = Folder})
            End If
            gGeneralConfig.ValidateXMLforWebService = False
            gGeneralConfig.ImportedDirectory = IO.Path.Combine(Folder, "Importados")
            Console.Path = Folder
            Console.AutoProcess = True
            Console.Show()
            Dim Grid = CType(Console.Controls.Find("XtraImportCFDGrid1", True)(0), XtraImportCFDGrid)
            Dim Files = CType(Grid.ValidatedFilesGridControl.DataSource, DataTable)
            Assert.Equal(1, Files.Rows.Count)
            Assert.Equal("G03", Files.Rows(0)("UsoCFDI"))

            Console.Controls.Find("RibbonControl", True).OfType(Of DevExpress.XtraBars.Ribbon.RibbonControl)().Single().Items.Cast(Of DevExpress.XtraBars.BarItem)().Single(Function(i) i.Caption = "Importar de Pac").PerformClick()

            Assert.Equal(4, CInt(Files.Rows(0)("Estatus")))
            Assert.False(CBool(Files.Rows(0)("IsValidated")))
            Assert.False(IO.Directory.Exists(gGeneralConfig.ImportedDirectory))
            Assert.True(IO.File.Exists(IO.Path.Combine(Folder, "Procesados", "a.xml")))
        End Using
    End Sub

End Class
