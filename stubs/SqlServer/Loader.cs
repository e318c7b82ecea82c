// Part of the SQL Server stand-in: the loader that start.sh runs. It runs each T-SQL file given, through the
// provider, on the database of the connection string: SqlServerStandIn.exe "<connection string>" file.sql…
// A file named *.mariadb.sql is MariaDB's own SQL (the stand-in's shims) and is sent as it is.
using System;
using System.IO;
using MySqlConnector;

namespace SqlServerStandIn
{
    internal static class Loader
    {
        private static int Main(string[] args)
        {
            if (args.Length < 1) { Console.Error.WriteLine("usage: SqlServerStandIn.exe \"<SQL Server connection string>\" file.sql…"); return 2; }
            using (var connection = new StandInConnection(args[0]))
            {
                connection.Open();
                for (int i = 1; i < args.Length; i++)
                {
                    try
                    {
                        string text = File.ReadAllText(args[i]);
                        if (args[i].EndsWith(".mariadb.sql", StringComparison.OrdinalIgnoreCase))
                            using (var raw = new MySqlCommand(text, connection.Inner)) raw.ExecuteNonQuery();
                        else
                            using (var command = connection.CreateCommand()) { command.CommandText = text; command.ExecuteNonQuery(); }
                    }
                    catch (Exception e)
                    {
                        Console.Error.WriteLine(args[i] + ": " + e.Message);
                        return 1;
                    }
                }
            }
            return 0;
        }
    }
}
