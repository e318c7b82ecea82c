/*
 * Wraps a PacService for stamping, cancelling, status queries and the receiver's answers to
 * cancellation requests, and reads stamp and header data out of CFDI XML. Every PAC request opens
 * its own PacService for the chosen environment (produccion), makes one call and disposes it, so
 * the class keeps no state between calls. The private Cancela, Consulta and Responde do the work
 * the public entry points share, and Estatus turns each status reply into a CfdiStatusInfo. The
 * value stored in PAC is the label each entry point passes, not anything read from the reply.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Xml;
using System.Xml.Linq;
using CFDLib.Entities;
using CFDLib.Tables;
using CFDLib.Utilities;
using ExternalWebReference_Cancelas;

namespace CFDLib.Bussines
{
    /// <summary>Reads stamped CFDIs and talks to the stamping and cancellation provider (PAC): stamp, cancel, status, and the
    /// receiver's answers to cancellation requests.</summary>
    public class FacturaHandler
    {
        /// <summary>A CFDI's status at the PAC: PAC names the provider as the configuration's ePSECFDI does.</summary>
        public class CfdiStatusInfo
        {
            public DateTime Fecha { get; set; }
            public string UUID { get; set; }
            public string PAC { get; set; }
            public string Estado { get; set; }
            public string EsCancelable { get; set; }
            public string EstatusCancelacion { get; set; }
            /// <summary>
            /// Holds the whole raw reply when filled by Cancela, but only the serialized Acuse
            /// child when filled by Estatus, which is null if the reply has no Acuse.
            /// </summary>
            public string AcuseXml { get; set; }
        }

        /// <summary>The stamp of a CFDI's XML, or null when it has none.</summary>
        public TimbreFiscalDigitalEntity GetTimbreFiscalDigital(string xml)
        {
            // Descendants searches at any depth in the stamp's namespace, so the stamp is found
            // inside Complemento; if there are several, the first one is used.
            var tfd = XDocument.Parse(xml).Descendants(XName.Get("TimbreFiscalDigital", Catalogos.NamespaceTfd)).FirstOrDefault();
            if (tfd == null) return null;
            // Casting a missing attribute to string gives null, which is what lets the ??
            // fallbacks below try the lower-case names of older stamp versions, e.g. "version"
            // when "Version" is absent.
            string A(string n) => (string)tfd.Attribute(n);
            return new TimbreFiscalDigitalEntity
            {
                Version = A("Version") ?? A("version"), UUID = A("UUID"),
                FechaTimbrado = DateTime.Parse(A("FechaTimbrado"), CultureInfo.InvariantCulture),
                RfcProvCertif = A("RfcProvCertif"), SelloCFD = A("SelloCFD") ?? A("selloCFD"),
                NoCertificadoSAT = A("NoCertificadoSAT") ?? A("noCertificadoSAT"), SelloSAT = A("SelloSAT") ?? A("selloSAT")
            };
        }

        /// <summary>An attribute of the comprobante (any version, name case ignored); RfcEmisor, RfcReceptor and UUID are read
        /// from the Emisor, the Receptor and the stamp.</summary>
        public string GetDocumentAttribute(XmlDocument document, string name)
        {
            var root = document.DocumentElement;
            // Only direct children of the root are searched, matched by local name, so any prefix
            // or version works as long as Emisor and Receptor sit right under Comprobante.
            XmlElement Child(string local) => root.ChildNodes.OfType<XmlElement>().FirstOrDefault(e => e.LocalName == local);
            // A missing element or attribute gives "" rather than null; the case-insensitive match
            // lets "rfc" and "Rfc" both hit.
            string Attr(XmlElement e, string n) =>
                e?.Attributes.OfType<XmlAttribute>().FirstOrDefault(a => string.Equals(a.LocalName, n, StringComparison.OrdinalIgnoreCase))?.Value ?? "";
            // The name is upper-cased with the invariant culture, so "uuid", "UUID" and "Uuid" all
            // pick the same case.
            switch (name.ToUpperInvariant())
            {
                case "RFCEMISOR": return Attr(Child("Emisor"), "Rfc");
                case "RFCRECEPTOR": return Attr(Child("Receptor"), "Rfc");
                // The stamp is looked up at any depth by local name and namespace URI; a document
                // without stamp gives "".
                case "UUID": return Attr(root.GetElementsByTagName("TimbreFiscalDigital", Catalogos.NamespaceTfd).OfType<XmlElement>().FirstOrDefault(), "UUID");
                // Any other name is read from the root itself, e.g. "total" returns Total from a
                // 4.0 document and total from a 2.x one.
                default: return Attr(root, name);
            }
        }

        /// <summary>Sends a sealed CFDI to the PAC and returns it stamped (with its TimbreFiscalDigital).</summary>
        public string InvoiceOneTimbraCFDI(bool produccion, string usuario, string password, string xml)
        {
            using (var pac = new PacService(produccion)) return pac.Timbrar(usuario, password, xml);
        }

        /// <summary>Asks the PAC to cancel a CFDI (motivo 01-04; 01 names the CFDI that replaces it). The request is signed with
        /// the issuer's CSD key (.key bytes and its password). AcuseXml holds the PAC's acknowledgment.</summary>
        public CfdiStatusInfo InvoiceOneCancelaCFDI(bool produccion, string usuario, string password, string rfcEmisor, string uuid,
            string motivo, string folioSustitucion, byte[] llave, string llavePassword)
        {
            return Cancela(produccion, usuario, password, rfcEmisor, uuid, motivo, folioSustitucion, llave, llavePassword, "SW");
        }

        public CfdiStatusInfo InvoiceOneConsultaCFDI(bool produccion, string usuario, string password, string uuid, string rfcEmisor, string rfcReceptor, decimal total) =>
            Consulta(produccion, usuario, password, uuid, "SW");

        public CfdiStatusInfo EdicomConsultaCFDI(bool produccion, string usuario, string password, string rfcEmisor, string rfcReceptor, string uuid, decimal total) =>
            Consulta(produccion, usuario, password, uuid, "EDICOM");

        /// <summary>Cancels a CFDI (motivo 02) with the CSD given in base64 and returns its status afterwards.</summary>
        public CfdiStatusInfo ComercioDigitalCancelaCFDI33(bool produccion, string usuario, string password, string version, string rfcEmisor, string uuid,
            string llavePassword, string llaveBase64, string certificadoBase64, string emailEmisor, string emailReceptor, string rfcReceptor, decimal total, string tipoComprobante)
        {
            // Motivo 02 carries no replacement folio; a llaveBase64 that is not valid base64
            // throws before the PAC is contacted.
            var acuse = Cancela(produccion, usuario, password, rfcEmisor, uuid, "02", null, Convert.FromBase64String(llaveBase64), llavePassword, "ComercioDigital");
            var estatus = Consulta(produccion, usuario, password, uuid, "ComercioDigital");
            // The status query's result is returned with the cancellation's acknowledgment copied
            // onto it, so the caller gets both answers in one object.
            estatus.AcuseXml = acuse.AcuseXml;
            return estatus;
        }

        /// <summary>UUIDs of the cancellation requests that wait for this receiver's answer.</summary>
        public List<string> InvoiceOneCancelacionesPendientesPorResponder(bool produccion, string usuario, string password, string rfcReceptor)
        {
            // ToList runs inside the using, so the whole sequence is read before the service is
            // disposed.
            using (var pac = new PacService(produccion)) return pac.Pendientes(usuario, password, rfcReceptor).ToList();
        }

        public List<CfdiStatusInfo> InvoiceOneAceptaCancelacion(bool produccion, string usuario, string password, string rfcReceptor, string[] uuids, object pfx, string pfxPassword) =>
            Responde(produccion, usuario, password, rfcReceptor, uuids, "Aceptacion");

        /// <summary>
        /// Acceptance and rejection share Responde and differ only in the answer string passed to
        /// it.
        /// </summary>
        public List<CfdiStatusInfo> InvoiceOneRechazaCancelacion(bool produccion, string usuario, string password, string rfcReceptor, string[] uuids, object pfx, string pfxPassword) =>
            Responde(produccion, usuario, password, rfcReceptor, uuids, "Rechazo");

        CfdiStatusInfo Cancela(bool produccion, string usuario, string password, string rfcEmisor, string uuid, string motivo, string folioSustitucion,
            byte[] llave, string llavePassword, string pacName)
        {
            // The signed text joins the four values with "|"; a null folioSustitucion becomes
            // empty, so motivo 02 signs "uuid|rfc|02|".
            var firma = Sello.Firmar($"{uuid}|{rfcEmisor}|{motivo}|{folioSustitucion}", Sello.LeerLlave(llave, llavePassword));
            string acuse;
            // The acknowledgment is kept as text and parsed only after the service is released.
            using (var pac = new PacService(produccion)) acuse = pac.Cancelar(usuario, password, rfcEmisor, uuid, motivo, folioSustitucion, firma);
            var a = XElement.Parse(acuse);
            // Descendants with a plain name matches only EstatusUUID elements in no namespace; the
            // first one found gives the code.
            var codigo = (string)a.Descendants("EstatusUUID").FirstOrDefault();
            return new CfdiStatusInfo
            {
                Fecha = DateTime.Parse((string)a.Attribute("Fecha"), CultureInfo.InvariantCulture), UUID = uuid, PAC = pacName, AcuseXml = acuse,
                EstatusCancelacion = codigo == "201" || codigo == "202" ? "Solicitud recibida" : "Error " + codigo
            };
        }

        CfdiStatusInfo Consulta(bool produccion, string usuario, string password, string uuid, string pacName)
        {
            // The reply is parsed inside the using, before the service is disposed.
            using (var pac = new PacService(produccion)) return Estatus(pac.Consultar(usuario, password, uuid), pacName);
        }

        List<CfdiStatusInfo> Responde(bool produccion, string usuario, string password, string rfcReceptor, string[] uuids, string respuesta)
        {
            using (var pac = new PacService(produccion))
                return pac.Responder(usuario, password, rfcReceptor, uuids, respuesta).Select(x => Estatus(x, "SW")).ToList();
        }

        /// <summary>
        /// Reads every field from attributes on the reply's root; missing ones stay null, except
        /// Fecha, whose absence makes DateTime.Parse throw.
        /// </summary>
        static CfdiStatusInfo Estatus(string xml, string pacName)
        {
            var e = XElement.Parse(xml);
            return new CfdiStatusInfo
            {
                UUID = (string)e.Attribute("UUID"), Fecha = DateTime.Parse((string)e.Attribute("Fecha"), CultureInfo.InvariantCulture), PAC = pacName,
                Estado = (string)e.Attribute("Estado"), EsCancelable = (string)e.Attribute("EsCancelable"),
                EstatusCancelacion = (string)e.Attribute("EstatusCancelacion"), AcuseXml = e.Element("Acuse")?.ToString(SaveOptions.DisableFormatting)
            };
        }
    }
}
