/*
 * Plain data carriers for generating and stamping invoices. ComprobanteEntity gathers the issuer,
 * the receiver with their addresses, the line items and the transferred taxes. CfdEntity,
 * TimbreFiscalDigitalEntity, CertificadoEntity and FoliosEntity hold a sealed document, its stamp,
 * the signing certificate and a folio series. The classes carry no logic and check nothing:
 * reference properties stay null, numbers zero and dates DateTime.MinValue until a caller sets
 * them. Amounts are doubles while the Formato helpers take decimal, so values must be converted
 * before they are written.
 */
using System;
using System.Collections.Generic;

namespace CFDLib.Enumerations
{
    /// <summary>
    /// Members take 0, 1 and 2 in declaration order, so an unset TipoDeComprobante reads as
    /// Ingreso.
    /// </summary>
    public enum enumTipoDeComprobante { Ingreso, Egreso, Traslado }
}

namespace CFDLib.Entities
{
    /// <summary>The stamp (TimbreFiscalDigital) of a stamped CFDI.</summary>
    public class TimbreFiscalDigitalEntity
    {
        public string Version { get; set; }
        public string UUID { get; set; }
        public DateTime FechaTimbrado { get; set; }
        public string RfcProvCertif { get; set; }
        public string SelloCFD { get; set; }
        public string NoCertificadoSAT { get; set; }
        public string SelloSAT { get; set; }
    }

    /// <summary>A certificate (CSD): Data is the certificate's DER bytes in base64.</summary>
    public class CertificadoEntity
    {
        public bool Active { get; set; }
        public string Data { get; set; }
        public string SerialNumber { get; set; }
        public DateTime ValidFrom { get; set; }
        public DateTime ValidTo { get; set; }
    }

    /// <summary>A series of folios approved by the SAT for a CFD.</summary>
    public class FoliosEntity
    {
        public string Rfc { get; set; }
        public string SerialKey { get; set; }
        public string Serie { get; set; }
        public long FirstFolio { get; set; }
        public long LastFolio { get; set; }
        /// <summary>
        /// No relation among FirstFolio, LastFolio and NextFolio is enforced here; a NextFolio past
        /// LastFolio is stored as given.
        /// </summary>
        public long NextFolio { get; set; }
        public long ApprovalNumber { get; set; }
        public int ApprovalYear { get; set; }
    }

    public class UbicacionEntity
    {
        public string Calle { get; set; }
        public string NoExterior { get; set; }
        public string NoInterior { get; set; }
        public string Colonia { get; set; }
        public string Localidad { get; set; }
        public string Referencia { get; set; }
        public string Municipio { get; set; }
        public string Estado { get; set; }
        public string Pais { get; set; }
        /// <summary>
        /// Every address part, postal code included, is a string, so a code such as 01000 keeps its
        /// leading zero.
        /// </summary>
        public string CodigoPostal { get; set; }
    }

    public class EmisorEntity
    {
        public string RFC { get; set; }
        public string Nombre { get; set; }
        public UbicacionEntity DomicilioFiscal { get; set; }
        public UbicacionEntity ExpedidoEn { get; set; }
    }

    public class ReceptorEntity
    {
        public string RFC { get; set; }
        public string Nombre { get; set; }
        public UbicacionEntity Domicilio { get; set; }
    }

    public class ConceptoEntity
    {
        public double Cantidad { get; set; }
        public string Unidad { get; set; }
        public string NoIdentificacion { get; set; }
        public string Descripcion { get; set; }
        public double ValorUnitario { get; set; }
        /// <summary>
        /// Importe is stored, not derived: with Cantidad 3 and ValorUnitario 10.5, nothing here
        /// sets it to 31.5.
        /// </summary>
        public double Importe { get; set; }
    }

    public class TrasladoEntity
    {
        /// <summary>
        /// A new traslado names IVA unless Impuesto is set.
        /// </summary>
        public string Impuesto { get; set; } = "IVA";
        public double Tasa { get; set; }
        public double Importe { get; set; }
    }

    public class ImpuestosEntity
    {
        /// <summary>
        /// Null until assigned, which differs from an empty list for any code that walks the taxes.
        /// </summary>
        public List<TrasladoEntity> Traslados { get; set; }
    }

    /// <summary>The invoice data a CFD is generated from.</summary>
    public class ComprobanteEntity
    {
        public DateTime Fecha { get; set; }
        public Enumerations.enumTipoDeComprobante TipoDeComprobante { get; set; }
        public string FormaDePago { get; set; }
        public string CondicionesDePago { get; set; }
        public string MetodoDePago { get; set; }
        public double SubTotal { get; set; }
        public double Descuento { get; set; }
        public string MotivoDescuento { get; set; }
        /// <summary>
        /// SubTotal, Descuento and Total are independent; no check makes Total equal SubTotal minus
        /// Descuento plus taxes.
        /// </summary>
        public double Total { get; set; }
        public EmisorEntity Emisor { get; set; }
        public ReceptorEntity Receptor { get; set; }
        public List<ConceptoEntity> Conceptos { get; set; }
        public ImpuestosEntity Impuestos { get; set; }
    }

    /// <summary>A generated, sealed CFD.</summary>
    public class CfdEntity
    {
        public string Version { get; set; }
        public string Serie { get; set; }
        public long Folio { get; set; }
        public DateTime Fecha { get; set; }
        public long ApprovalNumber { get; set; }
        public int ApprovalYear { get; set; }
        public string NoCertificado { get; set; }
        public string CadenaOriginal { get; set; }
        public string Sello { get; set; }
        public string CFDXML { get; set; }
    }
}

namespace CFDLib.Entities.Retenciones
{
    /// <summary>A withholding certificate (CFDI de retenciones) as the business layer keeps it.</summary>
    public class RetencionesEntity
    {
        public RetencionesInfo Retenciones { get; set; }
    }

    public class RetencionesInfo
    {
        public string Serie { get; set; }
        /// <summary>
        /// FolioInt is an int, unlike the long Folio of CfdEntity, so it holds at most
        /// 2,147,483,647.
        /// </summary>
        public int FolioInt { get; set; }
        public bool IsCancelled { get; set; }
        /// <summary>
        /// The two cancellation flags are separate, so one can be true while the other is false.
        /// </summary>
        public bool IsCancelledSAT { get; set; }
    }
}

namespace CFDLib
{
    /// <summary>Kind of document the library issues, valued as the operation types' CFDType (1 = CFDI de venta, ingreso).</summary>
    public enum TypeCFD { CFDIVenta = 1 }
}
