// Stand-in for the stamping and cancellation provider (PAC) that CFDLib's FacturaHandler calls (SOAP 1.1, ASMX style,
// namespace urn:CFDLib.Pac). Timbrar checks the CFDI's seal with the certificate it carries and adds a
// TimbreFiscalDigital 1.1 with a new UUID, sealed with this stand-in's own key; Cancelar, Consultar, Pendientes and
// Responder work on the CFDIs it stamped (shared with the SAT status stand-in).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml.Linq;

namespace FacturakServices
{
    class Pac
    {
        public const string RfcProvCertif = "SPR190613I52";
        static readonly XNamespace Cfdi = "http://www.sat.gob.mx/cfd/4";
        static readonly XNamespace Tfd = "http://www.sat.gob.mx/TimbreFiscalDigital";
        static readonly XNamespace Xsi = "http://www.w3.org/2001/XMLSchema-instance";
        readonly CfdiStore store;
        readonly RSA key;
        readonly string noCertificadoSat;

        public Pac(CfdiStore store, string state)
        {
            this.store = store;
            var keyFile = Path.Combine(state, "pac-key.xml");
            var rsa = new RSACryptoServiceProvider(2048);
            if (File.Exists(keyFile)) rsa.FromXmlString(File.ReadAllText(keyFile));
            else File.WriteAllText(keyFile, rsa.ToXmlString(true));
            key = rsa;
            // A 20-digit certificate number derived from the stand-in's public key.
            var h = SHA256.Create().ComputeHash(Encoding.ASCII.GetBytes(rsa.ToXmlString(false)));
            noCertificadoSat = "3000" + string.Concat(h.Take(8).Select(b => (b % 100).ToString("00")));
        }

        public void Handle(HttpListenerContext ctx)
        {
            var op = Soap.Read(ctx);
            // Any non-blank usuario and password are accepted here, whereas a real PAC checks them
            // against its accounts.
            if (string.IsNullOrWhiteSpace(Soap.Arg(op, "usuario")) || string.IsNullOrWhiteSpace(Soap.Arg(op, "password")))
                throw new Exception("401 - Usuario o contraseña inválidos.");
            switch (op.Name.LocalName)
            {
                case "Timbrar": Soap.Reply(ctx, op, Timbrar(Soap.Arg(op, "xml"))); break;
                case "Cancelar":
                    Soap.Reply(ctx, op, Cancelar(Soap.Arg(op, "rfcEmisor"), Soap.Arg(op, "uuid"), Soap.Arg(op, "motivo"), Soap.Arg(op, "folioSustitucion"), Soap.Arg(op, "firma")));
                    break;
                case "Consultar": Soap.Reply(ctx, op, Estatus(store.Get(Soap.Arg(op, "uuid")), Soap.Arg(op, "uuid")).ToString()); break;
                case "Pendientes":
                    var rfc = Soap.Arg(op, "rfcReceptor");
                    Soap.Reply(ctx, op, store.All().Where(r => (string)r.Attribute("EstatusCancelacion") == "En proceso" && string.Equals((string)r.Attribute("RfcReceptor"), rfc, StringComparison.OrdinalIgnoreCase))
                        .Select(r => new XElement(op.Name.Namespace + "string", (string)r.Attribute("UUID"))));
                    break;
                case "Responder":
                    var uuids = op.Elements().First(e => e.Name.LocalName == "uuids").Elements().Select(e => e.Value);
                    Soap.Reply(ctx, op, uuids.Select(u => new XElement(op.Name.Namespace + "string", Responder(Soap.Arg(op, "rfcReceptor"), u, Soap.Arg(op, "respuesta")))));
                    break;
                default: throw new Exception("Operación desconocida: " + op.Name.LocalName);
            }
        }

        /// <summary>Anexo 20's original string, as the SAT's transform gives it for the attributes written in its order: every
        /// attribute of every element in document order (Sello and Certificado aside, the stamp and the addenda left out), except
        /// the comprobante's Impuestos, whose totals follow their own lists.</summary>
        public static string CadenaOriginal(XElement comprobante)
        {
            var values = new List<string>();
            void Attrs(XElement e) => values.AddRange(e.Attributes()
                .Where(a => !a.IsNamespaceDeclaration && a.Name.Namespace == XNamespace.None && !(e.Name == Cfdi + "Comprobante" && (a.Name == "Sello" || a.Name == "Certificado")))
                .Select(a => Regex.Replace(a.Value.Trim(), @"\s+", " ")));
            void Emit(XElement e)
            {
                if (e.Name == Cfdi + "Addenda" || e.Name == Tfd + "TimbreFiscalDigital") return;
                if (e.Name == Cfdi + "Impuestos" && e.Parent?.Name == Cfdi + "Comprobante")
                {
                    foreach (var r in e.Elements(Cfdi + "Retenciones").Elements()) Attrs(r);
                    if (e.Attribute("TotalImpuestosRetenidos") != null) values.Add(e.Attribute("TotalImpuestosRetenidos").Value.Trim());
                    foreach (var t in e.Elements(Cfdi + "Traslados").Elements()) Attrs(t);
                    if (e.Attribute("TotalImpuestosTrasladados") != null) values.Add(e.Attribute("TotalImpuestosTrasladados").Value.Trim());
                    return;
                }
                Attrs(e);
                foreach (var c in e.Elements()) Emit(c);
            }
            Emit(comprobante);
            return "||" + string.Join("|", values) + "||";
        }

        string Timbrar(string xml)
        {
            var doc = XDocument.Parse(xml, LoadOptions.PreserveWhitespace);
            var c = doc.Root;
            // Only these few checks run before stamping: the XML is not validated against the CFDI
            // 4.0 schema or SAT's catalogs, which a real PAC does.
            if (c.Name != Cfdi + "Comprobante" || (string)c.Attribute("Version") != "4.0") throw new Exception("301 - XML mal formado: no es un CFDI 4.0.");
            if (c.Descendants(Tfd + "TimbreFiscalDigital").Any()) throw new Exception("307 - El CFDI contiene un timbre previo.");
            X509Certificate2 cert;
            try { cert = new X509Certificate2(Convert.FromBase64String((string)c.Attribute("Certificado") ?? "")); }
            catch { throw new Exception("CFDI40108 - El certificado del atributo Certificado no es válido."); }
            var noCert = Encoding.ASCII.GetString(HexBytes(cert.SerialNumber));
            if ((string)c.Attribute("NoCertificado") != noCert && (string)c.Attribute("NoCertificado") != cert.SerialNumber)
                throw new Exception("CFDI40105 - El número de certificado no corresponde al certificado.");
            var fecha = DateTime.Parse((string)c.Attribute("Fecha"), CultureInfo.InvariantCulture);
            if (fecha < cert.NotBefore || fecha > cert.NotAfter) throw new Exception("CFDI40104 - La fecha del comprobante no está dentro de la vigencia del certificado.");
            var sello = (string)c.Attribute("Sello") ?? "";
            var cadena = Encoding.UTF8.GetBytes(CadenaOriginal(c));
            byte[] firma;
            try { firma = Convert.FromBase64String(sello); } catch { firma = new byte[0]; }
            if (!cert.GetRSAPublicKey().VerifyData(cadena, firma, HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1))
                throw new Exception("CFDI40102 - El resultado de la digestión debe ser igual al resultado de desencriptar el sello.");

            var uuid = Guid.NewGuid().ToString().ToUpperInvariant();
            var ahora = DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture);
            var tfdCadena = $"||1.1|{uuid}|{ahora}|{RfcProvCertif}|{sello}|{noCertificadoSat}||";
            var selloSat = Convert.ToBase64String(key.SignData(Encoding.UTF8.GetBytes(tfdCadena), HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1));
            var tfd = new XElement(Tfd + "TimbreFiscalDigital",
                new XAttribute(XNamespace.Xmlns + "tfd", Tfd),
                new XAttribute(Xsi + "schemaLocation", "http://www.sat.gob.mx/TimbreFiscalDigital http://www.sat.gob.mx/sitio_internet/cfd/TimbreFiscalDigital/TimbreFiscalDigitalv11.xsd"),
                new XAttribute("Version", "1.1"), new XAttribute("UUID", uuid), new XAttribute("FechaTimbrado", ahora),
                new XAttribute("RfcProvCertif", RfcProvCertif), new XAttribute("SelloCFD", sello),
                new XAttribute("NoCertificadoSAT", noCertificadoSat), new XAttribute("SelloSAT", selloSat));
            var complemento = c.Element(Cfdi + "Complemento");
            if (complemento == null)
            {
                complemento = new XElement(Cfdi + "Complemento");
                var addenda = c.Element(Cfdi + "Addenda");
                if (addenda != null) addenda.AddBeforeSelf(complemento); else c.Add(complemento);
            }
            complemento.Add(tfd);

            var receptor = c.Element(Cfdi + "Receptor");
            store.Put(uuid, new XElement("Cfdi", new XAttribute("UUID", uuid),
                new XAttribute("RfcEmisor", (string)c.Element(Cfdi + "Emisor")?.Attribute("Rfc") ?? ""),
                new XAttribute("RfcReceptor", (string)receptor?.Attribute("Rfc") ?? ""),
                new XAttribute("Total", (string)c.Attribute("Total") ?? "0"),
                new XAttribute("Estado", "Vigente"), new XAttribute("EstatusCancelacion", ""),
                new XAttribute("EsCancelable", CancelableSinAceptacion(c.Attribute("Total"), (string)receptor?.Attribute("Rfc")) ? "Cancelable sin aceptación" : "Cancelable con aceptación"),
                new XAttribute("Certificado", (string)c.Attribute("Certificado")),
                new XAttribute("Fecha", ahora)));
            return doc.Declaration + doc.Root.ToString(SaveOptions.DisableFormatting);
        }

        /// <summary>Below 1,000 pesos, or to the general public, a CFDI is cancelled without the receiver's acceptance.</summary>
        static bool CancelableSinAceptacion(XAttribute total, string rfcReceptor) =>
            decimal.Parse((string)total ?? "0", CultureInfo.InvariantCulture) <= 1000m || rfcReceptor == "XAXX010101000" || rfcReceptor == "XEXX010101000";

        /// <summary>The request "uuid|rfcEmisor|motivo|folioSustitucion" must be signed (SHA-256 with RSA, base64) with the key of the
        /// certificate that sealed the CFDI.</summary>
        string Cancelar(string rfcEmisor, string uuid, string motivo, string folioSustitucion, string firma)
        {
            var r = store.Get(uuid);
            string Acuse(string codigo) => new XElement("Acuse", new XAttribute("Fecha", DateTime.Now.ToString("s", CultureInfo.InvariantCulture)),
                new XAttribute("RfcEmisor", rfcEmisor ?? ""), new XElement("Folios", new XElement("UUID", uuid), new XElement("EstatusUUID", codigo))).ToString(SaveOptions.DisableFormatting);
            if (r == null || !string.Equals((string)r.Attribute("RfcEmisor"), rfcEmisor, StringComparison.OrdinalIgnoreCase)) return Acuse("205");
            if (!new[] { "01", "02", "03", "04" }.Contains(motivo)) throw new Exception("CA7001 - El motivo de cancelación no es válido.");
            if (motivo == "01" && string.IsNullOrWhiteSpace(folioSustitucion)) throw new Exception("CA7002 - El motivo 01 requiere el folio fiscal que sustituye.");
            var cert = new X509Certificate2(Convert.FromBase64String((string)r.Attribute("Certificado")));
            byte[] f;
            try { f = Convert.FromBase64String(firma ?? ""); } catch { f = new byte[0]; }
            if (!cert.GetRSAPublicKey().VerifyData(Encoding.UTF8.GetBytes($"{uuid}|{rfcEmisor}|{motivo}|{folioSustitucion}"), f, HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1))
                return Acuse("203");
            if ((string)r.Attribute("Estado") == "Cancelado") return Acuse("202");
            if ((string)r.Attribute("EsCancelable") == "Cancelable sin aceptación")
            {
                r.SetAttributeValue("Estado", "Cancelado");
                r.SetAttributeValue("EstatusCancelacion", "Cancelado sin aceptación");
                r.SetAttributeValue("FechaCancelacion", DateTime.Now.ToString("s", CultureInfo.InvariantCulture));
            }
            else r.SetAttributeValue("EstatusCancelacion", "En proceso");
            r.SetAttributeValue("Motivo", motivo);
            store.Put(uuid, r);
            return Acuse("201");
        }

        string Responder(string rfcReceptor, string uuid, string respuesta)
        {
            var r = store.Get(uuid);
            if (r == null || (string)r.Attribute("EstatusCancelacion") != "En proceso" || !string.Equals((string)r.Attribute("RfcReceptor"), rfcReceptor, StringComparison.OrdinalIgnoreCase))
                return Estatus(r, uuid, "No Encontrado").ToString(SaveOptions.DisableFormatting);
            var acepta = string.Equals(respuesta, "Aceptacion", StringComparison.OrdinalIgnoreCase);
            r.SetAttributeValue("Estado", acepta ? "Cancelado" : "Vigente");
            r.SetAttributeValue("EstatusCancelacion", acepta ? "Cancelado con aceptación" : "Solicitud rechazada");
            if (acepta) r.SetAttributeValue("FechaCancelacion", DateTime.Now.ToString("s", CultureInfo.InvariantCulture));
            store.Put(uuid, r);
            return Estatus(r, uuid, acepta ? "Aceptacion" : "Rechazo").ToString(SaveOptions.DisableFormatting);
        }

        static XElement Estatus(XElement r, string uuid, string respuesta = null) =>
            new XElement("Estatus", new XAttribute("UUID", uuid ?? ""), new XAttribute("Fecha", DateTime.Now.ToString("s", CultureInfo.InvariantCulture)),
                new XAttribute("Estado", (string)r?.Attribute("Estado") ?? "No Encontrado"),
                new XAttribute("EsCancelable", (string)r?.Attribute("EsCancelable") ?? ""),
                new XAttribute("EstatusCancelacion", respuesta ?? (string)r?.Attribute("EstatusCancelacion") ?? ""),
                // A cancelled CFDI's status carries the acuse of its cancellation, dated when it took effect.
                (string)r?.Attribute("Estado") == "Cancelado" ? new XElement("Acuse", new XAttribute("Fecha", (string)r.Attribute("FechaCancelacion") ?? ""),
                    new XAttribute("RfcEmisor", (string)r.Attribute("RfcEmisor") ?? ""), new XElement("Folios", new XElement("UUID", uuid), new XElement("EstatusUUID", "201"))) : null);

        static byte[] HexBytes(string hex) =>
            Enumerable.Range(0, hex.Length / 2).Select(i => Convert.ToByte(hex.Substring(i * 2, 2), 16)).ToArray();
    }
}
