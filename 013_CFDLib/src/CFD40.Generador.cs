/*
 * Builds a CFDI 4.0 by walking the comprobante twice with Escribe: with g true the values only go
 * into cadena for the original string, with g false they are written as XML through an
 * XmlTextWriter. GeneraCFDI sets NoCertificado and Certificado from the certificate, seals the
 * string built by GeneraCadenaOriginal with the private key, and only then writes the XML, so
 * Sello is ready before the XML pass. Because both passes run through the same calls, the node and
 * attribute order is the same in both outputs; Sello, Certificado and the namespace declarations
 * are the only values limited to the XML. cadena is an instance field cleared on each string
 * build, so one instance should build one CFDI at a time.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Xml;
using CFDLib.Entities.Cfd33;
using CFDLib.Functions_and_Items;
using CFDLib.Tables;
using CFDLib.Utilities;

namespace CFDLib
{
    /// <summary>Builds a CFDI 4.0: its original string (Anexo 20's order) and its XML, sealed with the issuer's CSD.</summary>
    public partial class CFD40
    {
        /// <summary>
        /// Values of the original string in order, emptied at the start of each
        /// GeneraCadenaOriginal.
        /// </summary>
        readonly List<string> cadena = new List<string>();

        /// <summary>
        /// Keeps the last string built, so it can be read after GeneraCFDI returns.
        /// </summary>
        public string CadenaOriginal { get; private set; }

        void AddToList(string value) => cadena.Add(value);

        /// <summary>Fills NoCertificado, Certificado and Sello from the CSD (.cer bytes, .key bytes and its password) and returns
        /// the CFDI's XML.</summary>
        public string GeneraCFDI(Comprobante comprobante, byte[] certificado, byte[] llave, string password)
        {
            var cert = new X509Certificate2(certificado);
            // NoCertificado has to be set before the string is built because Escribe writes it in
            // both passes.
            comprobante.NoCertificado = Sello.NoCertificado(cert);
            // Certificado is the certificate's DER bytes in base64.
            comprobante.Certificado = Convert.ToBase64String(cert.RawData);
            comprobante.Sello = Sello.Firmar(GeneraCadenaOriginal(comprobante), Sello.LeerLlave(llave, password));
            // This writer makes the XML declaration say utf-8 instead of the utf-16 a plain
            // StringWriter reports.
            var sw = new Utf8StringWriter();
            // Namespaces = false lets prefixed names such as "cfdi:Comprobante" and "xmlns:cfdi"
            // be written as literal names.
            using (var writer = new XmlTextWriter(sw) { Namespaces = false })
            {
                writer.WriteStartDocument();
                Escribe(false, writer, comprobante);
                writer.WriteEndDocument();
            }
            return sw.ToString();
        }

        public string GeneraCadenaOriginal(Comprobante comprobante)
        {
            // Without this, a second call would append to the previous comprobante's values.
            cadena.Clear();
            Escribe(true, null, comprobante);
            // Each value is normalised and then joined, e.g. "4.0", "A" and "1" give
            // "||4.0|A|1||".
            return CadenaOriginal = "||" + string.Join("|", cadena.Select(Formato.Normaliza)) + "||";
        }

        /// <summary>One pass writes the XML, the other the original string, through the same calls in the SAT's order.</summary>
        void Escribe(bool g, XmlTextWriter w, Comprobante c)
        {
            CfdiWriteStartElement(g, w, "cfdi:Comprobante");
            // The namespace declarations are XML only and never part of the signed text.
            if (!g)
            {
                w.WriteAttributeString("xmlns:cfdi", Catalogos.NamespaceCfdi40);
                w.WriteAttributeString("xmlns:xsi", Catalogos.NamespaceXsi);
                w.WriteAttributeString("xsi:schemaLocation", Catalogos.EsquemaCfdi40);
            }
            CfdiWriteAttribute(g, w, "Version", c.Version);
            Opcional(g, w, "Serie", c.Serie);
            Opcional(g, w, "Folio", c.Folio);
            CfdiWriteAttribute(g, w, "Fecha", Formato.Fecha(c.Fecha));
            // Sello and Certificado go only into the XML; the seal cannot cover itself or the
            // certificate.
            if (!g) CfdiWriteAttribute(false, w, "Sello", c.Sello);
            Opcional(g, w, "FormaPago", c.FormaPago);
            CfdiWriteAttribute(g, w, "NoCertificado", c.NoCertificado);
            if (!g) CfdiWriteAttribute(false, w, "Certificado", c.Certificado);
            Opcional(g, w, "CondicionesDePago", c.CondicionesDePago);
            CfdiWriteAttribute(g, w, "SubTotal", Formato.Importe(c.SubTotal));
            Opcional(g, w, "Descuento", Formato.Importe(c.Descuento));
            CfdiWriteAttribute(g, w, "Moneda", c.Moneda);
            // Up to six decimals with no trailing zeros, e.g. 17.5 gives "17.5"; a null rate gives
            // null and the attribute is omitted.
            Opcional(g, w, "TipoCambio", c.TipoCambio?.ToString("0.######", System.Globalization.CultureInfo.InvariantCulture));
            CfdiWriteAttribute(g, w, "Total", Formato.Importe(c.Total));
            CfdiWriteAttribute(g, w, "TipoDeComprobante", c.TipoDeComprobante.ToString());
            CfdiWriteAttribute(g, w, "Exportacion", c.Exportacion);
            Opcional(g, w, "MetodoPago", c.MetodoPago);
            CfdiWriteAttribute(g, w, "LugarExpedicion", c.LugarExpedicion);

            if (c.InformacionGlobal != null)
            {
                CfdiWriteStartElement(g, w, "cfdi:InformacionGlobal");
                CfdiWriteAttribute(g, w, "Periodicidad", c.InformacionGlobal.Periodicidad);
                CfdiWriteAttribute(g, w, "Meses", c.InformacionGlobal.Meses);
                CfdiWriteAttribute(g, w, "Año", c.InformacionGlobal.Año.ToString());
                CfdiWriteEndElement(g, w);
            }
            // A relations node without any UUID is skipped entirely.
            if (c.CfdiRelacionados != null && c.CfdiRelacionados.UUIDs.Count > 0)
            {
                CfdiWriteStartElement(g, w, "cfdi:CfdiRelacionados");
                CfdiWriteAttribute(g, w, "TipoRelacion", c.CfdiRelacionados.TipoRelacion);
                foreach (var uuid in c.CfdiRelacionados.UUIDs)
                {
                    CfdiWriteStartElement(g, w, "cfdi:CfdiRelacionado");
                    CfdiWriteAttribute(g, w, "UUID", uuid);
                    CfdiWriteEndElement(g, w);
                }
                CfdiWriteEndElement(g, w);
            }

            CfdiWriteStartElement(g, w, "cfdi:Emisor");
            CfdiWriteAttribute(g, w, "Rfc", c.Emisor.Rfc);
            CfdiWriteAttribute(g, w, "Nombre", c.Emisor.Nombre);
            CfdiWriteAttribute(g, w, "RegimenFiscal", c.Emisor.RegimenFiscal);
            CfdiWriteEndElement(g, w);

            CfdiWriteStartElement(g, w, "cfdi:Receptor");
            CfdiWriteAttribute(g, w, v40.CFDI40.Comprobante.Receptor.RfcAttributeName, c.Receptor.Rfc);
            CfdiWriteAttribute(g, w, v40.CFDI40.Comprobante.Receptor.NombreAttributeName, c.Receptor.Nombre);
            CfdiWriteAttribute(g, w, v40.CFDI40.Comprobante.Receptor.DomicilioFiscalReceptorAttributeName, c.Receptor.DomicilioFiscalReceptor);
            Opcional(g, w, "ResidenciaFiscal", c.Receptor.ResidenciaFiscal);
            Opcional(g, w, "NumRegIdTrib", c.Receptor.NumRegIdTrib);
            CfdiWriteAttribute(g, w, v40.CFDI40.Comprobante.Receptor.RegimenFiscalReceptorAttributeName, c.Receptor.RegimenFiscalReceptor);
            CfdiWriteAttribute(g, w, v40.CFDI40.Comprobante.Receptor.UsoCFDIAttributeName, c.Receptor.UsoCFDI);
            CfdiWriteEndElement(g, w);

            CfdiWriteStartElement(g, w, "cfdi:Conceptos");
            foreach (var k in c.Conceptos)
            {
                CfdiWriteStartElement(g, w, "cfdi:Concepto");
                CfdiWriteAttribute(g, w, v40.CFDI40.Comprobante.Conceptos.Concepto.ClaveProdServAttributeName, k.ClaveProdServ);
                Opcional(g, w, "NoIdentificacion", k.NoIdentificacion);
                CfdiWriteAttribute(g, w, "Cantidad", Formato.Cantidad(k.Cantidad));
                CfdiWriteAttribute(g, w, "ClaveUnidad", k.ClaveUnidad);
                Opcional(g, w, "Unidad", k.Unidad);
                CfdiWriteAttribute(g, w, "Descripcion", k.Descripcion);
                CfdiWriteAttribute(g, w, "ValorUnitario", Formato.Importe(k.ValorUnitario));
                CfdiWriteAttribute(g, w, "Importe", Formato.Importe(k.Importe));
                Opcional(g, w, "Descuento", Formato.Importe(k.Descuento));
                CfdiWriteAttribute(g, w, v40.CFDI40.Comprobante.Conceptos.Concepto.ObjetoImpuestoAttributeName, k.ObjetoImp);
                // The concept's Impuestos node exists only if it has at least one tax; here
                // transfers come before withholdings and both carry Base.
                if (k.Traslados.Count + k.Retenciones.Count > 0)
                {
                    CfdiWriteStartElement(g, w, "cfdi:Impuestos");
                    Impuestos(g, w, "cfdi:Traslados", "cfdi:Traslado", k.Traslados, true);
                    Impuestos(g, w, "cfdi:Retenciones", "cfdi:Retencion", k.Retenciones, true);
                    CfdiWriteEndElement(g, w);
                }
                CfdiWriteEndElement(g, w);
            }
            CfdiWriteEndElement(g, w);

            if (c.Impuestos != null)
            {
                // The transform puts each total after its own list, which XML can't: the attributes go first there.
                var i = c.Impuestos;
                CfdiWriteStartElement(g, w, "cfdi:Impuestos");
                // In the XML the totals go right after the start tag; in the string pass they are
                // added after their own lists instead.
                if (!g)
                {
                    Opcional(g, w, "TotalImpuestosRetenidos", Formato.Importe(i.TotalImpuestosRetenidos));
                    Opcional(g, w, "TotalImpuestosTrasladados", Formato.Importe(i.TotalImpuestosTrasladados));
                }
                // At this level withholdings come before transfers, the reverse of the concept
                // level, and are written without Base, TipoFactor or TasaOCuota.
                Impuestos(g, w, "cfdi:Retenciones", "cfdi:Retencion", i.Retenciones, false);
                if (g) Opcional(g, w, "TotalImpuestosRetenidos", Formato.Importe(i.TotalImpuestosRetenidos));
                Impuestos(g, w, "cfdi:Traslados", "cfdi:Traslado", i.Traslados, true);
                if (g) Opcional(g, w, "TotalImpuestosTrasladados", Formato.Importe(i.TotalImpuestosTrasladados));
                CfdiWriteEndElement(g, w);
            }
            CfdiWriteEndElement(g, w);
        }

        void Impuestos(bool g, XmlTextWriter w, string lista, string nodo, List<Impuesto> impuestos, bool conBase)
        {
            // An empty list writes no container at all, in either pass.
            if (impuestos.Count == 0) return;
            CfdiWriteStartElement(g, w, lista);
            foreach (var t in impuestos)
            {
                CfdiWriteStartElement(g, w, nodo);
                // A null Base is written as 0, e.g. "0.00" if Formato.Importe uses two decimals.
                if (conBase) CfdiWriteAttribute(g, w, "Base", Formato.Importe(t.Base ?? 0));
                CfdiWriteAttribute(g, w, "Impuesto", t.Clave);
                if (conBase)
                {
                    CfdiWriteAttribute(g, w, "TipoFactor", t.TipoFactor);
                    // TasaOCuota and Importe go through Opcional, so they are omitted when their
                    // formatted value is blank.
                    Opcional(g, w, "TasaOCuota", Formato.Tasa(t.TasaOCuota));
                }
                Opcional(g, w, "Importe", Formato.Importe(t.Importe));
                CfdiWriteEndElement(g, w);
            }
            CfdiWriteEndElement(g, w);
        }

        /// <summary>An optional attribute is left out of both outputs when it has no value.</summary>
        void Opcional(bool g, XmlTextWriter w, string name, string value)
        {
            // Blank means null, empty or whitespace only.
            if (!string.IsNullOrWhiteSpace(value)) CfdiWriteAttribute(g, w, name, value);
        }

        sealed class Utf8StringWriter : StringWriter
        {
            /// <summary>
            /// Only the reported encoding changes; the text is still held as a .NET string.
            /// </summary>
            public override Encoding Encoding => new UTF8Encoding(false);
        }
    }
}
