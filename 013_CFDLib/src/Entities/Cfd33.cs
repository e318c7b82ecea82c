/*
 * Data types for a CFDI 4.0 that CFD40 reads while writing its XML and original string. The
 * defaults give Version 4.0, Moneda MXN, Exportacion 01, ObjetoImp 02 and TipoFactor Tasa, so
 * callers only set what differs. Every list starts empty, which lets the writer check Count
 * without null checks, while a null InformacionGlobal, CfdiRelacionados or Impuestos means that
 * node is left out. Nullable decimals mark optional amounts that the writer skips when blank.
 */
using System;
using System.Collections.Generic;

namespace CFDLib.Entities.Cfd33
{
    /// <summary>
    /// The enum is nested, so it is named Enums.c_TipoDeComprobante; its member names are the
    /// letters the writer emits.
    /// </summary>
    public static class Enums
    {
        /// <summary>c_TipoDeComprobante: Ingreso, Egreso, Traslado, Nómina, Pago.</summary>
        public enum c_TipoDeComprobante { I, E, T, N, P }
    }

    /// <summary>The data of a CFDI 4.0 (Anexo 20): the attributes and nodes that CFD40 writes, in the SAT's order.</summary>
    public class Comprobante
    {
        public string Version { get; set; } = "4.0";
        public string Serie { get; set; }
        public string Folio { get; set; }
        /// <summary>
        /// Written through Formato.Fecha in both passes.
        /// </summary>
        public DateTime Fecha { get; set; }
        public string Sello { get; set; }
        public string FormaPago { get; set; }
        public string NoCertificado { get; set; }
        public string Certificado { get; set; }
        public string CondicionesDePago { get; set; }
        public decimal SubTotal { get; set; }
        /// <summary>
        /// Null when there is no discount.
        /// </summary>
        public decimal? Descuento { get; set; }
        public string Moneda { get; set; } = "MXN";
        /// <summary>
        /// Null means no exchange rate, and the attribute is omitted.
        /// </summary>
        public decimal? TipoCambio { get; set; }
        public decimal Total { get; set; }
        public Enums.c_TipoDeComprobante TipoDeComprobante { get; set; }
        public string Exportacion { get; set; } = "01";
        public string MetodoPago { get; set; }
        public string LugarExpedicion { get; set; }
        public ComprobanteInformacionGlobal InformacionGlobal { get; set; }
        public ComprobanteCfdiRelacionados CfdiRelacionados { get; set; }
        public ComprobanteEmisor Emisor { get; set; }
        public ComprobanteReceptor Receptor { get; set; }
        /// <summary>
        /// An empty list still produces an empty Conceptos element.
        /// </summary>
        public List<ComprobanteConcepto> Conceptos { get; set; } = new List<ComprobanteConcepto>();
        public ComprobanteImpuestos Impuestos { get; set; }
        public ComprobanteComplemento Complemento { get; set; }
    }

    public class ComprobanteInformacionGlobal
    {
        public string Periodicidad { get; set; }
        public string Meses { get; set; }
        /// <summary>
        /// Written with ToString, e.g. 2024 gives "2024".
        /// </summary>
        public int Año { get; set; }
    }

    public class ComprobanteCfdiRelacionados
    {
        public string TipoRelacion { get; set; }
        /// <summary>
        /// With no UUIDs the whole CfdiRelacionados node is skipped.
        /// </summary>
        public List<string> UUIDs { get; set; } = new List<string>();
    }

    public class ComprobanteEmisor
    {
        public string Rfc { get; set; }
        public string Nombre { get; set; }
        public string RegimenFiscal { get; set; }
    }

    public class ComprobanteReceptor
    {
        public string Rfc { get; set; }
        public string Nombre { get; set; }
        public string DomicilioFiscalReceptor { get; set; }
        public string ResidenciaFiscal { get; set; }
        public string NumRegIdTrib { get; set; }
        public string RegimenFiscalReceptor { get; set; }
        public string UsoCFDI { get; set; }
    }

    public class ComprobanteConcepto
    {
        public string ClaveProdServ { get; set; }
        public string NoIdentificacion { get; set; }
        public decimal Cantidad { get; set; }
        public string ClaveUnidad { get; set; }
        public string Unidad { get; set; }
        public string Descripcion { get; set; }
        public decimal ValorUnitario { get; set; }
        public decimal Importe { get; set; }
        public decimal? Descuento { get; set; }
        /// <summary>
        /// 02 is the default object-of-tax key; CFD40 writes it as given.
        /// </summary>
        public string ObjetoImp { get; set; } = "02";
        /// <summary>
        /// Both lists start empty; the concept gets an Impuestos node only if one of them has an
        /// item.
        /// </summary>
        public List<Impuesto> Traslados { get; set; } = new List<Impuesto>();
        public List<Impuesto> Retenciones { get; set; } = new List<Impuesto>();
    }

    /// <summary>A transferred or withheld tax: Impuesto 001 ISR, 002 IVA, 003 IEPS; TipoFactor Tasa, Cuota or Exento.</summary>
    public class Impuesto
    {
        /// <summary>
        /// Null is written as 0 where a list carries Base.
        /// </summary>
        public decimal? Base { get; set; }
        public string Clave { get; set; }
        public string TipoFactor { get; set; } = "Tasa";
        public decimal? TasaOCuota { get; set; }
        /// <summary>
        /// A blank formatted Importe is left out of both outputs.
        /// </summary>
        public decimal? Importe { get; set; }
    }

    public class ComprobanteImpuestos
    {
        /// <summary>
        /// Written only when the formatted value is not blank.
        /// </summary>
        public decimal? TotalImpuestosRetenidos { get; set; }
        public decimal? TotalImpuestosTrasladados { get; set; }
        /// <summary>
        /// Written without Base, TipoFactor or TasaOCuota, unlike Traslados.
        /// </summary>
        public List<Impuesto> Retenciones { get; set; } = new List<Impuesto>();
        public List<Impuesto> Traslados { get; set; } = new List<Impuesto>();
    }

    public class ComprobanteComplemento
    {
        public CartaPorte20 CartaPorte20 { get; set; }
    }

    public class CartaPorte20
    {
        public CartaPorte20Mercancias Mercancias { get; set; }
    }

    /// <summary>Waybill 2.0 goods: which of the four transport modes are declared.</summary>
    public class CartaPorte20Mercancias
    {
        public object Autotransporte { get; set; }
        public object TransporteMaritimo { get; set; }
        public object TransporteAereo { get; set; }
        public object TransporteFerroviario { get; set; }
    }
}
