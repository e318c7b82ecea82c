using System;
using System.Configuration;
using System.Data;
using System.Data.Common;

namespace SqlServer.Tests
{
    /// <summary>Opens connections as the suite's SqlHelper does: through the provider named by the SqlProvider setting.</summary>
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

        public static DataTable Table(string sql, string connectionString = Ebook)
        {
            using (var connection = Open(connectionString))
            {
                var command = connection.CreateCommand();
                command.CommandText = sql;
                var adapter = Factory.CreateDataAdapter();
                adapter.SelectCommand = command;
                var table = new DataTable();
                adapter.Fill(table);
                return table;
            }
        }

        public static object Scalar(string sql, string connectionString = Ebook)
        {
            using (var connection = Open(connectionString)) { var c = connection.CreateCommand(); c.CommandText = sql; return c.ExecuteScalar(); }
        }

        public static int NonQuery(string sql, string connectionString = Ebook)
        {
            using (var connection = Open(connectionString)) { var c = connection.CreateCommand(); c.CommandText = sql; return c.ExecuteNonQuery(); }
        }
    }
}
