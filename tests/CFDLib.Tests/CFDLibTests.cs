/*
 * Tests the CFDI library from both ends: building and sealing comprobantes locally, and stamping,
 * consulting, cancelling and answering cancellations through FacturaHandler against running
 * services. Factura builds one 4.0 invoice with a 16% transfer and a 10% retention, and Timbra
 * seals it with the class-wide Csd and stamps it. Uuid reads the stamp back, and later calls use
 * it as the key for consultation and cancellation. The last test covers the older GeneraFacturaEx
 * path, which signs with a key file on disk and writes the XML.
 */
using System;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Web.Services.Protocols;
using System.Xml;
using System.Xml.Linq;
using CFDLib.Bussines;
using CFDLib.Entities;
using CFDLib.Entities.Cfd33;
using CFDLib.Enumerations;
using Org.BouncyCastle.Pkcs;
using Org.BouncyCastle.Security;
using Xunit;

namespace CFDLib.Tests
{
    // The stamping tests need the stand-ins of stubs/Services running (.ci/run starts them).
    public class CFDLibTests
    {
        const string Usuario = "demo", Clave = "demo";
        /// <summary>
        /// Static, so the RSA key pair is generated once per test run and is shared by every test
        /// that seals or cancels.
        /// </summary>
        static readonly Csd Emisor = new Csd("EKU9003173C9");

        /// <summary>
        /// Amounts are derived from valor: for 500 the transfer is 80.00, the retention 50.00 and
        /// Total 500 + 80 − 50 = 530, the figure later passed to consultation.
        /// </summary>
        static Comprobante Factura(decimal valor, string rfcReceptor = "URE180429TM6")
        {
            // Rounded to cents so the concept, the totals and the impuesto entries all carry
            // exactly the same figure.
            var iva = Math.Round(valor * 0.16m, 2);
            var isr = Math.Round(valor * 0.10m, 2);
            var c = new Comprobante
            {
                Serie = "A", Folio = "1", Fecha = DateTime.Now.AddMinutes(-5), FormaPago = "01", SubTotal = valor, Total = valor + iva - isr,
                TipoDeComprobante = Enums.c_TipoDeComprobante.I, MetodoPago = "PUE", LugarExpedicion = "20000",
                Emisor = new ComprobanteEmisor { Rfc = "EKU9003173C9", Nombre = "ESCUELA KEMPER URGATE", RegimenFiscal = "601" },
                Receptor = new ComprobanteReceptor { Rfc = rfcReceptor, Nombre = "UNIVERSIDAD  ROBOTICA ESPAÑOLA", DomicilioFiscalReceptor = "86991", RegimenFiscalReceptor = "601", UsoCFDI = "G03" },
                Impuestos = new ComprobanteImpuestos { TotalImpuestosRetenidos = isr, TotalImpuestosTrasladados = iva }
            };
            var k = new ComprobanteConcepto { ClaveProdServ = "01010101", Cantidad = 1, ClaveUnidad = "H87", Descripcion = "Servicio", ValorUnitario = valor, Importe = valor };
            k.Traslados.Add(new Impuesto { Base = valor, Clave = "002", TasaOCuota = 0.16m, Importe = iva });
            k.Retenciones.Add(new Impuesto { Base = valor, Clave = "001", TasaOCuota = 0.10m, Importe = isr });
            c.Conceptos.Add(k);
            // The comprobante-level retention carries no Base or TasaOCuota, unlike the transfer
            // below, and the expected cadena in the first test reflects that.
            c.Impuestos.Retenciones.Add(new Impuesto { Clave = "001", Importe = isr });
            c.Impuestos.Traslados.Add(new Impuesto { Base = valor, Clave = "002", TasaOCuota = 0.16m, Importe = iva });
            return c;
        }

        /// <summary>
        /// Seals a 4.0 CFDI with the emitter's certificate and encrypted key, then stamps it; the
        /// stamped XML is returned.
        /// </summary>
        static string Timbra(Comprobante c) =>
            new FacturaHandler().InvoiceOneTimbraCFDI(false, Usuario, Clave, new CFD40().GeneraCFDI(c, Emisor.Cer, Emisor.Key, Csd.Password));

        static string Uuid(string xml) => new FacturaHandler().GetTimbreFiscalDigital(xml).UUID;

        [Fact]
        public void CadenaOriginalFollowsAnexo20Order()
        {
            var c = Factura(500m);
            // A fixed Fecha and certificate number make the cadena deterministic, because both
            // appear in it.
            c.Fecha = new DateTime(2026, 1, 15, 10, 0, 0);
            c.NoCertificado = Csd.NoCertificado;
            // The receiver name has two spaces in Factura but one here, so this expectation
            // requires GeneraCadenaOriginal to collapse runs of spaces.
            Assert.Equal("||4.0|A|1|2026-01-15T10:00:00|01|30001000000500003416|500.00|MXN|530.00|I|01|PUE|20000|EKU9003173C9|ESCUELA KEMPER URGATE|601" +
                "|URE180429TM6|UNIVERSIDAD ROBOTICA ESPAÑOLA|86991|601|G03|01010101|1|H87|Servicio|500.00|500.00|02|500.00|002|Tasa|0.160000|80.00" +
                "|500.00|001|Tasa|0.100000|50.00|001|50.00|50.00|500.00|002|Tasa|0.160000|80.00|80.00||", new CFD40().GeneraCadenaOriginal(c));
        }

        [Fact]
        public void StampedCfdiIsVigenteUntilCancelled()
        {
            var h = new FacturaHandler();
            var xml = Timbra(Factura(500m));
            var doc = new XmlDocument();
            doc.LoadXml(xml);
            Assert.Equal("EKU9003173C9", h.GetDocumentAttribute(doc, "RfcEmisor"));
            Assert.Equal("4.0", h.GetDocumentAttribute(doc, "Version"));
            var uuid = Uuid(xml);
            // 530 is Factura(500m)'s Total, so the query matches the stamped document.
            Assert.Equal("Vigente", h.InvoiceOneConsultaCFDI(false, Usuario, Clave, uuid, "EKU9003173C9", "URE180429TM6", 530m).Estado);

            var acuse = h.InvoiceOneCancelaCFDI(false, Usuario, Clave, "EKU9003173C9", uuid, "02", null, Emisor.Key, Csd.Password);
            Assert.Contains("<EstatusUUID>201</EstatusUUID>", acuse.AcuseXml);
            var estatus = h.InvoiceOneConsultaCFDI(false, Usuario, Clave, uuid, "EKU9003173C9", "URE180429TM6", 530m);
            Assert.Equal("Cancelado", estatus.Estado);
            // A 530 invoice is cancelled straight away without the receiver having to answer,
            // unlike the 5000 invoices in the limit test.
            Assert.Equal("Cancelado sin aceptación", estatus.EstatusCancelacion);
        }

        [Fact]
        public void PacRefusesACfdiWhoseSealDoesNotMatch()
        {
            // The description is edited after sealing, so the seal no longer matches the cadena
            // and the PAC must reject the document with CFDI40102.
            var xml = new CFD40().GeneraCFDI(Factura(500m), Emisor.Cer, Emisor.Key, Csd.Password).Replace("Servicio", "Servicios");
            var ex = Assert.Throws<SoapException>(() => new FacturaHandler().InvoiceOneTimbraCFDI(false, Usuario, Clave, xml));
            Assert.Contains("CFDI40102", ex.Message);
        }

        [Fact]
        public void CancellationSignedWithAnotherKeyIsRefused()
        {
            var h = new FacturaHandler();
            var uuid = Uuid(Timbra(Factura(500m)));
            // A second Csd for the same RFC gets the same serial but a fresh key pair, so the
            // cancellation signature fails to verify (203) and the CFDI stays Vigente.
            var otro = new Csd("EKU9003173C9");
            Assert.Contains("<EstatusUUID>203</EstatusUUID>", h.InvoiceOneCancelaCFDI(false, Usuario, Clave, "EKU9003173C9", uuid, "02", null, otro.Key, Csd.Password).AcuseXml);
            Assert.Equal("Vigente", h.InvoiceOneConsultaCFDI(false, Usuario, Clave, uuid, null, null, 0).Estado);
        }

        [Fact]
        public void CancellationAboveLimitWaitsForTheReceiver()
        {
            var h = new FacturaHandler();
            // A random 12-character receiver RFC keeps this test's pending list free of CFDIs from
            // other tests or earlier runs.
            var receptor = "R" + Guid.NewGuid().ToString("N").Substring(0, 11).ToUpperInvariant();
            // At 5000 the Total is 5300, enough for cancellation to wait for the receiver instead
            // of taking effect.
            var acepta = Uuid(Timbra(Factura(5000m, receptor)));
            var rechaza = Uuid(Timbra(Factura(5000m, receptor)));
            foreach (var u in new[] { acepta, rechaza })
                h.InvoiceOneCancelaCFDI(false, Usuario, Clave, "EKU9003173C9", u, "02", null, Emisor.Key, Csd.Password);
            Assert.Equal("Vigente", h.InvoiceOneConsultaCFDI(false, Usuario, Clave, acepta, null, null, 0).Estado);
            // Both sides are sorted because the pending list is compared without relying on its
            // order.
            Assert.Equal(new[] { acepta, rechaza }.OrderBy(x => x), h.InvoiceOneCancelacionesPendientesPorResponder(false, Usuario, Clave, receptor).OrderBy(x => x));

            Assert.Equal("Aceptacion", h.InvoiceOneAceptaCancelacion(false, Usuario, Clave, receptor, new[] { acepta }, null, null)[0].EstatusCancelacion);
            Assert.Equal("Rechazo", h.InvoiceOneRechazaCancelacion(false, Usuario, Clave, receptor, new[] { rechaza }, null, null)[0].EstatusCancelacion);
            Assert.Equal("Cancelado", h.EdicomConsultaCFDI(false, Usuario, Clave, null, null, acepta, 0).Estado);
            Assert.Equal("Solicitud rechazada", h.EdicomConsultaCFDI(false, Usuario, Clave, null, null, rechaza, 0).EstatusCancelacion);
            // After one acceptance and one rejection nothing remains pending for this receiver.
            Assert.Empty(h.InvoiceOneCancelacionesPendientesPorResponder(false, Usuario, Clave, receptor));
        }

        [Fact]
        public void GeneraFacturaExSealsTheCfdAndWritesIt()
        {
            // A fresh temporary directory per run, so the key and XML files never collide.
            var dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"));
            var keyFile = Path.Combine(dir, "csd.key");
            Directory.CreateDirectory(dir);
            // The encrypted PKCS#8 key is decrypted with the password and rewritten as plain
            // PKCS#8 DER, since GeneraFacturaEx takes only a key file path and no password.
            File.WriteAllBytes(keyFile, PrivateKeyInfoFactory.CreatePrivateKeyInfo(
                PrivateKeyFactory.DecryptKey(Csd.Password.ToCharArray(), Emisor.Key)).GetEncoded());
            var factura = new ComprobanteEntity
            {
                Fecha = DateTime.Now, TipoDeComprobante = enumTipoDeComprobante.Ingreso, FormaDePago = "Pago en una sola exhibición", SubTotal = 100, Total = 116,
                Emisor = new EmisorEntity { RFC = "EKU9003173C9", Nombre = "ESCUELA KEMPER URGATE", DomicilioFiscal = new UbicacionEntity { Calle = "Centro", Pais = "México" } },
                Receptor = new ReceptorEntity { RFC = "URE180429TM6", Nombre = "UNIVERSIDAD ROBOTICA", Domicilio = new UbicacionEntity { Pais = "México" } },
                Conceptos = new System.Collections.Generic.List<ConceptoEntity> { new ConceptoEntity { Cantidad = 2, Unidad = "Pieza", Descripcion = "Libro", ValorUnitario = 50, Importe = 100 } },
                Impuestos = new ImpuestosEntity { Traslados = new System.Collections.Generic.List<TrasladoEntity> { new TrasladoEntity { Tasa = 16, Importe = 16 } } }
            };
            // Serie B and folio 7 are expected right after the version 2.2 at the start of the
            // cadena.
            var folios = new FoliosEntity { Serie = "B", NextFolio = 7, ApprovalNumber = 12345, ApprovalYear = 2010 };
            var cfd = new CFD().GeneraFacturaEx(new CertificadoEntity { Data = Convert.ToBase64String(Emisor.Cer) }, folios, factura, keyFile, Path.Combine(dir, "factura.xml"));

            Assert.Equal(Csd.NoCertificado, cfd.NoCertificado);
            Assert.StartsWith("||2.2|B|7|", cfd.CadenaOriginal);
            Assert.EndsWith("|IVA|16.00|16.00|16.00||", cfd.CadenaOriginal);
            // The seal must be an RSA PKCS#1 v1.5 signature with SHA-1 over the UTF-8 cadena,
            // verifiable with the certificate's public key.
            Assert.True(new X509Certificate2(Emisor.Cer).GetRSAPublicKey().VerifyData(Encoding.UTF8.GetBytes(cfd.CadenaOriginal),
                Convert.FromBase64String(cfd.Sello), HashAlgorithmName.SHA1, RSASignaturePadding.Pkcs1));
            // The written file must carry the same seal as the returned object.
            Assert.Equal(cfd.Sello, (string)XDocument.Load(Path.Combine(dir, "factura.xml")).Root.Attribute("sello"));
        }
    }
}
