using System;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Text.RegularExpressions;
using Org.BouncyCastle.Crypto;
using Org.BouncyCastle.OpenSsl;
using Org.BouncyCastle.Security;

namespace CFDLib.Utilities
{
    /// <summary>The issuer's seal (CSD): the certificate number and the signature of an original string.</summary>
    public static class Sello
    {
        /// <summary>The SAT's certificate number: the serial number's bytes read as ASCII digits (20 digits for a CSD).</summary>
        public static string NoCertificado(X509Certificate2 certificado)
        {
            var hex = certificado.SerialNumber;
            var bytes = Enumerable.Range(0, hex.Length / 2).Select(i => Convert.ToByte(hex.Substring(i * 2, 2), 16)).ToArray();
            return bytes.All(b => b >= '0' && b <= '9') ? Encoding.ASCII.GetString(bytes) : hex;
        }

        /// <summary>Reads a private key: the CSD .key (PKCS#8 DER encrypted with the password), or an unencrypted PKCS#8 DER
        /// or PEM key when no password is given.</summary>
        public static AsymmetricKeyParameter LeerLlave(byte[] llave, string password)
        {
            if (!string.IsNullOrEmpty(password)) return PrivateKeyFactory.DecryptKey(password.ToCharArray(), llave);
            var text = Encoding.ASCII.GetString(llave);
            if (text.Contains("-----BEGIN"))
            {
                var o = new PemReader(new StringReader(text)).ReadObject();
                return o is AsymmetricCipherKeyPair par ? par.Private : (AsymmetricKeyParameter)o;
            }
            return PrivateKeyFactory.CreateKey(llave);
        }

        /// <summary>The seal: SHA-256 with RSA over the UTF-8 original string, in base64.</summary>
        public static string Firmar(string cadena, AsymmetricKeyParameter llave, string algoritmo = "SHA256withRSA")
        {
            var signer = SignerUtilities.GetSigner(algoritmo);
            signer.Init(true, llave);
            var data = Encoding.UTF8.GetBytes(cadena);
            signer.BlockUpdate(data, 0, data.Length);
            return Convert.ToBase64String(signer.GenerateSignature());
        }
    }
}

namespace CFDLib.Functions_and_Items
{
    /// <summary>How Anexo 20 writes values: dates without zone, amounts with a point and at least two decimals.</summary>
    public static class Formato
    {
        public static string Fecha(DateTime fecha) => fecha.ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture);
        public static string Importe(decimal valor) => valor.ToString("0.00####", CultureInfo.InvariantCulture);
        public static string Importe(decimal? valor) => valor.HasValue ? Importe(valor.Value) : null;
        public static string Tasa(decimal? valor) => valor?.ToString("0.000000", CultureInfo.InvariantCulture);
        public static string Cantidad(decimal valor) => valor.ToString("0.######", CultureInfo.InvariantCulture);

        /// <summary>The original string's rule for each value: surrounding blanks trimmed, inner runs of blanks made one.</summary>
        public static string Normaliza(string valor) => Regex.Replace((valor ?? "").Trim(), @"\s+", " ");
    }
}

namespace CFDLib.Tables
{
    /// <summary>SAT catalogue keys the library writes.</summary>
    public static class Catalogos
    {
        public const string NamespaceCfdi40 = "http://www.sat.gob.mx/cfd/4";
        public const string EsquemaCfdi40 = "http://www.sat.gob.mx/cfd/4 http://www.sat.gob.mx/sitio_internet/cfd/4/cfdv40.xsd";
        public const string NamespaceTfd = "http://www.sat.gob.mx/TimbreFiscalDigital";
        public const string NamespaceCfd22 = "http://www.sat.gob.mx/cfd/2";
        public const string EsquemaCfd22 = "http://www.sat.gob.mx/cfd/2 http://www.sat.gob.mx/sitio_internet/cfd/2/cfdv22.xsd";
        public const string NamespaceXsi = "http://www.w3.org/2001/XMLSchema-instance";

    }
}
