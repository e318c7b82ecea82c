Imports Org.BouncyCastle.Crypto
Imports Org.BouncyCastle.Security
Imports Org.BouncyCastle.X509

''' <summary>El CFDI 4.0 que se arma de una operación: sus impuestos y totales, su cadena original y su sello.</summary>
Public Class CfdiTests

    ''' <summary>
    ''' A new operation is built on each call, so the tests can change it without affecting one
    ''' another.
    ''' </summary>
    Private Shared Function Operacion() As CLS_OperacionInfo
        Dim op As New CLS_OperacionInfo With {.FormaPago = "01", .MetodoPago = "PUE", .Moneda = "MXN", .TasaIva = 16, .UsoCFDI = "G03",
                                              .InvoiceDate = New Date(2026, 1, 15), .TipoComprobante = New CLS_TipoComprobanteInfo With {.TipoCfd = TypeCFD.Ingreso}}
        op.Receptor.Rfc = "XAXX010101000"
        op.Receptor.RazonSocial = "PUBLICO EN GENERAL"
        op.Receptor.CodigoPostal = "64000"
        op.Receptor.RegimenFiscalReceptor = "616"
        ' Two services at 500 give 1000.
        op.Detalle.Add(New LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.CLS_OperacionDetalleInfo With {.Cantidad = 2, .ValorUnitario = 500, .Descripcion = "Servicio"})
        ' One item at 100 with a discount of 10; with the line above, the subtotal is 1100 and the
        ' tax base is 1090.
        op.Detalle.Add(New LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.CLS_OperacionDetalleInfo With {.Cantidad = 1, .ValorUnitario = 100, .Descripcion = "Alimento", .DescuentoImporte = 10})
        Return op
    End Function

    <Fact>
    Public Sub ElCfdiDeUnaOperacionLlevaSusTotalesEnLaCadenaOriginalYSuSelloSeVerifica()
        Dim serie As New CLS_SerieInfo With {.Serie = "A", .NextFolio = 15}
        ' The arguments after the series are the issuer RFC, name, fiscal regime and
        ' place-of-issue postal code.
        Dim cfdi = CLS_OperacionBAL.BuildCfdi40(Operacion(), serie, "EKU9003173C9", "EMPRESA DE PRUEBA", "601", "64000")

        ' Traced: the subtotal is 1000 + 100 = 1100, less the discount of 10 for a base of 1090;
        ' 16% of 1090 is 174.4, and the total is 1090 + 174.4 = 1264.4.
        Assert.Equal(1100D, cfdi.SubTotal)
        Assert.Equal(10D, cfdi.Descuento.Value)
        Assert.Equal(174.4D, cfdi.Impuestos.TotalImpuestosTrasladados.Value)
        Assert.Equal(1264.4D, cfdi.Total)
        Assert.Equal(1090D, cfdi.Impuestos.Traslados.Single().Base.Value)

        Dim certificate As X509Certificate = Nothing
        Dim key As Byte() = CertificadoTests.NewCsd("12345678a", certificate)
        Dim generator As New CFDLib.CFD40()
        ' GeneraCFDI takes the DER certificate, the encrypted PKCS#8 key and its password, and
        ' seals the CFDI it is given.
        Dim xml As String = generator.GeneraCFDI(cfdi, certificate.GetEncoded(), key, "12345678a")
        Assert.Contains("Total=""1264.40""", xml)
        ' The original string starts with the version, then the series A and the folio taken from
        ' NextFolio 15.
        Assert.StartsWith("||4.0|A|15|", generator.CadenaOriginal)
        ' Subtotal, discount, currency, total, type I, payment form, payment method and postal
        ' code appear in this order, each with two decimals where it is an amount.
        Assert.Contains("|1100.00|10.00|MXN|1264.40|I|01|PUE|64000|", generator.CadenaOriginal)

        ' CFDI 4.0 seals are checked with SHA-256 RSA.
        Dim verifier As ISigner = SignerUtilities.GetSigner("SHA256withRSA")
        verifier.Init(False, certificate.GetPublicKey())
        Dim data As Byte() = Text.Encoding.UTF8.GetBytes(generator.CadenaOriginal)
        verifier.BlockUpdate(data, 0, data.Length)
        Assert.True(verifier.VerifySignature(Convert.FromBase64String(cfdi.Sello)))
    End Sub

    <Fact>
    Public Sub ElPublicoEnGeneralSinCodigoPostalLlevaElDelLugarDeExpedicion()
        Dim op As CLS_OperacionInfo = Operacion()
        ' The receptor is the general public with an empty postal code.
        op.Receptor.CodigoPostal = String.Empty
        ' The receptor's fiscal address then takes the place of issue passed as the last argument,
        ' here 42501.
        Assert.Equal("42501", CLS_OperacionBAL.BuildCfdi40(op, New CLS_SerieInfo With {.Serie = "A", .NextFolio = 1}, "EKU9003173C9", "EMPRESA", "601", "42501").Receptor.DomicilioFiscalReceptor)
    End Sub

    <Fact>
    Public Sub UnaOperacionSinPartidasNoSeFactura()
        Dim op As CLS_OperacionInfo = Operacion()
        op.Detalle.Clear()
        ' With no detail lines, BuildCfdi40 throws instead of producing a CFDI.
        Assert.Throws(Of Exception)(Function() CLS_OperacionBAL.BuildCfdi40(op, New CLS_SerieInfo With {.Serie = "A", .NextFolio = 1}, "EKU9003173C9", "EMPRESA", "601", "64000"))
    End Sub

End Class
