Imports Org.BouncyCastle.Asn1.Pkcs
Imports Org.BouncyCastle.Asn1.X509
Imports Org.BouncyCastle.Crypto
Imports Org.BouncyCastle.Crypto.Generators
Imports Org.BouncyCastle.Crypto.Operators
Imports Org.BouncyCastle.Math
Imports Org.BouncyCastle.Pkcs
Imports Org.BouncyCastle.Security
Imports Org.BouncyCastle.X509

''' <summary>
''' A throw-away CSD made at test time: self-signed RSA certificate whose serial reads as 20 ASCII digits, and its
''' key as PKCS#8 DER encrypted with a password, as the SAT hands them out.
''' </summary>
Friend NotInheritable Class Csd
    Public Const Password As String = "12345678a"
    Public ReadOnly Cer As Byte()
    Public ReadOnly Key As Byte()

    Public Sub New(ByVal rfc As String)
        Dim gen As New RsaKeyPairGenerator()
        gen.Init(New KeyGenerationParameters(New SecureRandom(), 2048))
        Dim pair = gen.GenerateKeyPair()
        Dim name As New X509Name("CN=" & rfc)
        Dim c As New X509V3CertificateGenerator()
        c.SetSerialNumber(New BigInteger(1, Text.Encoding.ASCII.GetBytes("30001000000500003416")))
        c.SetIssuerDN(name)
        c.SetSubjectDN(name)
        c.SetNotBefore(Date.UtcNow.AddDays(-30))
        c.SetNotAfter(Date.UtcNow.AddYears(1))
        c.SetPublicKey(pair.Public)
        Cer = c.Generate(New Asn1SignatureFactory("SHA256WITHRSA", pair.Private)).GetEncoded()
        Key = EncryptedPrivateKeyInfoFactory.CreateEncryptedPrivateKeyInfo(PkcsObjectIdentifiers.PbeWithShaAnd3KeyTripleDesCbc.Id, Password.ToCharArray(),
            New Byte() {1, 2, 3, 4, 5, 6, 7, 8}, 2048, PrivateKeyInfoFactory.CreatePrivateKeyInfo(pair.Private)).GetEncoded()
    End Sub
End Class
