/*
 * Serves DIOT data for a year and month, and registers the embedded report definition named
 * "GetDIOT" or reuses the stored one. The data-access object is created in the constructor and
 * holds the connection string, which this class only forwards. Registration puts physical table
 * names into a SQL script from resources, adds mandatory year and month prompts, and saves through
 * the report business layer. Both paths rethrow errors with the method name prefixed to the
 * message.
 */
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;
using LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer;
using LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects;
using LORVAVEX.MINETRA.Satelites.Guardata.Core.DataLayer;
using System;
using System.Collections.Generic;
using System.Data;

namespace LORVAVEX.MINETRA.Satelites.Guardata.Core.BusinessLayer
{
    public class CLS_DIOT_BAL
    {
        /// <summary>
        /// Created once in the constructor, so ConnectionString can delegate to it at any time; set
        /// the connection string before calling GetDIOT.
        /// </summary>
        private CLS_DIOT_DAL DIOTDAL;
        /// <summary>
        /// Used both to look up the stored report and as the name it is saved under, so repeated
        /// calls find the same record.
        /// </summary>
        public const string ReportDIOT = "GetDIOT";

        public string ConnectionString
        {
            get { return DIOTDAL.ConnectionString; }
            set { DIOTDAL.ConnectionString = value; }
        }

        public CLS_DIOT_BAL()
        {
            DIOTDAL = new CLS_DIOT_DAL();
        }

        #region Service DIOT

        /// <summary>
        /// Year and month pass through unchanged. Any failure becomes a new exception whose message
        /// starts with "GetDIOT: " and which does not keep the original as its inner exception.
        /// </summary>
        public DataTable GetDIOT(int Year, int Month)
        {
            try
            {
                return DIOTDAL.GetDIOT(Year, Month);
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format("GetDIOT: {0}", ex.Message));
            }
        }

        #endregion

        #region Reports DIOT

        /// <summary>
        /// Returns the id of the saved or existing report, or 0 when the master table name cannot
        /// be resolved.
        /// </summary>
        public int GetOrCreateReportDIOT()
        {
            int _idReport = 0;
            try
            {
                CLS_MAESTRA Maestra = new CLS_MAESTRA();
                var tablaMaestra = Maestra.GetHeaderTableName("gMaestra");
                var tablaComprobanteENC = Maestra.GetHeaderTableName("gComprobanteENC");
                var tablaComprobanteDET = Maestra.GetHeaderTableName("gComprobanteENC");
                var tablaImpuestoProd = Maestra.GetHeaderTableName("gImpuestoProducto");

                // Only the master table is checked. When its name is null or empty, the method
                // returns 0 without reading or writing any report.
                if (string.IsNullOrEmpty(tablaMaestra))
                {
                    _idReport = 0;
                    return _idReport;
                }

                // Replace substitutes every occurrence of each placeholder, so a table may be
                // referenced several times in the script.
                string SQLStatement = Core.My.Resources.Resources.scr_DIOT.ToString()
                    .Replace("<GMAESTRA>", tablaMaestra)
                    .Replace("<GCOMPROBANTEENC>", tablaComprobanteENC)
                    .Replace("<GCOMPROBANTEDET>", tablaComprobanteDET)
                    .Replace("<GIMPUESTOPRODUCTO>", tablaImpuestoProd);

                CLS_ReportBAL RptBAL = new CLS_ReportBAL();
                var MyReport = RptBAL.GetReport(ReportDIOT);

                // A missing report, or one without a positive Id, is replaced by a fresh object
                // that the check further down treats as new.
                if (MyReport == null || MyReport.Id <= 0)
                    MyReport = new CLS_ReportInfo();

                MyReport.SQLStatement = SQLStatement;
                MyReport.Name = ReportDIOT;
                MyReport.ReportType = CLS_ReportInfo.eReportType.eEmbedded;
                MyReport.Description = "Declaración Informativa de Operaciones con Terceros";

                // Both prompts are mandatory and compare with "=". Their HelpIds are looked up by
                // key through CLS_HELP.
                List<CLS_ReportQuestionInfo> Questions = new List<CLS_ReportQuestionInfo>();
                var MyHelp = new CLS_HELP();

                Questions.Add(new CLS_ReportQuestionInfo()
                {
                    FieldName = "@ANIO",
                    FilterPrompt = "Año",
                    HelpId = MyHelp.GetHelpId("AYUDA-Anios-"),
                    FieldType = "3",
                    CompareOperator = "=",
                    Obligatorio = true
                });

                Questions.Add(new CLS_ReportQuestionInfo()
                {
                    FieldName = "@MES",
                    FilterPrompt = "Mes",
                    FieldType = "3",
                    HelpId = MyHelp.GetHelpId("AYUDA-Meses-"),
                    CompareOperator = "=",
                    Obligatorio = true
                });

                // A new report is always flagged, which forces the Save below.
                if (MyReport.Id <= 0)
                    MyReport.ActualizarPorChk = true;

                // An existing report is saved only when its flag is set. For example, a stored
                // report with Id 12 and the flag false returns 12, and the SQL and prompts built
                // above are not written.
                if (MyReport.ActualizarPorChk)
                    _idReport = RptBAL.Save(MyReport, Questions);
                else if (MyReport.Id > 0)
                    _idReport = MyReport.Id;
                MyReport = null;
            }
            catch (Exception ex)
            {
                // The message is prefixed with the method name, and the original exception is not
                // attached.
                throw new Exception(string.Format("GetOrCreateReportDIOT: {0}", ex.Message));
            }
            return _idReport;
        }

        #endregion
    }
}
