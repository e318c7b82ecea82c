Imports Org.BouncyCastle.Asn1.X509
Imports Org.BouncyCastle.Crypto
Imports Org.BouncyCastle.Crypto.Generators
Imports Org.BouncyCastle.Crypto.Operators
Imports Org.BouncyCastle.Math
Imports Org.BouncyCastle.Pkcs
Imports Org.BouncyCastle.Security
Imports Org.BouncyCastle.X509

''' <summary>
''' Certificado de sello digital: la llave privada (PKCS#8 cifrada, como la entrega el SAT) se abre con su
''' contraseña y sella el comprobante; el sello se comprueba con el certificado.
''' </summary>
Public Class CertificadoTests

    ''' <summary>
    ''' One shared SecureRandom feeds key generation, certificate signing and nothing else.
    ''' </summary>
    Private Shared ReadOnly Random As New SecureRandom()

    ''' <summary>Un CSD de prueba: certificado DER y llave cifrada con la contraseña dada.</summary>
    Friend Shared Function NewCsd(ByVal Password As String, ByRef Certificate As X509Certificate) As Byte()
        ' The key pair is a fresh 2048-bit RSA pair on each call, so every test gets its own
        ' certificate and key.
        Dim generator As New RsaKeyPairGenerator()
        generator.Init(New KeyGenerationParameters(Random, 2048))
        Dim pair As AsymmetricCipherKeyPair = generator.GenerateKeyPair()
        Dim builder As New X509V3CertificateGenerator()
        ' The serial number is the big-endian integer of the ASCII bytes of the digit string, so
        ' reading it back as text must give the same digits, as the seal test asserts.
        builder.SetSerialNumber(New BigInteger(1, Text.Encoding.ASCII.GetBytes("30001000000500003416")))
        builder.SetIssuerDN(New X509Name("CN=AC de prueba"))
        builder.SetSubjectDN(New X509Name("CN=EMPRESA DE PRUEBA,O=EKU9003173C9"))
        ' The validity runs from one day back to one year ahead, so the certificate is current
        ' whenever a test uses it.
        builder.SetNotBefore(Date.UtcNow.AddDays(-1))
        builder.SetNotAfter(Date.UtcNow.AddYears(1))
        builder.SetPublicKey(pair.Public)
        ' The certificate is signed with its own private key, even though its issuer name differs
        ' from its subject.
        Certificate = builder.Generate(New Asn1SignatureFactory("SHA256WithRSA", pair.Private, Random))
        ' The private key is wrapped as encrypted PKCS#8 with SHA and three-key Triple-DES, a
        ' fixed 8-byte salt and 2048 iterations; the DER bytes are returned, and the certificate
        ' comes back through the ByRef argument.
        Dim encrypted As Org.BouncyCastle.Asn1.Pkcs.EncryptedPrivateKeyInfo = EncryptedPrivateKeyInfoFactory.CreateEncryptedPrivateKeyInfo(
            Org.BouncyCastle.Asn1.Pkcs.PkcsObjectIdentifiers.PbeWithShaAnd3KeyTripleDesCbc, Password.ToCharArray(), New Byte(7) {1, 2, 3, 4, 5, 6, 7, 8}, 2048, pair.Private)
        Return encrypted.GetEncoded()
    End Function

    <Fact>
    Public Sub ElSelloDelComprobanteSeVerificaConElCertificado()
        ' The certificate starts as Nothing and is filled by NewCsd through its ByRef parameter.
        Dim certificate As X509Certificate = Nothing
        Dim key As Byte() = NewCsd("12345678a", certificate)
        Dim info As New CLS_CertificadoInfo With {.CetificateFileBytes = certificate.GetEncoded(), .KeyFileBytes = key, .Password = "12345678a"}
        Dim bal As New CLS_CertificadoBAL
        ' ProcessCertificatePrivateFile opens the key with the password; after it, the test reads
        ' the serial number, Data, ValidFrom and ValidTo from info.
        bal.ProcessCertificatePrivateFile(info)
        ' The serial number must come back as the same digit text the certificate was built from.
        Assert.Equal("30001000000500003416", info.SerialNumber)

        ' Como lo hace la generación de Soldenia: el certificado y la llave restaurada van a CFDLib.
        Dim cfd As CFDLib.Entities.CfdEntity = New CFDLib.CFD().GeneraFacturaEx(
            New CFDLib.Entities.CertificadoEntity With {.Active = True, .Data = info.Data, .SerialNumber = info.SerialNumber, .ValidFrom = info.ValidFrom, .ValidTo = info.ValidTo},
            New CFDLib.Entities.FoliosEntity With {.Serie = "A", .NextFolio = 7, .FirstFolio = 1, .LastFolio = 100, .ApprovalNumber = 1234, .ApprovalYear = 2026},
            New CFDLib.Entities.ComprobanteEntity With {
                .Fecha = New Date(2026, 1, 15, 10, 0, 0), .TipoDeComprobante = CFDLib.Enumerations.enumTipoDeComprobante.Ingreso, .FormaDePago = "PAGO EN UNA SOLA EXHIBICION",
                .MetodoDePago = "EFECTIVO", .SubTotal = 1000, .Total = 1160,
                .Emisor = New CFDLib.Entities.EmisorEntity With {.RFC = "EKU9003173C9", .Nombre = "EMPRESA DE PRUEBA"},
                .Receptor = New CFDLib.Entities.ReceptorEntity With {.RFC = "XAXX010101000", .Nombre = "PUBLICO EN GENERAL"},
                .Conceptos = New List(Of CFDLib.Entities.ConceptoEntity) From {New CFDLib.Entities.ConceptoEntity With {.Cantidad = 2, .Unidad = "PZA", .Descripcion = "Producto", .ValorUnitario = 500, .Importe = 1000}},
                .Impuestos = New CFDLib.Entities.ImpuestosEntity With {.Traslados = New List(Of CFDLib.Entities.TrasladoEntity) From {New CFDLib.Entities.TrasladoEntity With {.Tasa = 16, .Importe = 160}}}},
            bal.RestoreCertificadoFileFromDb(info), Nothing)

        ' The original string carries the total of 1160 with two decimals, between pipe
        ' separators.
        Assert.Contains("|1160.00|", cfd.CadenaOriginal)
        ' The seal of this older CFD is checked with SHA-1 RSA against the certificate's public
        ' key.
        Dim verifier As ISigner = SignerUtilities.GetSigner("SHA1withRSA")
        verifier.Init(False, certificate.GetPublicKey())
        ' The verifier works on the UTF-8 bytes of the same original string that was sealed.
        Dim data As Byte() = Text.Encoding.UTF8.GetBytes(cfd.CadenaOriginal)
        verifier.BlockUpdate(data, 0, data.Length)
        ' The seal is Base64 text, so it is decoded before verification.
        Assert.True(verifier.VerifySignature(Convert.FromBase64String(cfd.Sello)))
    End Sub

    <Fact>
    Public Sub UnaContraseñaEquivocadaOUnaLlaveAjenaNoSeAceptan()
        Dim certificate As X509Certificate = Nothing
        Dim other As X509Certificate = Nothing
        Dim key As Byte() = NewCsd("correcta", certificate)
        ' Only the second certificate is kept; its key is discarded, so the first key does not
        ' match it.
        NewCsd("otra", other)
        Dim bal As New CLS_CertificadoBAL

        ' A wrong password must raise a plain Exception whose message mentions the password.
        Dim wrongPassword = Assert.Throws(Of Exception)(Sub() bal.ProcessCertificatePrivateFile(New CLS_CertificadoInfo With {.CetificateFileBytes = certificate.GetEncoded(), .KeyFileBytes = key, .Password = "incorrecta"}))
        Assert.Contains("contraseña", wrongPassword.Message)
        ' The right password but a certificate from another pair must fail with the mismatch
        ' message.
        Dim wrongKey = Assert.Throws(Of Exception)(Sub() bal.ProcessCertificatePrivateFile(New CLS_CertificadoInfo With {.CetificateFileBytes = other.GetEncoded(), .KeyFileBytes = key, .Password = "correcta"}))
        Assert.Contains("no corresponde al certificado", wrongKey.Message)
    End Sub

End Class
