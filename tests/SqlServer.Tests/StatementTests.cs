using System;
using System.Data;
using System.IO;
using System.Linq;
using LORVAVEX.PROCNASA.DataAccess;
using MySqlConnector;
using Xunit;

namespace SqlServer.Tests
{
    /// <summary>The suite's own T-SQL, each statement quoted from the file named, run through the provider on the stand-in.</summary>
    [Collection("database")]
    public class StatementTests
    {
        private static readonly string Cs = TestDatabase.ConnectionString;
        private static DataTable Table(string sql) => Db.Table(sql, Cs);
        private static object Scalar(string sql) => Db.Scalar(sql, Cs);
        private static int NonQuery(string sql) => Db.NonQuery(sql, Cs);

        [Fact]
        public void TopAndIsNullReadOneValue()
        {
            NonQuery("CREATE TABLE dbENC901 (NUM_DOC int, clave nvarchar(50), Descripcion nvarchar(500), ayuda bit); " +
                     "INSERT INTO dbENC901 VALUES (1, 'P1', NULL, 1), (2, 'P2', 'Tornillo', 1), (3, 'P2', 'Tuerca', 1)");
            // 002 xFEC500210.5.vb
            string sql = "select top(1) isnull(Descripcion,'') from {0} where clave = '{1}' and ayuda = 1";
            Assert.Equal("Tornillo", Scalar(string.Format(sql, "dbENC901", "P2")));
            Assert.Equal("", Scalar(string.Format(sql, "dbENC901", "P1")));
            // 016 CLS_ComprobanteDAO.3.vb: the operation books of several months, each TOP inside a UNION.
            string books = " select NUM_DOC from dbENC901 where clave is not null group by NUM_DOC ";
            books = string.Format(" {0} union select top 1 NUM_DOC from {1} where clave is not null ", books, "dbENC901");
            Assert.Equal(3, Table(books).Rows.Count);
            // 003 xFEC501010.3.vb: the configured columns of the pending operations, written "[name] = expression".
            Assert.Equal("Tornillo", Table("select NUM_DOC, [Texto] = isnull(Descripcion,'') from dbENC901 where NUM_DOC = 2").Rows[0]["Texto"]);
        }

        [Fact]
        public void PreInvoiceLinksGoBackInOneBatch()
        {
            NonQuery("CREATE TABLE dbENC902 (NUM_DOC int, nocontrol nvarchar(50), nodeorden nvarchar(50), extranumerico7 float); " +
                     "CREATE TABLE dbDET902 (NUM_DOC int, extranumericodet10 float, extranumericodet7 float); " +
                     "INSERT INTO dbENC902 VALUES (1, 'X1', 'Y1', 5), (0, 'X0', 'Y0', 5); INSERT INTO dbDET902 VALUES (1, 12345, 5)");
            // 002 xFEC500210.3.vb: STR(12345) is right-justified in 10 characters, so the digits from position 3 are "345".
            NonQuery(string.Format("update {0} set extranumericodet10 = substring(rtrim(ltrim(str(extranumericodet10))),3,50) where extranumericodet7 = {1} ", "dbDET902", 5));
            Assert.Equal(345.0, Scalar("SELECT extranumericodet10 FROM dbDET902"));
            // Two UPDATEs with no separator between them.
            Assert.Equal(2, NonQuery(string.Format("Update {0} set extranumerico7 = 0 where extranumerico7 = {2} and num_doc > 0 update {1} set extranumericodet7 = 0 where extranumericodet7 = {2} and num_doc > 0", "dbENC902", "dbDET902", 5)));
            Assert.Equal(5.0, Scalar("SELECT extranumerico7 FROM dbENC902 WHERE NUM_DOC = 0"));
        }

        [Fact]
        public void StoredProcedureIsCreatedFoundAndRun()
        {
            // 012 CLS_RecepcionPagosDAO.vb VerifyIfStoredExist
            string exists = "IF EXISTS (SELECT * FROM sysobjects WHERE name='usp_Doble') BEGIN\r\nSELECT 1\r\nEND\r\nELSE BEGIN\r\nSELECT 0\r\nEND\r\n";
            Assert.Equal(0L, Convert.ToInt64(Scalar(exists)));
            string script = "CREATE PROCEDURE usp_Doble @Valor int AS\r\nBEGIN\r\n SELECT @Valor * 2 AS Doble\r\nEND";
            NonQuery(script);
            Assert.Equal(1L, Convert.ToInt64(Scalar(exists)));
            // 012 CLS_RecepcionPagosDAO.vb: an existing procedure is replaced through ALTER.
            NonQuery(script.Replace("CREATE PROCEDURE", "ALTER PROCEDURE").Replace("* 2", "* 3"));
            // 012 CLS_RecepcionPagosDAO.vb: "exec usp_RPT_VALIDANET_PAGOSRECIBIDAS {0}"
            Assert.Equal(63L, Convert.ToInt64(Table(string.Format("exec usp_Doble {0}", 21)).Rows[0]["Doble"]));
            var ex = Assert.ThrowsAny<Exception>(() => NonQuery(script));
            Assert.Contains("already an object named 'usp_Doble'", ex.Message);
        }

        [Fact]
        public void DeclaredVariablesAndUpdateFromJoinSuppressAPayment()
        {
            NonQuery("CREATE TABLE dbENC911 (NUM_DOC int, ComprobanteId int); CREATE TABLE dbENC912 (NUM_DOC int, OperacionID int); " +
                     "CREATE TABLE dbENC913 (NUM_DOC int, FolioNumber int); CREATE TABLE dbENC914 (NUM_DOC int, FolioNumber int, cxcFolioPoliza nvarchar(20)); " +
                     "CREATE TABLE dbENC915 (NUM_DOC int, FolioPoliza nvarchar(20)); " +
                     "INSERT INTO dbENC911 VALUES (1, 7); INSERT INTO dbENC912 VALUES (4, 1); INSERT INTO dbENC913 VALUES (7, 120), (8, 121); " +
                     "INSERT INTO dbENC914 VALUES (2, 120, 'P-9'); INSERT INTO dbENC915 VALUES (3, 'P-9'), (5, 'P-10')");
            // 012 CLS_RecepcionPagosDAO.vb SuprimirPago (HorderTableName, TableHeader, DoctoRelacionado, eFact_SPAG09, ePoliza; ID = 1)
            string batch = string.Join("\r\n",
                string.Format("DECLARE @ComprobanteId AS int = (SELECT ComprobanteId FROM {0} WHERE NUM_DOC = {1})", "dbENC911", 1),
                string.Format("DECLARE @FolioNumber AS int = (SELECT top 1 FolioNumber FROM {0} M INNER JOIN {1} PA ON M.NUM_DOC = PA.ComprobanteId WHERE M.NUM_DOC = @ComprobanteId)", "dbENC913", "dbENC911"),
                string.Format("UPDATE {0} SET NUM_DOC = (NUM_DOC * -1) WHERE NUM_DOC = {1}", "dbENC911", 1),
                string.Format("UPDATE {0} SET NUM_DOC = (NUM_DOC * -1) WHERE OperacionID = {1}", "dbENC912", 1),
                string.Format("UPDATE M SET M.NUM_DOC = (M.NUM_DOC * -1) FROM {0} M INNER JOIN {1} PA ON M.NUM_DOC = PA.ComprobanteId WHERE M.NUM_DOC = @ComprobanteId", "dbENC913", "dbENC911"),
                string.Format("UPDATE PF SET PF.NUM_DOC = (PF.NUM_DOC * -1) FROM {0} PF INNER JOIN {1} M ON PF.FolioNumber = M.FolioNumber WHERE PF.FolioNumber = @FolioNumber", "dbENC914", "dbENC913"),
                string.Format("UPDATE EP SET EP.NUM_DOC = (EP.NUM_DOC * -1) FROM {0} EP INNER JOIN {1} PF ON EP.FolioPoliza = PF.cxcFolioPoliza WHERE PF.FolioNumber = @FolioNumber", "dbENC915", "dbENC914"));
            NonQuery(batch);
            Assert.Equal("-4", Scalar("SELECT CAST(NUM_DOC AS varchar) FROM dbENC912"));
            Assert.Equal("-7,8", string.Join(",", Table("SELECT NUM_DOC FROM dbENC913 ORDER BY FolioNumber").Rows.Cast<DataRow>().Select(r => r[0])));
            Assert.Equal("-2", Scalar("SELECT CAST(NUM_DOC AS varchar) FROM dbENC914"));
            Assert.Equal("-3,5", string.Join(",", Table("SELECT NUM_DOC FROM dbENC915 ORDER BY ABS(NUM_DOC)").Rows.Cast<DataRow>().Select(r => r[0])));
        }

        [Fact]
        public void CursorTempTableAndDynamicSqlListPayments()
        {
            NonQuery("CREATE TABLE DBCONF_BLOQ (CVE_BLOQ int, DES_BLOQ nvarchar(100)); INSERT INTO DBCONF_BLOQ VALUES (20, 'eFact_OperType'), (21, 'eFact_ReceivedCFD'); " +
                     "CREATE TABLE dbENC20 (NUM_DOC int, TypeDescription nvarchar(50)); INSERT INTO dbENC20 VALUES (3, 'PAGOS'), (1, 'FACTURA'); " +
                     "CREATE TABLE dbENC22 (NUM_DOC int, operationType int); INSERT INTO dbENC22 VALUES (1, 3), (2, 1); " +
                     "CREATE TABLE dbENC23 (NUM_DOC int, ComprobanteBookId int, ComprobanteId int, FechaPago datetime); " +
                     "INSERT INTO dbENC23 VALUES (1, 30, 1, '2026-03-05 10:00'), (2, 30, 2, '2026-03-06'), (3, 21, 1, '2026-03-05'), (4, 31, 1, '2026-05-01'); " +
                     "CREATE TABLE dbENC30 (NUM_DOC int, FolioSeries nvarchar(50), FolioNumber nvarchar(50), CertificateSerialNumber nvarchar(50), FHA_ALTA datetime, FechaTimbrado datetime, " +
                     "OperationBookId int, OperationId int, ReceptorRFC nvarchar(20), ReceptorName nvarchar(500), UUID nvarchar(50), OperationType int, IsCancelled bit); " +
                     "INSERT INTO dbENC30 VALUES (1, 'P', '1', '0001', '2026-03-05', '2026-03-05', 0, 0, 'XAXX010101000', 'Público', 'U-1', 3, 0), " +
                     "(2, 'A', '7', '0001', '2026-03-05', NULL, 0, 0, 'XAXX010101000', 'Público', 'U-2', 1, 0), (3, 'P', '2', '0001', '2026-03-06', NULL, 0, 0, 'XAXX010101000', 'Público', 'U-3', 3, 1)");
            // 012 CLS_RecepcionPagosDAO.vb GetComprobantesPagoByFechas (HorderTableName dbENC23, HookOperTableName dbENC22, 2026-03-01 to 2026-03-31)
            string sql = string.Join("\r\n",
                "DECLARE @OPERTYPE NVARCHAR(50)", "DECLARE @BOOKOPERTYPE NVARCHAR(50)", "DECLARE @queryOT NVARCHAR(1000)", "DECLARE @BookIdPago INT", "DECLARE @QUERY NVARCHAR(MAX)", "DECLARE @BookIdRec int",
                "CREATE TABLE #PAGO (NUM_DOC INT,FolioSeries NVARCHAR(50),FolioNumber NVARCHAR(50),CertificateSerialNumber NVARCHAR(200),InvoiceDate DATETIME,FechaTimbrado DATETIME ,OperationBookId INT,OperationId INT ,ReceptorRFC NVARCHAR(50),ReceptorName NVARCHAR(4000),UUID NVARCHAR(100), Valido BIT,BookId int)",
                "SELECT @BOOKOPERTYPE = CVE_BLOQ FROM DBCONF_BLOQ WHERE DES_BLOQ = 'eFact_OperType'",
                "SELECT @BookIdRec = CVE_BLOQ FROM DBCONF_BLOQ WHERE DES_BLOQ = 'eFact_ReceivedCFD'",
                string.Format("SET @queryOT = 'SELECT @OPERTYPEOUT = operationType FROM {0} where operationType = (Select NUM_DOC from dbENC' + @BOOKOPERTYPE + ' WHERE TypeDescription = ''PAGOS'')' ", "dbENC22"),
                "EXECUTE SP_EXECUTESQL @queryOT,N'@OPERTYPEOUT nvarchar(50) output',@OPERTYPEOUT = @OPERTYPE output",
                "SET @BookIdPago=0",
                "DECLARE #SeriesPagos CURSOR LOCAL  ",
                string.Format("FOR SELECT distinct COMPROBANTEBOOKID FROM {0} WHERE ComprobanteBookId <> @BookIdRec and dateadd(dd, datediff(dd, 0, FechaPago), 0) BETWEEN dateadd(dd, datediff(dd, 0,'{1}'), 0) and dateadd(dd, datediff(dd, 0, '{2}'), 0) AND COMPROBANTEID IS NOT NULL AND COMPROBANTEBOOKID IS NOT NULL", "dbENC23", "2026-03-01", "2026-03-31"),
                "OPEN #SeriesPagos ", "FETCH #SeriesPagos INTO @BookIdPago", "WHILE @@FETCH_STATUS=0  ", "BEGIN",
                "     SET @QUERY=N'INSERT INTO #PAGO SELECT NUM_DOC,FolioSeries,FolioNumber,CertificateSerialNumber,FHA_ALTA,FechaTimbrado,OperationBookId,OperationId,ReceptorRFC, ReceptorName,UUID,cast((1)as bit) as Valido, '+ CAST(@BookIdPago AS NVARCHAR(10)) +'  FROM DBENC'+ CAST(@BookIdPago AS NVARCHAR(10)) + ' WHERE  OperationType='+ @OPERTYPE + ' and num_doc>0 and IsCancelled =0 and isnull(UUID,'''')<>''''' ",
                "     EXECUTE SP_EXECUTESQL @QUERY", "     FETCH #SeriesPagos INTO @BookIdPago", "END", "CLOSE #SeriesPagos", "DEALLOCATE #SeriesPagos  ",
                "SELECT * from #PAGO", "DROP TABLE #PAGO");
            var table = Table(sql);
            Assert.Equal(1, table.Rows.Count);
            Assert.Equal("U-1", table.Rows[0]["UUID"]);
            Assert.Equal(30, Convert.ToInt32(table.Rows[0]["BookId"]));
            Assert.Equal(0L, Convert.ToInt64(Scalar("SELECT COUNT(*) FROM sysobjects WHERE name = '#PAGO'")));
        }

        [Fact]
        public void StringConcatenationAndDayMonthYearDates()
        {
            NonQuery("CREATE TABLE contactos (Nombre nvarchar(50), Apellido nvarchar(50)); INSERT INTO contactos VALUES ('Ana', 'O''Ruiz\\'); " +
                     "CREATE TABLE dbENC940 (NUM_DOC int, ProcDate datetime); INSERT INTO dbENC940 VALUES (1, '2026-01-31'), (2, '2026-02-01'), (3, '2026-03-02')");
            // 016 CLS_TacticaDAO.vb QueryEncabezado
            var row = Table("select contactos.Nombre + ' ' + contactos.Apellido as EntregarANombre, getdate() as Fecha from contactos").Rows[0];
            Assert.Equal("Ana O'Ruiz\\", row["EntregarANombre"]);   // a backslash is a plain character, as in SQL Server
            Assert.Equal(DateTime.Today, ((DateTime)row["Fecha"]).Date);
            // 003 xRALVONEX.4.vb: SetDate gives dd/MM/yyyy.
            var rows = Table(string.Format("SELECT * FROM {0} where ProcDate >= cast('{1}' as datetime) and ProcDate <= cast('{2}' as datetime)", "dbENC940", "01/02/2026", "02/03/2026"));
            Assert.Equal(new[] { 2, 3 }, rows.Rows.Cast<DataRow>().Select(r => Convert.ToInt32(r["NUM_DOC"])).OrderBy(n => n));
        }

        [Fact]
        public void SilentConversionsFailWithTheStatement()
        {
            NonQuery("CREATE TABLE dbENC950 (NUM_DOC int, IsSent bit, Total float)");
            // 016 CLS_ComprobanteDAO.vb: a bit column compared with 'False' matches the rows that hold 0.
            NonQuery("INSERT INTO dbENC950 VALUES (1, 0, 10), (2, 1, 20)");
            Assert.Equal(1L, Convert.ToInt64(Scalar("SELECT COUNT(*) FROM dbENC950 WHERE IsSent='False'")));
            // A value that SQL Server can't convert fails here too, with the statement in the message.
            var ex = Assert.ThrowsAny<Exception>(() => NonQuery("UPDATE dbENC950 SET Total = 'abc' WHERE NUM_DOC = 1"));
            Assert.Contains("UPDATE dbENC950 SET Total = 'abc'", ex.Message);
            // A construct the stand-in doesn't rewrite fails loudly as well.
            ex = Assert.ThrowsAny<Exception>(() => Table("SELECT TOP 10 PERCENT * FROM dbENC950"));
            Assert.Contains("SELECT TOP 10 PERCENT", ex.Message);
        }

        [Fact]
        public void TransactionRollsBackItsRows()
        {
            NonQuery("CREATE TABLE dbENC960 (NUM_DOC int)");
            using (var connection = Db.Open(Cs))
            {
                var transaction = connection.BeginTransaction();
                var command = connection.CreateCommand();
                command.Transaction = transaction;
                command.CommandText = "INSERT INTO dbENC960 VALUES (1)";
                command.ExecuteNonQuery();
                transaction.Rollback();
            }
            Assert.Equal(0L, Convert.ToInt64(Scalar("SELECT COUNT(*) FROM dbENC960")));
            // 010 CLS_CancelacionCFDI.vb rolls back only while "ChkConnections.TransactionEbook.Connection IsNot Nothing": a committed one has none.
            using (var connection = Db.Open(Cs))
            {
                var transaction = connection.BeginTransaction();
                Assert.Same(connection, transaction.Connection);
                transaction.Commit();
                Assert.Null(transaction.Connection);
            }
        }

        [Fact]
        public void UpdateWizardSizesChecksAndBacksUpTheDatabase()
        {
            NonQuery("CREATE TABLE dbENC970 (NUM_DOC int, Serie nvarchar(10)); INSERT INTO dbENC970 VALUES (7, 'Respaldo')");
            // 009 CLS_ProductsProcess.vb CheckSizeDB: the MB of the database's files.
            Assert.True(Convert.ToDouble(Scalar("SELECT SUM(CAST(size AS BIGINT)) * 8 / 1024 FROM sys.database_files")) > 0);
            // 009 CLS_ProductsProcess.vb HasBackupPermission: the stand-in's login may; one that may only read tables can't dump the views.
            const string permission = "SELECT HAS_PERMS_BY_NAME(DB_NAME(), 'DATABASE', 'BACKUP DATABASE')";
            Assert.Equal(1, Convert.ToInt32(Scalar(permission)));
            using (var raw = new MySqlConnection("Server=127.0.0.1;Port=33306;User ID=sa;Password=Facturak.2026;SslMode=None"))
            {
                raw.Open();
                new MySqlCommand("CREATE OR REPLACE USER 'standin_reader'@'127.0.0.1' IDENTIFIED BY 'Lectura.2026'; GRANT SELECT ON " + TestDatabase.Name + ".* TO 'standin_reader'@'127.0.0.1'", raw).ExecuteNonQuery();
                try { Assert.Equal(0, Convert.ToInt32(Db.Scalar(permission, Cs.Replace("User ID=sa;Password=Facturak.2026", "User ID=standin_reader;Password=Lectura.2026")))); }
                finally { new MySqlCommand("DROP USER 'standin_reader'@'127.0.0.1'", raw).ExecuteNonQuery(); }
            }
            // framework CoreFoundation CLS_Project.vb BackupProject
            string folder = Path.Combine(Path.GetTempPath(), "standin-backup-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(folder);
            try
            {
                string file = Path.Combine(folder, string.Format("{0}_{1:yyyyMMddHHmmss}.bak", TestDatabase.Name, DateTime.Now));
                string sql = string.Format("BACKUP DATABASE [{0}] TO DISK = '{1}'", TestDatabase.Name, file.Replace("'", "''"));
                SqlHelper.ExecuteNonQuery(sql, Cs, 0);
                string dump = File.ReadAllText(file);
                Assert.Contains("CREATE TABLE `dbenc970`", dump);
                Assert.Contains("(7,'Respaldo')", dump);
                // A folder that isn't there fails the backup, with the statement.
                var ex = Assert.ThrowsAny<Exception>(() => NonQuery(sql.Replace(folder, Path.Combine(folder, "falta"))));
                Assert.Contains("BACKUP DATABASE [" + TestDatabase.Name + "]", ex.Message);
            }
            finally { Directory.Delete(folder, true); }
        }
    }
}
