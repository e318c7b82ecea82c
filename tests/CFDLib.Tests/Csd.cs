/*
 * Builds the emitter's certificate and encrypted private key in memory for the tests, using
 * BouncyCastle for RSA key generation, X.509 v3 certificate generation and PKCS#8 encryption.
 */
using System;
using System.Text;
using Org.BouncyCastle.Asn1.X509;
using Org.BouncyCastle.Crypto;
using Org.BouncyCastle.Crypto.Generators;
using Org.BouncyCastle.Crypto.Operators;
using Org.BouncyCastle.Math;
using Org.BouncyCastle.Pkcs;
using Org.BouncyCastle.Security;
using Org.BouncyCastle.X509;

namespace CFDLib.Tests
{
    /// <summary>A throw-away CSD made at test time: self-signed RSA certificate whose serial reads as 20 ASCII digits, and its key
    /// as PKCS#8 DER encrypted with a password, as the SAT hands them out.</summary>
    sealed class Csd
    {
        /// <summary>
        /// Each instance uses this serial, so every certificate reports this number whatever its
        /// key.
        /// </summary>
        public const string NoCertificado = "30001000000500003416";
        public const string Password = "12345678a";
        public byte[] Cer { get; }
        public byte[] Key { get; }

        /// <summary>
        /// Without desde the certificate is valid from 30 days ago to one year from now; with it,
        /// from desde to one year later.
        /// </summary>
        public Csd(string rfc, DateTime? desde = null)
        {
            var gen = new RsaKeyPairGenerator();
            gen.Init(new KeyGenerationParameters(new SecureRandom(), 2048));
            var pair = gen.GenerateKeyPair();
            var name = new X509Name("CN=" + rfc + ", O=" + rfc);
            var c = new X509V3CertificateGenerator();
            // The digits' ASCII bytes are read as a positive big-endian integer.
            c.SetSerialNumber(new BigInteger(1, Encoding.ASCII.GetBytes(NoCertificado)));
            c.SetIssuerDN(name);
            c.SetSubjectDN(name);
            c.SetNotBefore(desde ?? DateTime.UtcNow.AddDays(-30));
            c.SetNotAfter((desde ?? DateTime.UtcNow).AddYears(1));
            c.SetPublicKey(pair.Public);
            Cer = c.Generate(new Asn1SignatureFactory("SHA256WITHRSA", pair.Private)).GetEncoded();
            // Encrypted with PBE SHA and 3-key triple-DES under a fixed eight-byte salt and 2048
            // iterations; only the password is needed to decrypt it.
            Key = EncryptedPrivateKeyInfoFactory.CreateEncryptedPrivateKeyInfo(Org.BouncyCastle.Asn1.Pkcs.PkcsObjectIdentifiers.PbeWithShaAnd3KeyTripleDesCbc.Id, Password.ToCharArray(),
                new byte[] { 1, 2, 3, 4, 5, 6, 7, 8 }, 2048, PrivateKeyInfoFactory.CreatePrivateKeyInfo(pair.Private)).GetEncoded();
        }
    }
}
