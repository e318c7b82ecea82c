/*
 * Plain records for the taxes of a payment: a header with its two totals and its lists of withheld
 * and transferred taxes, each row carrying Id and OperacionId, with every amount, rate and tax key
 * kept as a string.
 */
using System.Collections.Generic;

namespace CFDLib
{
    /// <summary>The taxes of a payment (Pagos complement) as the payment books keep them: amounts as text.</summary>
    public class CLS_Impuestos
    {
        public int Id { get; set; }
        public int OperacionId { get; set; }
        public string TotalImpuestosRetenidos { get; set; }
        public string TotalImpuestosTrasladados { get; set; }
        /// <summary>
        /// Neither list is initialised, so both are null until a caller assigns them.
        /// </summary>
        public List<CLS_Retencion> Retenciones { get; set; }
        public List<CLS_Traslado> Traslados { get; set; }
    }

    public class CLS_Retencion
    {
        public int Id { get; set; }
        public int OperacionId { get; set; }
        public string Impuesto { get; set; }
        public string Importe { get; set; }
    }

    public class CLS_Traslado
    {
        public int Id { get; set; }
        public int OperacionId { get; set; }
        public string Impuesto { get; set; }
        public string TipoFactor { get; set; }
        public string TasaOCuota { get; set; }
        public string Importe { get; set; }
    }
}
