Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces

''' <summary>The import's sending to suppliers (CLS_ImportCFD) on the files of an import folder.</summary>
Public Class CLS_ImportCFDTests

    ''' <summary>F66: the results of the imported files are mailed to the address of their issuer with the template SUBMSGEXITO.</summary>
    <Fact>
    Public Sub ResultsAreMailedToTheSupplierOfEachIssuer()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Call New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL().GetDocumentNumber()
        If New CLS_InterfaseBetaConfigBAL().LoadConfiguration() Is Nothing Then Call New CLS_InterfaseBetaConfigBAL().Save(New LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Interfaces.CLS_InterfaseBetaConfigInfo())
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "CLS_ImportCFDTests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        IO.File.WriteAllText(IO.Path.Combine(Folder, "c.xml"),
            "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3"" xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" Version=""3.3"" Serie=""Q"" Folio=""3"" " &
            "Fecha=""2026-03-02T10:00:00"" SubTotal=""10.00"" Moneda=""MXN"" Total=""11.60"" TipoDeComprobante=""I""><cfdi:Emisor Rfc=""AAA010101AAA"" Nombre=""Proveedor""/>" &
            "<cfdi:Receptor Rfc=""XAXX010101000"" Nombre=""Empresa""/><cfdi:Complemento><tfd:TimbreFiscalDigital Version=""1.1"" UUID=""" & Guid.NewGuid().ToString().ToUpperInvariant() & """ FechaTimbrado=""2026-03-02T10:01:00""/></cfdi:Complemento></cfdi:Comprobante>")
        Dim Templates As New CLS_EmailTemplate()
        If Templates.GetEmailTemplate("SUBMSGEXITO") Is Nothing Then Templates.Save(New CLS_EmailTemplateInfo With {.Name = "SUBMSGEXITO", .Subject = "Resultado de sus comprobantes <!--RSSRV-->", .Body = "<!--MODREP-->"})
        Dim Address As String = Guid.NewGuid().ToString("N") & "@example.com"
        Dim Import As New CLS_ImportCFDBAL(LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_ComprobanteInfo.eCFDDirection.Recibido, Folder, 0)
        Import.LoadFilesFromDirectory(Folder)
        Import.ImportCFDXMLTable.Rows(0)(ImportCFDXMLBAL.FieldsNames.CORREOELECTRONICO) = Address
        Assert.Equal(1, New CLS_ImportCFD().SendResultsToSuppliers(Import.ImportCFDXMLTable))
        Assert.Single(xFEP150010Tests.MailTo(Address))
    End Sub

End Class
