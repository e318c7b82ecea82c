using System;
using System.Data;
using System.Data.Common;
using LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer;

namespace LORVAVEX.MINETRA.Satelites.Guardata.Core.DataLayer
{
    /// <summary>
    /// Statement of operations with third parties (DIOT): the script scr_DIOT over the Guardata books of the project,
    /// run for a year and month given as parameters.
    /// </summary>
    public class CLS_DIOT_DAL
    {
        public string ConnectionString { get; set; } = PROCNASA.GLOBAL.CONFIG.SystemConnectionString;

        /// <summary>The script with the header tables of its books in place of their marks.</summary>
        public string GetScript()
        {
            var maestra = new CLS_MAESTRA { ConnectionString = ConnectionString };
            return Core.My.Resources.Resources.scr_DIOT
                .Replace("<GMAESTRA>", maestra.GetHeaderTableName("gMaestra"))
                .Replace("<GCOMPROBANTEENC>", maestra.GetHeaderTableName("gComprobanteENC"))
                .Replace("<GCOMPROBANTEDET>", maestra.GetHeaderTableName("gComprobanteENC"))
                .Replace("<GIMPUESTOPRODUCTO>", maestra.GetHeaderTableName("gImpuestoProducto"));
        }

        /// <summary>Per supplier, the amounts paid in the month and their VAT.</summary>
        public DataTable GetDIOT(int Year, int Month)
        {
            string name = PROCNASA.BusinessLayer.CLS_Config99.AppSetting("SqlProvider");
            if (string.IsNullOrWhiteSpace(name)) name = "System.Data.SqlClient";
            Type type = name.Contains(",") ? Type.GetType(name, false) : null;
            DbProviderFactory factory = type != null ? (DbProviderFactory)type.GetField("Instance").GetValue(null) : DbProviderFactories.GetFactory(name);
            using (DbConnection connection = factory.CreateConnection())
            {
                connection.ConnectionString = ConnectionString;
                connection.Open();
                using (DbCommand command = connection.CreateCommand())
                {
                    command.CommandText = GetScript();
                    foreach (var value in new[] { Tuple.Create("@ANIO", Year), Tuple.Create("@MES", Month) })
                    {
                        DbParameter parameter = command.CreateParameter();
                        parameter.ParameterName = value.Item1;
                        parameter.Value = value.Item2;
                        command.Parameters.Add(parameter);
                    }
                    var table = new DataTable();
                    using (DbDataReader reader = command.ExecuteReader()) table.Load(reader);
                    return table;
                }
            }
        }
    }
}
