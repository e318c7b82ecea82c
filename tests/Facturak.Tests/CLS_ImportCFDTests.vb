Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces

''' <summary>The import's sending to suppliers (CLS_ImportCFD) on the files of an import folder.</summary>
Public Class CLS_ImportCFDTests

    ''' <summary>The results of the files read from the import folder are mailed, with the template SUBMSGEXITO, to the address of their issuer in the suppliers' book, in one message that lists the issuer's files.</summary>
    <Fact>
    Public Sub ResultsAreMailedToTheSupplierOfEachIssuer()
        Dim Address As String = Nothing
        Dim Import As CLS_ImportCFDBAL = LoadedImport(Address)
        Assert.Equal(1, New CLS_ImportCFD().SendResultsToSuppliers(Import.ImportCFDXMLTable))
        Dim Mail As String = Assert.Single(xFEP150010Tests.MailTo(Address))
        Assert.Contains("<td>a.xml</td>", Mail)
        Assert.Contains("<td>b.xml</td>", Mail)
    End Sub

    ''' <summary>The acknowledgement of receipt of an issuer with two files in the import folder goes to its address once, counted once.</summary>
    <Fact>
    Public Sub AcknowledgementIsMailedOnceToAnIssuerWithTwoFiles()
        Dim Address As String = Nothing
        Dim Import As CLS_ImportCFDBAL = LoadedImport(Address)
        Assert.Equal(1, New CLS_ImportCFD().EnviaAcuseAProveedores(Import.ImportCFDXMLTable))
        Assert.Single(xFEP150010Tests.MailTo(Address))
    End Sub

    ''' <summary>After the start, the import folder's files read, with their issuer's data, from the supplier's new address (Address).</summary>
    Private Shared Function LoadedImport(ByRef Address As String) As CLS_ImportCFDBAL
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Folder As String = Nothing
        ImportFolder(Folder)
        Address = SupplierWithTemplate()
        Dim Import As New CLS_ImportCFDBAL(LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_ComprobanteInfo.eCFDDirection.Recibido, Folder, 0)
        Import.LoadFilesFromDirectory(Folder)
        Import.LoadSupplierInfo()
        Return Import
    End Function

    ''' <summary>The company's data, the import configuration, the supplier URE180429TM6 with a new address in the suppliers' book and the supplier's mail template SUBMSGEXITO, as the user captures them; the address.</summary>
    Friend Shared Function SupplierWithTemplate() As String
        Dim Address As String = Guid.NewGuid().ToString("N") & "@example.com"
        Dim Suppliers As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_SupplierBAL()
        Dim Supplier = If(Suppliers.GetEntityObjectByRfc("URE180429TM6"), New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_SupplierInfo With {.RFC = "URE180429TM6", .RazonSocial = "UNIVERSIDAD ROBOTICA ESPAÑOLA"})
        Supplier.Email = Address
        Suppliers.Save(Supplier)
        Dim Compania As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL()
        Dim Empresa = If(Compania.GetCompaniaInfo(), New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo())
        Empresa.Rfc = "EKU9003173C9" : Empresa.RazonSocial = "ESCUELA KEMPER URGATE" : Empresa.NombreComercial = "KEMPER"
        Compania.Save(Empresa)
        If New CLS_InterfaseBetaConfigBAL().LoadConfiguration() Is Nothing Then Call New CLS_InterfaseBetaConfigBAL().Save(New LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Interfaces.CLS_InterfaseBetaConfigInfo())
        Dim Templates As New CLS_EmailTemplate()
        If Templates.GetEmailTemplate("SUBMSGEXITO") Is Nothing Then Templates.Save(New CLS_EmailTemplateInfo With {.Name = "SUBMSGEXITO", .Subject = "Resultado de sus comprobantes <!--RSSRV-->", .Body = "<!--MODREP-->"})
        Return Address
    End Function

    ''' <summary>A supplier's throw-away CSD (self-signed certificate and its key encrypted with "12345678a").</summary>
    Private Shared ReadOnly SupplierCsd As LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_CertificadoInfo = xFEC500010Tests.NewCsd("12345678a", "30001000000500003418", "CN=UNIVERSIDAD ROBOTICA ESPANOLA,O=URE180429TM6")

    ''' <summary>Writes into Folder, as Name, a CFDI 4.0 invoice of the supplier URE180429TM6 to the company EKU9003173C9 for Amount plus VAT, stamped by the PAC stand-in; its UUID.</summary>
    Friend Shared Function ReceivedCfdi(ByVal Folder As String, ByVal Name As String, ByVal Amount As Decimal) As String
        Dim Iva As Decimal = Math.Round(Amount * 0.16D, 2)
        Dim Comprobante As New CFDLib.Entities.Cfd33.Comprobante With {
            .Serie = "R", .Folio = CStr(New Random().Next(1, 99999)), .Fecha = Date.Now.AddMinutes(-5), .FormaPago = "03", .SubTotal = Amount, .Total = Amount + Iva,
            .TipoDeComprobante = CFDLib.Entities.Cfd33.Enums.c_TipoDeComprobante.I, .MetodoPago = "PUE", .LugarExpedicion = "86991",
            .Emisor = New CFDLib.Entities.Cfd33.ComprobanteEmisor With {.Rfc = "URE180429TM6", .Nombre = "UNIVERSIDAD ROBOTICA ESPAÑOLA", .RegimenFiscal = "601"},
            .Receptor = New CFDLib.Entities.Cfd33.ComprobanteReceptor With {.Rfc = "EKU9003173C9", .Nombre = "ESCUELA KEMPER URGATE", .DomicilioFiscalReceptor = "42501", .RegimenFiscalReceptor = "601", .UsoCFDI = "G03"},
            .Impuestos = New CFDLib.Entities.Cfd33.ComprobanteImpuestos With {.TotalImpuestosTrasladados = Iva}}
        Dim Concepto As New CFDLib.Entities.Cfd33.ComprobanteConcepto With {.ClaveProdServ = "01010101", .Cantidad = 1, .ClaveUnidad = "H87", .Descripcion = "Servicio", .ValorUnitario = Amount, .Importe = Amount}
        Concepto.Traslados.Add(New CFDLib.Entities.Cfd33.Impuesto With {.Base = Amount, .Clave = "002", .TasaOCuota = 0.16D, .Importe = Iva})
        Comprobante.Conceptos.Add(Concepto)
        Comprobante.Impuestos.Traslados.Add(New CFDLib.Entities.Cfd33.Impuesto With {.Base = Amount, .Clave = "002", .TasaOCuota = 0.16D, .Importe = Iva})
        Dim Stamped As String = New CFDLib.Bussines.FacturaHandler().InvoiceOneTimbraCFDI(False, "demo", "demo", New CFDLib.CFD40().GeneraCFDI(Comprobante, SupplierCsd.CetificateFileBytes, SupplierCsd.KeyFileBytes, SupplierCsd.Password))
        IO.File.WriteAllText(IO.Path.Combine(Folder, Name), Stamped)
        Return New CFDLib.Bussines.FacturaHandler().GetTimbreFiscalDigital(Stamped).UUID
    End Function

    ''' <summary>A new folder holding two CFDIs received from the supplier (a.xml, b.xml) and a broken XML (c.xml); the UUIDs of the two.</summary>
    Friend Shared Function ImportFolder(ByRef Folder As String) As String()
        Folder = IO.Path.Combine(IO.Path.GetTempPath(), "Facturak.Tests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        IO.File.WriteAllText(IO.Path.Combine(Folder, "c.xml"), "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/4"" Version=""4.0""")
        Return {ReceivedCfdi(Folder, "a.xml", 100D), ReceivedCfdi(Folder, "b.xml", 250D)}
    End Function

End Class
