/*
 * Attribute names of CFDI 4.0, nested to follow the XML path, so
 * CFDI40.Comprobante.Receptor.RfcAttributeName reads as the Rfc attribute of Comprobante/Receptor.
 */
namespace CFDLib.v40
{
    /// <summary>Names of the CFDI 4.0 attributes (Anexo 20), as the writer and the books' columns use them.</summary>
    public static class CFDI40
    {
        public static class Comprobante
        {
            public static class Receptor
            {
                public const string RfcAttributeName = "Rfc";
                public const string NombreAttributeName = "Nombre";
                public const string DomicilioFiscalReceptorAttributeName = "DomicilioFiscalReceptor";
                public const string RegimenFiscalReceptorAttributeName = "RegimenFiscalReceptor";
                public const string UsoCFDIAttributeName = "UsoCFDI";
            }

            public static class Conceptos
            {
                public static class Concepto
                {
                    public const string ClaveProdServAttributeName = "ClaveProdServ";
                    /// <summary>
                    /// The constant's name spells ObjetoImpuesto, but the value written is the
                    /// short attribute name ObjetoImp.
                    /// </summary>
                    public const string ObjetoImpuestoAttributeName = "ObjetoImp";
                }
            }
        }
    }
}
