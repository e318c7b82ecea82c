namespace LORVAVEX.MINETRA.Satelites.Guardata.Core.BusinessLayer.Complementos
{
    public partial class CLS_RecepcionPagosBAL
    {
        /// <summary>The books of the payment complement's taxes, the same that Facturak's payments data layer reads.</summary>
        private const string _BookName4 = "RecepcionPagosImpuestos";
        private const string _BookName5 = "RecepcionPagosRetencion";
        private const string _BookName6 = "RecepcionPagosTraslado";
        private const string _Version = "1.0.0.0";
    }
}
