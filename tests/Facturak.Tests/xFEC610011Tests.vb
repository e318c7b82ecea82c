''' <summary>The XML file query (xFEC610011) as the start opens it.</summary>
Public Class xFEC610011Tests

    ''' <summary>F44: the folder typed in the query's field is listed on "Refrescar", each file with the UUID and issuer of its CFDI.</summary>
    <Fact>
    Public Sub RefreshListsTheFolderFilesWithTheirCfdiData()
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "xFEC610011Tests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Dim UUID As String = Guid.NewGuid().ToString().ToUpperInvariant()
        IO.File.WriteAllText(IO.Path.Combine(Folder, "c.xml"),
            "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3"" xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" Version=""3.3"" Serie=""Q"" Folio=""3"" " &
            "Fecha=""2026-03-02T10:00:00"" SubTotal=""10.00"" Moneda=""MXN"" Total=""11.60"" TipoDeComprobante=""I""><cfdi:Emisor Rfc=""AAA010101AAA"" Nombre=""Proveedor""/>" &
            "<cfdi:Receptor Rfc=""XAXX010101000"" Nombre=""Empresa""/><cfdi:Complemento><tfd:TimbreFiscalDigital Version=""1.1"" UUID=""" & UUID & """ FechaTimbrado=""2026-03-02T10:01:00""/></cfdi:Complemento></cfdi:Comprobante>")
        Using Query As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC610011"})
            Query.Show()
            CType(Query.Controls.Find("xtrWizardControl", True)(0), DevExpress.XtraWizard.WizardControl).SetNextPage()
            Query.Controls.Find("ButtonEdit1", True)(0).Text = Folder
            CType(Query.Controls.Find("StepButton2", True)(0), Button).PerformClick()
            Dim Files = CType(CType(Query.Controls.Find("dgdImportacion", True)(0), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
            Assert.Equal(UUID, Files.Rows.Cast(Of DataRow)().Single()("UUID"))
            Assert.Equal("AAA010101AAA", Files.Rows(0)("RfcEmisor"))
        End Using
    End Sub

End Class
