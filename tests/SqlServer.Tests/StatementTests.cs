using System;
using System.Data;
using System.Linq;
using Xunit;

namespace SqlServer.Tests
{
    /// <summary>The suite's own T-SQL, each statement quoted from the file named, run through the provider on the stand-in.</summary>
    public class StatementTests : IClassFixture<TestDatabase>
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
    }
}
