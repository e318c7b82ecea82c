Imports System.Configuration
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityLayer

''' <summary>
''' Solicitudes de cancelación (libro eFactCancelacion, que la prueba registra y quita): una solicitud en proceso sigue
''' pendiente; al quedar cancelada deja de estarlo y toma su fecha de cancelación.
''' </summary>
Public Class CancelacionTests
    Implements IDisposable

    Private ReadOnly BookKey As Integer
    Private ReadOnly m_Connection As String = Settings.Value("SystemConnectionString")

    Public Sub New()
        ' The test's book gets the highest key, so that it is the active book of its name while the test runs.
        BookKey = CInt(SqlHelper.ExecuteScalar("select isnull(max(CVE_BLOQ), 0) + 1000 from dbconf_bloq", m_Connection))
        SqlHelper.ExecuteNonQuery(String.Format("insert into dbconf_bloq (CVE_BLOQ, DES_BLOQ, DESCRIPCION, ESTATUS) values ({0}, 'eFactCancelacion', 'Cancelaciones de prueba', 'A')", BookKey), m_Connection)
        SqlHelper.ExecuteNonQuery(String.Format("insert into dbmaestra (CVE_BLOQ, TAB_ENC, TAB_DET) values ({0}, 'dbENC{0}', 'dbDET{0}')", BookKey), m_Connection)
        SqlHelper.ExecuteNonQuery(String.Format("create table dbENC{0} (NUM_DOC int not null primary key, FHA_ALTA datetime null, USUARIO nvarchar(50) null, ULTIMOUSR nvarchar(50) null, " &
                                                "Tipo int null, RFCEmisor nvarchar(20) null, RFCReceptor nvarchar(20) null, EmailEmisor nvarchar(250) null, EmailReceptor nvarchar(250) null, UUID nvarchar(50) null, " &
                                                "FolioSerie nvarchar(25) null, FolioNumber int null, TipoComprobante nvarchar(5) null, FechaEmision datetime null, Total float null, " &
                                                "EstatusCancelacion nvarchar(10) null, FechaCancelacion datetime null, FechaSolicitud datetime null)", BookKey), m_Connection)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SqlHelper.ExecuteNonQuery(String.Format("delete from dbmaestra where CVE_BLOQ = {0}", BookKey), m_Connection)
        SqlHelper.ExecuteNonQuery(String.Format("delete from dbconf_bloq where CVE_BLOQ = {0}", BookKey), m_Connection)
        SqlHelper.ExecuteNonQuery(String.Format("IF EXISTS (SELECT name FROM sysobjects WHERE name = 'dbENC{0}') DROP TABLE dbENC{0}", BookKey), m_Connection)
    End Sub

    <Fact>
    Public Sub UnaSolicitudEnProcesoSiguePendienteHastaQuedarCancelada()
        Dim bal As New CLS_FacturasCancelacion_BAL With {.ConnectionString = m_Connection}
        Dim uuid As String = Guid.NewGuid().ToString().ToUpper()
        bal.Save(New CLS_FacturasCancelacion_Info With {.Tipo = CLS_FacturasCancelacion_Info.eTipoCancelacion.Cliente, .UUID = uuid, .RFCEmisor = "EKU9003173C9",
                                                        .RFCReceptor = "URE180429TM6", .Total = 5000, .EstatusCancelacion = CLS_ComprobanteInfo.eEstatusCancelacion.EnProceso})

        Dim pendientes As DataTable = bal.GetCancelacionesPendientes(CLS_FacturasCancelacion_Info.eTipoCancelacion.Cliente, True)
        Assert.Equal(1, pendientes.Select(String.Format("UUID = '{0}'", uuid)).Length)

        Dim solicitud As CLS_FacturasCancelacion_Info = bal.GetCancelacionInfo(uuid)
        solicitud.EstatusCancelacion = CLS_ComprobanteInfo.eEstatusCancelacion.CanceladoConAceptacion
        bal.UpdateEstatusCancelacion(solicitud)

        Assert.Empty(bal.GetCancelacionesPendientes(CLS_FacturasCancelacion_Info.eTipoCancelacion.Cliente, True).Select(String.Format("UUID = '{0}'", uuid)))
        Dim cancelada As CLS_FacturasCancelacion_Info = bal.GetCancelacionInfo(uuid)
        Assert.Equal(CLS_ComprobanteInfo.eEstatusCancelacion.CanceladoConAceptacion, cancelada.EstatusCancelacion)
        Assert.NotEqual(Date.MinValue, cancelada.FechaCancelacion)
        ' Un proveedor no ve las solicitudes de los clientes.
        Assert.Empty(bal.GetCancelacionesPendientes(CLS_FacturasCancelacion_Info.eTipoCancelacion.Proveedor, False).Select(String.Format("UUID = '{0}'", uuid)))
    End Sub

End Class
