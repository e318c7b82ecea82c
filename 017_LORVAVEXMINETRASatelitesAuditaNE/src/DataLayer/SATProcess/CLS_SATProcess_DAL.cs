namespace LORVAVEX.MINETRA.Satelites.AuditaNET.Core.DataLayer.SATProcess
{
    /// <summary>
    /// Data layer of the SAT download process: the books the process fills, by name.
    /// </summary>
    public partial class CLS_SATProcess_DAL
    {
        /// <summary>
        /// One book of the SAT process (comprobantes, detail, log, master), known by its eBook name.
        /// </summary>
        public class SATBooks
        {
            public string BookName { get; set; }
        }
    }
}
