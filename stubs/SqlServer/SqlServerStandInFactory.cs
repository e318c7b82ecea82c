// Stand-in for SQL Server's ADO.NET provider (System.Data.SqlClient): the suite's SqlHelper gets it through the
// SqlProvider setting. It reads SQL Server connection strings, connects to the MariaDB server that start.sh runs,
// and hands the T-SQL of each command to TSqlRunner, which rewrites it into MariaDB's dialect.
using System;
using System.Data;
using System.Data.Common;
using MySqlConnector;

namespace SqlServerStandIn
{
    public sealed class SqlServerStandInFactory : DbProviderFactory
    {
        public static readonly SqlServerStandInFactory Instance = new SqlServerStandInFactory();

        public override DbConnection CreateConnection() => new StandInConnection();
        public override DbCommand CreateCommand() => new StandInCommand();
        public override DbDataAdapter CreateDataAdapter() => new StandInDataAdapter();
        /// <summary>
        /// Parameters are MySqlConnector's MySqlParameter, not SqlClient's SqlParameter, so
        /// SqlDbType and the other SqlParameter-only members are not on what this gives.
        /// </summary>
        public override DbParameter CreateParameter() => new MySqlParameter();
        /// <summary>
        /// A plain DbConnectionStringBuilder accepts any key, where SqlClientFactory gives a
        /// SqlConnectionStringBuilder that rejects keywords it does not know.
        /// </summary>
        public override DbConnectionStringBuilder CreateConnectionStringBuilder() => new DbConnectionStringBuilder();

        /// <summary>Turns a SQL Server connection string into MySqlConnector's.</summary>
        public static string ToMySql(string sqlServer)
        {
            var source = new DbConnectionStringBuilder { ConnectionString = sqlServer ?? "" };
            var target = new MySqlConnectionStringBuilder
            {
                AllowUserVariables = true,
                ConvertZeroDateTime = true,
                CharacterSet = "utf8mb4",
                SslMode = MySqlSslMode.None,
                AllowPublicKeyRetrieval = true,
                NoBackslashEscapes = true,   // the server runs with NO_BACKSLASH_ESCAPES, as SQL Server reads a backslash
                Port = 3306,
            };
            bool integrated = false;
            foreach (string key in source.Keys)
            {
                string value = Convert.ToString(source[key]);
                // Keys this switch does not name are dropped without an error, where SqlConnection
                // throws ArgumentException for a keyword it does not support.
                switch (key.Replace(" ", "").ToLowerInvariant())
                {
                    case "datasource": case "server": case "address": case "addr": case "networkaddress":
                        string host = value.StartsWith("tcp:", StringComparison.OrdinalIgnoreCase) ? value.Substring(4) : value;
                        int comma = host.IndexOf(',');
                        if (comma >= 0) { target.Port = uint.Parse(host.Substring(comma + 1).Trim()); host = host.Substring(0, comma); }
                        int slash = host.IndexOf('\\');
                        if (slash >= 0) host = host.Substring(0, slash);
                        target.Server = host.Trim() == "." || host.Trim().Equals("(local)", StringComparison.OrdinalIgnoreCase) ? "127.0.0.1" : host.Trim();
                        break;
                    case "initialcatalog": case "database": target.Database = value; break;
                    case "userid": case "uid": case "user": target.UserID = value; break;
                    case "password": case "pwd": target.Password = value; break;
                    case "integratedsecurity": case "trusted_connection":
                        integrated = value.Equals("true", StringComparison.OrdinalIgnoreCase) || value.Equals("sspi", StringComparison.OrdinalIgnoreCase) || value.Equals("yes", StringComparison.OrdinalIgnoreCase);
                        break;
                    case "connecttimeout": case "connectiontimeout": case "timeout": target.ConnectionTimeout = uint.Parse(value); break;
                    case "pooling": target.Pooling = Convert.ToBoolean(value); break;
                }
            }
            // A Windows login has no counterpart here: it stands for the stand-in's own login (start.sh).
            if (integrated && string.IsNullOrEmpty(target.UserID)) { target.UserID = "sa"; target.Password = "Facturak.2026"; }
            return target.ConnectionString;
        }
    }

    public sealed class StandInException : DbException
    {
        public StandInException(string message, Exception inner = null) : base(message, inner) { }
    }

    public sealed class StandInConnection : DbConnection
    {
        private string connectionString = "";
        internal MySqlConnection Inner { get; private set; }
        internal StandInTransaction CurrentTransaction;

        public StandInConnection() { }
        public StandInConnection(string connectionString) { ConnectionString = connectionString; }

        public override string ConnectionString
        {
            get => connectionString;
            set { connectionString = value ?? ""; Inner?.Dispose(); Inner = new MySqlConnection(SqlServerStandInFactory.ToMySql(connectionString)); }
        }
        public override string Database => Inner?.Database ?? "";
        public override string DataSource => Inner?.DataSource ?? "";
        public override string ServerVersion => Inner?.ServerVersion ?? "";
        public override ConnectionState State => Inner?.State ?? ConnectionState.Closed;
        public override int ConnectionTimeout => Inner?.ConnectionTimeout ?? 15;

        public override void Open()
        {
            if (Inner == null) throw new InvalidOperationException("The ConnectionString property has not been initialized.");
            Inner.Open();
        }
        public override void Close() { CurrentTransaction = null; Inner?.Close(); }
        public override void ChangeDatabase(string databaseName) => Inner.ChangeDatabase(databaseName);

        protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel)
        {
            CurrentTransaction = new StandInTransaction(this, Inner.BeginTransaction(isolationLevel == IsolationLevel.Unspecified ? IsolationLevel.ReadCommitted : isolationLevel));
            return CurrentTransaction;
        }
        protected override DbCommand CreateDbCommand() => new StandInCommand { Connection = this };
        protected override void Dispose(bool disposing) { if (disposing) Inner?.Dispose(); base.Dispose(disposing); }
    }

    public sealed class StandInTransaction : DbTransaction
    {
        private readonly StandInConnection connection;
        private bool completed;
        internal MySqlTransaction Inner { get; }
        internal StandInTransaction(StandInConnection connection, MySqlTransaction inner) { this.connection = connection; Inner = inner; }
        public override IsolationLevel IsolationLevel => Inner.IsolationLevel;
        // As SqlClient: a transaction that has ended has no connection (010 CLS_CancelacionCFDI.vb rolls back only while it has one).
        protected override DbConnection DbConnection => completed ? null : connection;
        public override void Commit() { Inner.Commit(); End(); }
        public override void Rollback() { Inner.Rollback(); End(); }
        private void End() { completed = true; if (connection.CurrentTransaction == this) connection.CurrentTransaction = null; }
        protected override void Dispose(bool disposing) { if (disposing) { Inner.Dispose(); End(); } base.Dispose(disposing); }
    }

    public sealed class StandInCommand : DbCommand
    {
        // MySqlParameterCollection has no public constructor: an unused MySqlCommand holds the parameters.
        private readonly MySqlCommand parameterHolder = new MySqlCommand();
        private StandInConnection connection;

        public StandInCommand() { }
        public StandInCommand(string commandText, StandInConnection connection) { CommandText = commandText; this.connection = connection; }

        public override string CommandText { get; set; } = "";
        public override int CommandTimeout { get; set; } = 30;
        public override CommandType CommandType { get; set; } = CommandType.Text;
        public override bool DesignTimeVisible { get; set; }
        public override UpdateRowSource UpdatedRowSource { get; set; }
        protected override DbConnection DbConnection { get => connection; set => connection = (StandInConnection)value; }
        protected override DbParameterCollection DbParameterCollection => parameterHolder.Parameters;
        protected override DbTransaction DbTransaction { get; set; }
        /// <summary>
        /// Cancel does nothing here, where SqlCommand tries to stop a command that is running; a
        /// batch here always runs to its end.
        /// </summary>
        public override void Cancel() { }
        /// <summary>
        /// Prepare does nothing here; SqlCommand.Prepare creates a prepared statement on the
        /// server.
        /// </summary>
        public override void Prepare() { }
        protected override DbParameter CreateDbParameter() => new MySqlParameter();

        private TSqlRunner.Result Run()
        {
            if (connection == null || connection.State != ConnectionState.Open)
                throw new InvalidOperationException("ExecuteReader requires an open and available Connection.");
            var transaction = (StandInTransaction)DbTransaction ?? connection.CurrentTransaction;
            var runner = new TSqlRunner(connection.Inner, transaction?.Inner, CommandTimeout, SqlServerStandInFactory.ToMySql(connection.ConnectionString));
            return runner.Run(CommandText, CommandType == CommandType.StoredProcedure, parameterHolder.Parameters);
        }

        public override int ExecuteNonQuery() => Run().RowsAffected;

        public override object ExecuteScalar()
        {
            foreach (DataTable table in Run().Tables)
                if (table.Columns.Count > 0) return table.Rows.Count > 0 ? table.Rows[0][0] : null;
            return null;
        }

        protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior)
        {
            var result = Run();
            // The whole batch has already run and its rows sit in memory, so CloseConnection
            // closes the connection before the reader is read, not when the reader is closed as
            // with SqlDataReader.
            if ((behavior & CommandBehavior.CloseConnection) != 0) connection.Close();
            // A batch without a result set still gives a reader, with no columns.
            return new DataTableReader(result.Tables.Count > 0 ? result.Tables.ToArray() : new[] { new DataTable() });
        }
    }

    public sealed class StandInDataAdapter : DbDataAdapter
    {
        public StandInDataAdapter() { }
        public StandInDataAdapter(DbCommand selectCommand) { SelectCommand = selectCommand; }
    }
}
