Imports System.IO
Imports System.Web.Services.Protocols
Imports System.Xml.Linq
Imports CFDLib
Imports CFDLib.Bussines
Imports CFDLib.Entities.Cfd33
Imports LORVAVEX.MINETRA.CoreFoundation.MinetraLicenseService
Imports LORVAVEX.PROCNASA.BusinessLayer

' These tests need the stand-ins of stubs/Services running (.ci/run starts them).
Public Class ServicesTests
    Private Shared ReadOnly Emisor As New Csd("EKU9003173C9")

    Private Shared Function Sellado(ByVal total As Decimal) As String
        Dim c As New Comprobante With {.Serie = "F", .Folio = "10", .Fecha = Now.AddMinutes(-5), .FormaPago = "03", .SubTotal = total, .Total = total,
            .TipoDeComprobante = Enums.c_TipoDeComprobante.I, .MetodoPago = "PUE", .LugarExpedicion = "20000", .Exportacion = "01",
            .Emisor = New ComprobanteEmisor With {.Rfc = "EKU9003173C9", .Nombre = "ESCUELA KEMPER URGATE", .RegimenFiscal = "601"},
            .Receptor = New ComprobanteReceptor With {.Rfc = "URE180429TM6", .Nombre = "UNIVERSIDAD ROBOTICA ESPAÑOLA", .DomicilioFiscalReceptor = "86991", .RegimenFiscalReceptor = "601", .UsoCFDI = "G03"}}
        c.Conceptos.Add(New ComprobanteConcepto With {.ClaveProdServ = "01010101", .Cantidad = 1, .ClaveUnidad = "E48", .Descripcion = "Servicio", .ValorUnitario = total, .Importe = total, .ObjetoImp = "01"})
        Return New CFD40().GeneraCFDI(c, Emisor.Cer, Emisor.Key, Csd.Password)
    End Function

    Private Shared Function Timbrado(ByVal total As Decimal) As String
        Return New FacturaHandler().InvoiceOneTimbraCFDI(False, "demo", "demo", Sellado(total))
    End Function

    ''' <summary>The query as Facturak's EsVigenteAnteSAT writes it.</summary>
    Private Shared Function EstadoSAT(ByVal uuid As String, ByVal total As Decimal) As String
        Using ws As New ConsultaCFDI.ConsultaCFDIServiceClient
            Return ws.Consulta(String.Format("?re={0}&rr={1}&tt={2}&id={3}", "EKU9003173C9", "URE180429TM6", total.ToString("0000000000.000000"), uuid)).Estado
        End Using
    End Function

    <Fact>
    Public Sub SatAnswersVigenteForAStampedCfdiAndCanceladoOnceCancelled()
        Dim uuid = New FacturaHandler().GetTimbreFiscalDigital(Timbrado(250D)).UUID
        Assert.Equal("Vigente", EstadoSAT(uuid, 250D))
        Assert.Equal("No Encontrado", EstadoSAT(uuid, 251D))
        Call New FacturaHandler().InvoiceOneCancelaCFDI(False, "demo", "demo", "EKU9003173C9", uuid, "02", Nothing, Emisor.Key, Csd.Password)
        Assert.Equal("Cancelado", EstadoSAT(uuid, 250D))
    End Sub

    <Fact>
    Public Sub ReceiptServiceAcceptsOnlyAStampedCfdi()
        Dim ws As New WsDalvolioTest.wseDocRecibo
        Assert.Equal("Codigo_0", XElement.Parse(ws.RecibeCFD(Timbrado(300D))).Attribute("status").Value)
        Dim rechazo = XElement.Parse(ws.RecibeCFD(Sellado(300D)))
        Assert.NotEqual("Codigo_0", rechazo.Attribute("status").Value)
        Assert.False(String.IsNullOrEmpty(rechazo.Element("msgValid").Value))
    End Sub

    <Fact>
    Public Sub MailSentByClsEmailIsFiled()
        Dim root = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until File.Exists(Path.Combine(root.FullName, "Facturak.sln"))
            root = root.Parent
        Loop
        Dim subject = "Factura " & Guid.NewGuid().ToString("N")
        CLS_Email.SendEmailMessage("127.0.0.1", 2525, "", "", "facturas@example.com", "Facturak", {"cliente@example.com"}, subject, "Su factura", False, False, Nothing, False)
        Dim mails = Directory.GetFiles(Path.Combine(root.FullName, "stubs", "Services", "state", "mail"), "*.eml").Select(Function(f) File.ReadAllText(f))
        Assert.Contains(mails, Function(m) m.Contains(subject) AndAlso m.Contains("X-Recipient: cliente@example.com"))
    End Sub

    <Fact>
    Public Sub LicenceAndProductsServicesRefuse()
        Dim licencia As New Service With {.AuthSoapHdValue = New AuthSoapHd With {.UserName = "usuario", .Password = "clave"}}
        Assert.Equal(0, licencia.SaveInfoCambioCFDI33("EKU9003173C9|ESCUELA KEMPER URGATE"))
        Assert.Throws(Of SoapException)(Function() New LORVAVEX.MINETRA.WinForms.Chk_Net.ProductsService.ProductsService().GetURLBySatelliteVersion("Facturak", "4.0"))
    End Sub
End Class
