using System;
using System.Configuration;
using System.Data;
using System.Data.Common;
using LORVAVEX.PROCNASA.DataAccess;

namespace SqlServer.Tests
{
    /// <summary>The suite's SqlHelper, and connections opened as it opens them: through the provider named by the SqlProvider setting.</summary>
    internal static class Db
    {
        public const string Ebook = "Data Source=127.0.0.1,33306;Initial Catalog=efact_ebook;User ID=sa;Password=Facturak.2026";

        public static readonly DbProviderFactory Factory =
            (DbProviderFactory)Type.GetType(ConfigurationManager.AppSettings["SqlProvider"], true).GetField("Instance").GetValue(null);

        public static DbConnection Open(string connectionString = Ebook)
        {
            var connection = Factory.CreateConnection();
            connection.ConnectionString = connectionString;
            connection.Open();
            return connection;
        }

        // The statements run as the suite runs them: through SqlHelper.
        public static DataTable Table(string sql, string connectionString = Ebook) => SqlHelper.ExecuteDatatable(sql, connectionString);
        public static object Scalar(string sql, string connectionString = Ebook) => SqlHelper.ExecuteScalar(sql, connectionString);
        public static int NonQuery(string sql, string connectionString = Ebook) => SqlHelper.ExecuteNonQuery(sql, connectionString);
    }
}
