Imports System.Configuration
Imports LORVAVEX.PROCNASA.DataAccess

''' <summary>
''' Control de folios de una serie, sobre la base de datos del sistema (la de la opción SystemConnectionString):
''' la prueba registra su propio libro de series y lo quita al terminar.
''' </summary>
Public Class SerieTests
    Implements IDisposable

    Private ReadOnly BookKey As Integer
    Private ReadOnly m_Connection As String = Settings.Value("SystemConnectionString")

    Public Sub New()
        ' The test's book gets the highest key, so that it is the active book of its name while the test runs.
        BookKey = CInt(SqlHelper.ExecuteScalar("select isnull(max(CVE_BLOQ), 0) + 1000 from dbconf_bloq", m_Connection))
        SqlHelper.ExecuteNonQuery(String.Format("insert into dbconf_bloq (CVE_BLOQ, DES_BLOQ, DESCRIPCION, ESTATUS) values ({0}, 'efact_Folios', 'Series de prueba', 'A')", BookKey), m_Connection)
        SqlHelper.ExecuteNonQuery(String.Format("insert into dbmaestra (CVE_BLOQ, TAB_ENC, TAB_DET) values ({0}, 'dbENC{0}', 'dbDET{0}')", BookKey), m_Connection)
        SqlHelper.ExecuteNonQuery(String.Format("create table dbENC{0} (NUM_DOC int not null primary key, FHA_ALTA datetime null, USUARIO nvarchar(50) null, ULTIMOUSR nvarchar(50) null, " &
                                                "Series nvarchar(50) null, OperationType int null, RFC nvarchar(13) null, BookId int null, Active int null, ApprovalNumber int null, ApprovalYear int null, " &
                                                "FirstFolio int null, LastFolio int null, NextFolio int null, SerialKey nvarchar(50) null, XmlFolios nvarchar(4000) null, OmitirFactura int null, " &
                                                "IsRetencion int null, TimbraFactura nvarchar(10) null)", BookKey), m_Connection)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SqlHelper.ExecuteNonQuery(String.Format("delete from dbmaestra where CVE_BLOQ = {0}", BookKey), m_Connection)
        SqlHelper.ExecuteNonQuery(String.Format("delete from dbconf_bloq where CVE_BLOQ = {0}", BookKey), m_Connection)
        SqlHelper.ExecuteNonQuery(String.Format("IF EXISTS (SELECT name FROM sysobjects WHERE name = 'dbENC{0}') DROP TABLE dbENC{0}", BookKey), m_Connection)
    End Sub

    <Fact>
    Public Sub CadaComprobanteConsumeElSiguienteFolioHastaElUltimoDeLaSerie()
        Dim bal As New CLS_SerieBAL With {.ConnectionString = m_Connection}
        bal.Save(New CLS_SerieInfo With {.Serie = "TST", .Active = True, .ApprovalNumber = 1234, .ApprovalYear = 2026, .FirstFolio = 1, .LastFolio = 2, .SerialKey = "ABCD"}, False)

        Dim serie As CLS_SerieInfo = bal.GetSeriesBySerie("TST")
        Assert.Equal(1L, serie.NextFolio)
        Assert.Equal(2L, bal.SetNextFolio(serie))
        Assert.Equal(3L, bal.SetNextFolio(bal.GetSeriesBySerie("TST")))
        Assert.Equal(3L, bal.GetSeriesBySerie("TST").NextFolio)

        Dim agotada = Assert.Throws(Of Exception)(Sub() bal.SetNextFolio(serie))
        Assert.Contains("ya no tiene folios", agotada.Message)
    End Sub

End Class
