using System;
using System.IO;
using MySqlConnector;
using Xunit;

namespace SqlServer.Tests
{
    [CollectionDefinition("database")]
    public sealed class DatabaseCollection : ICollectionFixture<TestDatabase> { }

    /// <summary>A database of its own for the statements under test: created afresh with the stand-in's catalog shims.</summary>
    public sealed class TestDatabase : IDisposable
    {
        public const string Name = "efact_standin_tests";
        public static readonly string ConnectionString = Db.Ebook.Replace("efact_ebook", Name);

        public TestDatabase()
        {
            string root = AppDomain.CurrentDomain.BaseDirectory;
            while (!Directory.Exists(Path.Combine(root, "stubs", "SqlServer"))) root = Path.GetDirectoryName(root.TrimEnd(Path.DirectorySeparatorChar));
            using (var raw = new MySqlConnection("Server=127.0.0.1;Port=33306;User ID=sa;Password=Facturak.2026;SslMode=None;AllowUserVariables=true"))
            {
                raw.Open();
                new MySqlCommand("DROP DATABASE IF EXISTS " + Name + "; CREATE DATABASE " + Name + "; USE " + Name + ";", raw).ExecuteNonQuery();
                new MySqlCommand(File.ReadAllText(Path.Combine(root, "stubs", "SqlServer", "shims.mariadb.sql")), raw).ExecuteNonQuery();
            }
            Root = root;
        }

        public string Root { get; }

        public void Dispose()
        {
            using (var raw = new MySqlConnection("Server=127.0.0.1;Port=33306;User ID=sa;Password=Facturak.2026;SslMode=None"))
            {
                raw.Open();
                new MySqlCommand("DROP DATABASE IF EXISTS " + Name, raw).ExecuteNonQuery();
            }
        }
    }
}
