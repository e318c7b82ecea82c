Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks

''' <summary>La póliza CxC del pago de una factura (CLS_ContabilizaBAL.ContabilizaPagoCxC) en el libro ePoliza.</summary>
Public Class ContabilizaTests
    Implements IDisposable

    Private ReadOnly BookKey As Integer
    Private ReadOnly m_Connection As String = Settings.Value("SystemConnectionString")

    Public Sub New()
        LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString = m_Connection
        ' La configuración general de la contabilidad (documento 1 de eConfigGral), la activa de su nombre mientras corre la prueba.
        BookKey = CInt(SqlHelper.ExecuteScalar("select isnull(max(CVE_BLOQ), 0) + 1000 from dbconf_bloq", m_Connection))
        SqlHelper.ExecuteNonQuery(String.Format("insert into dbconf_bloq (CVE_BLOQ, DES_BLOQ, DESCRIPCION, ESTATUS) values ({0}, 'eConfigGral', 'Configuración de prueba', 'A')", BookKey), m_Connection)
        SqlHelper.ExecuteNonQuery(String.Format("insert into dbmaestra (CVE_BLOQ, TAB_ENC, TAB_DET) values ({0}, 'dbENC{0}', 'dbDET{0}')", BookKey), m_Connection)
        SqlHelper.ExecuteNonQuery(String.Format("create table dbENC{0} (NUM_DOC int not null primary key, CVE_BLOQ int not null default ({0}), CveCtaIva16 nvarchar(30) null, " &
                                                "CveCtaIvaTrasladado nvarchar(30) null, AfectaIVAenPagosCxC nvarchar(1) null)", BookKey), m_Connection)
        SqlHelper.ExecuteNonQuery(String.Format("create table dbDET{0} (NUM_DOC int not null, NUM_REN int not null)", BookKey), m_Connection)
        SqlHelper.ExecuteNonQuery(String.Format("insert into dbENC{0} (NUM_DOC, CveCtaIva16, CveCtaIvaTrasladado, AfectaIVAenPagosCxC) values (1, '2101-016', '2102-016', 'N')", BookKey), m_Connection)
        Dim cuentas As New CLS_CuentaContableBAL
        cuentas.Save(New CLS_CuentaContableInfo With {.CveCtaContable = "1102-777", .Descripcion = "BANCO DE PRUEBA"})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dim cuentas As String = New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = m_Connection}.GetHeaderTableName("eCuentaContable")
        SqlHelper.ExecuteNonQuery(String.Format("delete from {0} where CveCtaContable = '1102-777'", cuentas), m_Connection)
        SqlHelper.ExecuteNonQuery(String.Format("delete from dbmaestra where CVE_BLOQ = {0}", BookKey), m_Connection)
        SqlHelper.ExecuteNonQuery(String.Format("delete from dbconf_bloq where CVE_BLOQ = {0}", BookKey), m_Connection)
        For Each tabla In {"dbENC", "dbDET"}
            SqlHelper.ExecuteNonQuery(String.Format("IF EXISTS (SELECT name FROM sysobjects WHERE name = '{1}{0}') DROP TABLE {1}{0}", BookKey, tabla), m_Connection)
        Next
    End Sub

    <Fact>
    Public Sub ElPagoDeUnaFacturaCargaAlBancoYAbonaAlClienteBajoUnFolioNuevo()
        Dim contabiliza As New Procesos.CLS_ContabilizaBAL

        Dim folio As Integer = contabiliza.ContabilizaPagoCxC("UUID-PAGO-1", "1105-777", 15, "1102-777", 1160, 160, Today)

        Assert.True(folio > 0)
        Dim tabla As String = New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = m_Connection}.GetHeaderTableName("ePoliza")
        Dim movimientos As DataTable = SqlHelper.ExecuteDatatable(String.Format("select * from {0} where NUM_DOC > 0 and FolioPoliza = '{1}' and NumPoliza = '15' and CveCtaContable in ('1102-777', '1105-777') order by NumMovimiento", tabla, folio), m_Connection)
        Assert.Equal({"1102-777", "1105-777"}, movimientos.Rows.Cast(Of DataRow).Select(Function(r) r("CveCtaContable").ToString().Trim()).ToArray())
        Assert.Equal(1160D, CDec(movimientos.Rows(0)("Cargo")))
        Assert.Equal(1160D, CDec(movimientos.Rows(1)("Credito")))
        Assert.Equal("BANCO DE PRUEBA", movimientos.Rows(0)("DescripCuenta").ToString().Trim())
        ' El siguiente pago del mes toma el folio que sigue.
        Assert.Equal(folio + 1, contabiliza.ContabilizaPagoCxC("UUID-PAGO-2", "1105-777", 16, "1102-777", 580, 80, Today))
        SqlHelper.ExecuteNonQuery(String.Format("delete from {0} where NUM_DOC > 0 and CveCtaContable in ('1102-777', '1105-777')", tabla), m_Connection)
    End Sub

End Class
