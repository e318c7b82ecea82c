/*
 * Builds a CFD 2.2 XML document from the invoice entities and, in the same pass, its original
 * string: the local helper A both sets an attribute and appends the attribute's normalised value
 * to cadena, so the order of the A calls is the order of the string. The collected values are
 * wrapped as ||a|b|...||, signed with the issuer's key as SHA1withRSA, and only then are sello,
 * noCertificado and certificado set, so they stay out of the signed text. The document is saved to
 * xmlFile when one is given and returned inside a CfdEntity together with the folio, the string
 * and the seal.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Xml.Linq;
using CFDLib.Entities;
using CFDLib.Enumerations;
using CFDLib.Functions_and_Items;
using CFDLib.Tables;
using CFDLib.Utilities;

namespace CFDLib
{
    /// <summary>A CFD 2.2 (folios approved by the SAT, sealed by the issuer, no stamp).</summary>
    public class CFD
    {
        /// <summary>
        /// Every element is created in this namespace through E, so no child is left in the empty
        /// namespace.
        /// </summary>
        static readonly XNamespace Ns = Catalogos.NamespaceCfd22;

        /// <summary>Generates and seals the CFD of the invoice with the next folio of the series, writes it to xmlFile and returns
        /// it. keyFile is the issuer's private key without password (a file path, or the key itself as PEM).</summary>
        public CfdEntity GeneraFacturaEx(CertificadoEntity certificado, FoliosEntity folios, ComprobanteEntity comprobante, string keyFile, string xmlFile)
        {
            // Shared by the local helpers; its order is the original string's order.
            var cadena = new List<string>();
            XElement E(string name, params object[] content) => new XElement(Ns + name, content);
            // Adds the attribute when it has a value and, unless told otherwise, its value to the original string.
            void A(XElement e, string name, object value, bool enCadena = true)
            {
                // Doubles get at least two and at most six decimals in the invariant culture, e.g.
                // 1234.5 gives "1234.50" and 0.1234567 gives "0.123457"; other values use their
                // own ToString.
                var s = value is double d ? d.ToString("0.00####", CultureInfo.InvariantCulture) : value?.ToString();
                // Null, empty or blank values are left out of both the XML and the string, so
                // optional fields vanish entirely.
                if (string.IsNullOrWhiteSpace(s)) return;
                e.SetAttributeValue(name, s.Trim());
                if (enCadena) cadena.Add(Formato.Normaliza(s));
            }
            void Ubicacion(XElement padre, string name, UbicacionEntity u)
            {
                if (u == null) return;
                // The element is attached before its attributes, so a location whose fields are
                // all blank still appears as an empty element.
                var e = E(name);
                padre.Add(e);
                A(e, "calle", u.Calle); A(e, "noExterior", u.NoExterior); A(e, "noInterior", u.NoInterior); A(e, "colonia", u.Colonia);
                A(e, "localidad", u.Localidad); A(e, "referencia", u.Referencia); A(e, "municipio", u.Municipio); A(e, "estado", u.Estado);
                A(e, "pais", u.Pais); A(e, "codigoPostal", u.CodigoPostal);
            }

            // The schema declarations are set directly rather than through A, so they never enter
            // the original string.
            var c = E("Comprobante", new XAttribute(XNamespace.Xmlns + "xsi", Catalogos.NamespaceXsi),
                new XAttribute(XName.Get("schemaLocation", Catalogos.NamespaceXsi), Catalogos.EsquemaCfd22));
            // The folio written here is NextFolio, the same value the returned CfdEntity reports.
            A(c, "version", "2.2"); A(c, "serie", folios.Serie); A(c, "folio", folios.NextFolio); A(c, "fecha", Formato.Fecha(comprobante.Fecha));
            A(c, "noAprobacion", folios.ApprovalNumber); A(c, "anoAprobacion", folios.ApprovalYear);
            A(c, "tipoDeComprobante", comprobante.TipoDeComprobante.ToString().ToLowerInvariant());
            A(c, "formaDePago", comprobante.FormaDePago); A(c, "condicionesDePago", comprobante.CondicionesDePago);
            // A zero discount is passed as null so A drops it; any other discount is written and
            // added to the string.
            A(c, "subTotal", comprobante.SubTotal); A(c, "descuento", comprobante.Descuento == 0 ? null : (object)comprobante.Descuento);
            // enCadena false: motivoDescuento appears in the XML but not in the signed text.
            A(c, "motivoDescuento", comprobante.MotivoDescuento, false);
            A(c, "total", comprobante.Total); A(c, "metodoDePago", comprobante.MetodoDePago);
            // ExpedidoEn wins over DomicilioFiscal; only the non-blank Municipio and Estado are
            // joined, e.g. "M" and "E" give "M, E", Estado alone gives just Estado, and both blank
            // give "" which A drops.
            var lugar = comprobante.Emisor.ExpedidoEn ?? comprobante.Emisor.DomicilioFiscal;
            A(c, "LugarExpedicion", lugar == null ? null : string.Join(", ", new[] { lugar.Municipio, lugar.Estado }.Where(s => !string.IsNullOrWhiteSpace(s))));

            var emisor = E("Emisor");
            c.Add(emisor);
            A(emisor, "rfc", comprobante.Emisor.RFC); A(emisor, "nombre", comprobante.Emisor.Nombre);
            // DomicilioFiscal is added before ExpedidoEn so the string follows the same order as
            // the nodes.
            Ubicacion(emisor, "DomicilioFiscal", comprobante.Emisor.DomicilioFiscal);
            Ubicacion(emisor, "ExpedidoEn", comprobante.Emisor.ExpedidoEn);
            var receptor = E("Receptor");
            c.Add(receptor);
            A(receptor, "rfc", comprobante.Receptor.RFC); A(receptor, "nombre", comprobante.Receptor.Nombre);
            Ubicacion(receptor, "Domicilio", comprobante.Receptor.Domicilio);
            var conceptos = E("Conceptos");
            c.Add(conceptos);
            foreach (var k in comprobante.Conceptos)
            {
                var e = E("Concepto");
                conceptos.Add(e);
                // The quantity is preformatted with up to six decimals and no trailing zeros, e.g.
                // 2 gives "2" and 1.5 gives "1.5".
                A(e, "cantidad", k.Cantidad.ToString("0.######", CultureInfo.InvariantCulture)); A(e, "unidad", k.Unidad);
                A(e, "noIdentificacion", k.NoIdentificacion); A(e, "descripcion", k.Descripcion);
                A(e, "valorUnitario", k.ValorUnitario); A(e, "importe", k.Importe);
            }
            var impuestos = E("Impuestos");
            c.Add(impuestos);
            // The Impuestos element is always added, even when empty; a null Impuestos or
            // Traslados counts as no taxes.
            var traslados = comprobante.Impuestos?.Traslados ?? new List<TrasladoEntity>();
            if (traslados.Count > 0)
            {
                var t = E("Traslados");
                impuestos.Add(t);
                foreach (var x in traslados)
                {
                    var e = E("Traslado");
                    t.Add(e);
                    // The rate is written with two decimals, e.g. 16 gives "16.00".
                    A(e, "impuesto", x.Impuesto); A(e, "tasa", x.Tasa.ToString("0.00", CultureInfo.InvariantCulture)); A(e, "importe", x.Importe);
                }
                // The total is added after the list, so in the string it follows the last
                // Traslado's values.
                A(impuestos, "totalImpuestosTrasladados", traslados.Sum(x => x.Importe));
            }

            // E.g. values "2.2", "A" and "15" give "||2.2|A|15||".
            var original = "||" + string.Join("|", cadena) + "||";
            // An existing path is read as a file; otherwise keyFile's own text is taken as the key
            // bytes, and null gives an empty array.
            var llave = File.Exists(keyFile) ? File.ReadAllBytes(keyFile) : Encoding.ASCII.GetBytes(keyFile ?? "");
            var sello = Sello.Firmar(original, Sello.LeerLlave(llave, null), "SHA1withRSA");
            // A non-blank SerialNumber is used trimmed; otherwise the number is read from the
            // certificate decoded from Data.
            var noCertificado = string.IsNullOrWhiteSpace(certificado.SerialNumber)
                ? Sello.NoCertificado(new X509Certificate2(Convert.FromBase64String(certificado.Data))) : certificado.SerialNumber.Trim();
            c.SetAttributeValue("sello", sello);
            c.SetAttributeValue("noCertificado", noCertificado);
            c.SetAttributeValue("certificado", certificado.Data);

            var xml = new XDocument(new XDeclaration("1.0", "UTF-8", null), c);
            if (!string.IsNullOrEmpty(xmlFile))
            {
                // GetFullPath lets a bare file name resolve against the current directory before
                // its folder is created.
                Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(xmlFile)));
                // Written as UTF-8 without BOM and without indentation.
                using (var f = new StreamWriter(xmlFile, false, new UTF8Encoding(false))) xml.Save(f, SaveOptions.DisableFormatting);
            }
            // CFDXML is the declaration text followed directly by the unformatted root, with no
            // line break between them.
            return new CfdEntity
            {
                Version = "2.2", Serie = folios.Serie, Folio = folios.NextFolio, Fecha = comprobante.Fecha,
                ApprovalNumber = folios.ApprovalNumber, ApprovalYear = folios.ApprovalYear, NoCertificado = noCertificado,
                CadenaOriginal = original, Sello = sello, CFDXML = xml.Declaration + xml.Root.ToString(SaveOptions.DisableFormatting)
            };
        }
    }
}
