Imports LORVAVEX.MINETRA.Satelites.Facturak

''' <summary>The received CFD import (xFEC610114) as the start opens it, over a folder of received CFDIs.</summary>
Public Class xFEC610114Tests

    ''' <summary>F43: "Importar" validates the folder's CFDI against the SAT stand-in, which doesn't know it, and marks it invalid with the SAT's answer.</summary>
    <Fact>
    Public Sub ImportValidatesTheFolderAgainstTheSatAndMarksTheUnknownCfdiInvalid()
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "xFEC610114Tests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        IO.File.WriteAllText(IO.Path.Combine(Folder, "b.xml"),
            "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3"" xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" Version=""3.3"" Serie=""R"" Folio=""10"" " &
            "Fecha=""2026-03-02T10:00:00"" SubTotal=""100.00"" Moneda=""MXN"" Total=""116.00"" TipoDeComprobante=""I"">" &
            "<cfdi:Emisor Rfc=""AAA010101AAA"" Nombre=""Proveedor""/><cfdi:Receptor Rfc=""XAXX010101000"" Nombre=""Empresa""/>" &
            "<cfdi:Complemento><tfd:TimbreFiscalDigital Version=""1.1"" UUID=""" & Guid.NewGuid().ToString().ToUpperInvariant() & """ FechaTimbrado=""2026-03-02T10:01:00""/></cfdi:Complemento></cfdi:Comprobante>")
        Using Screen = CType(FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC610114"}), xFEC610114)
            If New BusinessLayer.Interfaces.CLS_InterfaseBetaConfigBAL().LoadConfiguration() Is Nothing Then
                Call New BusinessLayer.Interfaces.CLS_InterfaseBetaConfigBAL().Save(New EntityObjects.Interfaces.CLS_InterfaseBetaConfigInfo With {.ImportPath = Folder})
            End If
            gGeneralConfig.ValidateXMLforWebService = False
            gGeneralConfig.ImportedDirectory = IO.Path.Combine(Folder, "Importados")
            Screen.Path = Folder
            Screen.AutoProcess = True
            Screen.Show()
            Dim Grid = CType(Screen.Controls.Find("ImportCFDGrid1", True)(0), XtraImportCFDGrid)
            Dim Files = CType(Grid.ValidatedFilesGridControl.DataSource, DataTable)
            Assert.Equal(1, Files.Rows.Count)

            Screen.Controls.Find("RibbonControl", True).OfType(Of DevExpress.XtraBars.Ribbon.RibbonControl)().Single().Items.Cast(Of DevExpress.XtraBars.BarItem)().Single(Function(i) i.Caption = "Importar").PerformClick()

            Assert.Equal(4, CInt(Files.Rows(0)("Estatus")))
            Assert.Contains("No Encontrado", CStr(Files.Rows(0)("reasonError")))
        End Using
    End Sub

End Class
