''' <summary>The import of CFD files with acknowledgements (xFEC610013) as the start opens it.</summary>
Public Class xFEC610013Tests

    ''' <summary>F41: the files of the import folder are listed on opening and "Validar" asks the SAT stand-in for each UUID; one it never stamped is "No Encontrado" and fails.</summary>
    <Fact>
    Public Sub ValidateAsksTheSatForEachLoadedFile()
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "xFEC610013Tests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Dim UUID As String = Guid.NewGuid().ToString().ToUpperInvariant()
        IO.File.WriteAllText(IO.Path.Combine(Folder, "c.xml"),
            "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3"" xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" Version=""3.3"" Serie=""Q"" Folio=""3"" " &
            "Fecha=""2026-03-02T10:00:00"" SubTotal=""10.00"" Moneda=""MXN"" Total=""11.60"" TipoDeComprobante=""I""><cfdi:Emisor Rfc=""AAA010101AAA"" Nombre=""Proveedor""/>" &
            "<cfdi:Receptor Rfc=""XAXX010101000"" Nombre=""Empresa""/><cfdi:Complemento><tfd:TimbreFiscalDigital Version=""1.1"" UUID=""" & UUID & """ FechaTimbrado=""2026-03-02T10:01:00""/></cfdi:Complemento></cfdi:Comprobante>")
        Using Answers As New xFoliosTests.Answers, Import As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC610013"})
            gGeneralConfig.ImportInputDirectory = Folder
            Import.Show()
            CType(xFoliosTests.Part(Import, "BarButtonItemValidate"), DevExpress.XtraBars.BarItem).PerformClick()
            Dim Grid = CType(xFoliosTests.Part(Import, "XtraGridImportCFD"), XtraImportCFDGrid)
            Dim Row As DataRow = CType(Grid.ValidatedFilesGridControl.DataSource, DataTable).Rows.Cast(Of DataRow)().Single()
            Assert.Equal(UUID, Row("UUID"))
            Assert.Equal("No Encontrado", Row("Estado"))
            Assert.True(CBool(Row("AnyFailValidation")))
        End Using
    End Sub

End Class
