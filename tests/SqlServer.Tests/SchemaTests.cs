using System;
using System.Data;
using System.IO;
using System.Linq;
using Xunit;

namespace SqlServer.Tests
{
    /// <summary>The suite's DDL and the schema that ships in database/, run through the provider on the stand-in.</summary>
    [Collection("database")]
    public class SchemaTests
    {
        private static readonly string Cs = TestDatabase.ConnectionString;
        private readonly TestDatabase database;
        public SchemaTests(TestDatabase database) { this.database = database; }

        [Fact]
        public void BookColumnsAndFolioIndexesAreAdded()
        {
            Db.NonQuery("CREATE TABLE dbENC980 (NUM_DOC int, FolioSeries nvarchar(50), FolioNumber int, InvoiceDate datetime, OperationBookId int, OperationId int, Email nvarchar(100))", Cs);
            // 016 CLS_ComprobanteDAO.5.vb CheckFields
            string version = Convert.ToString(Db.Scalar("select CAST(SERVERPROPERTY('productversion') AS VARCHAR)", Cs));
            Assert.StartsWith("16.", version);
            Db.NonQuery(string.Format("alter table {0} add {1}", "dbENC980", "[DigitalSeal] varchar(8000), [CFDXML] nvarchar(MAX), [IsSent] bit default(0), [codeProject] nvarchar(50), [SendToHub] bit default(0)"), Cs);
            Db.NonQuery(string.Format("if exists(select column_name from information_schema.columns where table_name = '{0}' and column_name = 'Email' and character_Maximum_length < 500 and character_Maximum_length > 0)", "dbENC980") + "\r\n" +
                        string.Format("alter table {0} alter column email nvarchar(500)", "dbENC980"), Cs);
            string indexes = string.Join("\r\n",
                string.Format("IF NOT EXISTS (SELECT name FROM sysindexes WHERE name = 'idx_{0}_Serie_Folio')", "dbENC980"),
                string.Format("create index [idx_{0}_Serie_Folio] ON [dbo].[{0}] ([{1}], [{2}])", "dbENC980", "FolioSeries", "FolioNumber"),
                string.Format("IF NOT EXISTS (SELECT name FROM sysindexes WHERE name = 'idx_{0}_Serie_Folio_V3')", "dbENC980"),
                string.Format("create index [idx_{0}_Serie_Folio_V3] ON [dbo].[{0}] ([{1}], [{2}],[{3}],[{4}],[{5}],[{6}],[{7}],[{8}],[{9}])", "dbENC980", "FolioSeries", "FolioNumber", "num_doc", "InvoiceDate", "OperationBookId", "OperationId", "IsSent", "codeProject", "SendToHub"));
            Db.NonQuery(indexes, Cs);
            Db.NonQuery(indexes, Cs);
            // FolioNumber int -> nvarchar(50): the indexes that hold it go first.
            Db.NonQuery(string.Format("if ((select top 1 data_type from INFORMATION_SCHEMA.COLUMNS where (table_name='{0}')and(column_name='{1}'))<>'nvarchar') begin " +
                        "     IF EXISTS (SELECT name FROM sysindexes WHERE name = 'idx_{0}_Serie_Folio') drop index {0}.[idx_{0}_Serie_Folio]; " +
                        "    IF EXISTS (SELECT name FROM sysindexes WHERE name = 'idx_{0}_Serie_Folio_V3') drop index {0}.[idx_{0}_Serie_Folio_V3]; " +
                        "    ALTER TABLE {0} ALTER COLUMN {1} nvarchar(50); end", "dbENC980", "FolioNumber"), Cs);
            Db.NonQuery("INSERT INTO dbENC980 (NUM_DOC, FolioSeries, FolioNumber, Email, DigitalSeal) VALUES (1, 'A', 'A-15', '" + new string('x', 400) + "', '" + new string('s', 6000) + "')", Cs);
            var row = Db.Table("SELECT * FROM dbENC980", Cs).Rows[0];
            Assert.Equal(false, row["IsSent"]);
            Assert.Equal("A-15", row["FolioNumber"]);
            Assert.Equal(6000, ((string)row["DigitalSeal"]).Length);
            Assert.Equal(0L, Convert.ToInt64(Db.Scalar("SELECT COUNT(*) FROM sysindexes WHERE name LIKE 'idx_dbENC980%'", Cs)));
        }

        [Fact]
        public void AttachmentsJoinThroughTheNumericValueOfTheFolio()
        {
            Db.NonQuery(File.ReadAllText(Path.Combine(database.Root, "database", "ebook", "60_fGetNumericValueString.sql")), Cs);
            string[] columns = { "CVE_BLOQ", "NUM_DOC", "FHA_ALTA", "USUARIO", "ULTIMOUSR", "Email", "FolioSeries", "FolioNumber", "UUID", "InvoiceDate", "FechaTimbrado", "EmisorClave",
                "EmisorRFC", "EmisorName", "ReceptorRFC", "ReceptorName", "SubTotal", "Descuento", "IVA", "Total", "isSent", "isCancelled", "NoControl" };
            Db.NonQuery("CREATE TABLE dbENC990 (CVE_BLOQ int, NUM_DOC int, FHA_ALTA datetime, USUARIO nvarchar(20), ULTIMOUSR nvarchar(20), Email nvarchar(500), FolioSeries nvarchar(50), " +
                        "FolioNumber nvarchar(50), UUID nvarchar(50), InvoiceDate datetime, FechaTimbrado datetime, EmisorClave nvarchar(20), EmisorRFC nvarchar(13), EmisorName nvarchar(250), " +
                        "ReceptorRFC nvarchar(13), ReceptorName nvarchar(250), SubTotal float, Descuento float, IVA float, Total float, isSent bit, isCancelled bit, NoControl nvarchar(50), " +
                        "Moneda nvarchar(5), Paridad float, Departamento nvarchar(50)); " +
                        "INSERT INTO dbENC990 (CVE_BLOQ, NUM_DOC, EmisorRFC, FolioSeries, FolioNumber, UUID, InvoiceDate) VALUES " +
                        "(990, 1, 'AAA010101AAA', 'A', 'A-0015', 'U1', '2026-03-10'), (990, 2, 'AAA010101AAA', 'A', 'A-0016', 'U2', '2026-03-11'), (990, -3, 'AAA010101AAA', 'A', 'A-0017', 'U3', '2026-03-12'); " +
                        "CREATE TABLE dbENC991 (num_doc int, ClavePropietario nvarchar(13), NoControl nvarchar(50)); INSERT INTO dbENC991 VALUES (1, 'AAA010101AAA', 'F15'), (2, 'AAA010101AAA', '15')", Cs);
            // 016 CLS_ComprobanteDAO.7.vb ({0} the book, {1} the attachments, {2} year, {3} month)
            string sql = string.Join("\r\n",
                "select b.ClavePropietario, convert(numeric(18,0),dbo.fGetNumericValueString(IsNull(b.NoControl,'0'))) AS NoControl, count(*) as ArchivosAdjuntos",
                "into #con1", "		   				      from {1} b", "		   				      where(b.num_doc > 0)",
                "		   				      group by b.ClavePropietario, dbo.fGetNumericValueString(IsNull(b.NoControl,'0'))",
                "select a.CVE_BLOQ", string.Join("\r\n", columns.Skip(1).Take(7).Select(c => ", a." + c)),
                ", (case when isnull(a.FolioNumber,'0')<>'0' then dbo.fGetNumericValueString(a.FolioNumber) else dbo.fGetNumericValueString(a.UUID) end) as FolioNumberAux",
                string.Join("\r\n", columns.Skip(8).Select(c => ", a." + c)), ", a.CVE_BLOQ as BookId", ", a.Moneda", ", a.Paridad ", ", a.Departamento ",
                " into #con2", "from {0} a ", "where (a.num_doc>0)and(year(a.InvoiceDate)={2} and month(a.InvoiceDate)={3})",
                "select a.CVE_BLOQ", string.Join("\r\n", columns.Skip(1).Select(c => ", a." + c)), ", a.CVE_BLOQ as BookId", ", a.Moneda", ", a.Paridad ", ", a.Departamento ", ", bb.NoControl",
                ", (case when bb.ArchivosAdjuntos=0 or bb.ArchivosAdjuntos is null then CAST(0 AS BIT) else CAST(1 AS BIT) end) AS HasAttachment ",
                "from #con2 a left join #con1 bb on (a.EmisorRFC=bb.ClavePropietario and convert(numeric(18,0),a.FolioNumberAux)=bb.NoControl) ",
                "drop table #con1 ", "drop table #con2 ");
            var table = Db.Table(string.Format(sql, "dbENC990", "dbENC991", 2026, 3), Cs);
            var rows = table.Rows.Cast<DataRow>().OrderBy(r => Convert.ToInt32(r["NUM_DOC"])).ToList();
            Assert.Equal(2, rows.Count);
            Assert.Equal(1, Convert.ToInt32(rows[0]["HasAttachment"]));
            Assert.Equal(15m, Convert.ToDecimal(rows[0]["NoControl1"]));
            Assert.Equal(0, Convert.ToInt32(rows[1]["HasAttachment"]));
        }

        [Fact]
        public void InterfaceRowsTakeMonthFirstDatesAndHandBackTheirIdentity()
        {
            Db.NonQuery(File.ReadAllText(Path.Combine(database.Root, "database", "interface", "10_tablas_interfaz.sql")), Cs);
            // 010 CLS_InterfazMsDynamicsGPDAO.vb: values by position, both dates as MM/dd/yyyy.
            Db.NonQuery("INSERT INTO IBC_CE_CLIENTES_TEMP VALUES ('','','15','A','A15','03/04/2026','U-15','AAA010101AAA','Emisor','XAXX010101000','Público','116.00','MXN','PUE','01','12/14/2026')", Cs);
            var row = Db.Table("SELECT * FROM IBC_CE_CLIENTES_TEMP", Cs).Rows[0];
            Assert.Equal(new DateTime(2026, 3, 4), row["FechaTimbrado"]);
            Assert.Equal(116.0, row["Total"]);
            Assert.Equal(new DateTime(2026, 12, 14), row["FechaRegistro"]);
            // 016 CLS_SAPB1DAO.vb: the header insert and "SELECT @@identity as Id;" run in one batch.
            // Every value goes quoted; an empty one (a null field of the ERP) stores 0 in a number column.
            Assert.Equal(1, Convert.ToInt32(Db.Scalar("INSERT INTO [FacturaEncabezado] ([TipoDocumento],[Serie],[Fecha],[ExtraNumerico1]) VALUES ('F','A','03/04/2026','');SELECT @@identity as Id;", Cs)));
            Assert.Equal(2, Convert.ToInt32(Db.Scalar("INSERT INTO [FacturaEncabezado] ([TipoDocumento],[Serie],[Fecha]) VALUES ('CR','A','03/05/2026');SELECT @@identity as Id;", Cs)));
            Db.NonQuery(string.Format("update FacturaEncabezado set IvaPorcentaje = '{0}' where id = {1};", "", 1), Cs);
            row = Db.Table("SELECT * FROM FacturaEncabezado WHERE Id = 1", Cs).Rows[0];
            Assert.Equal(new DateTime(2026, 3, 4), row["Fecha"]);
            Assert.Equal(0.0, row["ExtraNumerico1"]);
            Assert.Equal(0.0, row["IvaPorcentaje"]);
        }
    }
}
