Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects

''' <summary>Reglas del núcleo en que descansan las pantallas de Facturak: comprobantes incompletos, cancelaciones pendientes ante el SAT y la empresa de un RFC.</summary>
Public Class Facturak003Tests
    Implements IDisposable

    Private ReadOnly BookKey As Integer
    Private ReadOnly m_Connection As String = Settings.Value("SystemConnectionString")

    Public Sub New()
        ' A month book of emitted comprobantes of its own, the active one of its name while the test runs.
        BookKey = CInt(SqlHelper.ExecuteScalar("select isnull(max(CVE_BLOQ), 0) + 1000 from dbconf_bloq", m_Connection))
        Database(m_Connection).ExecuteNonQuery("insert into dbconf_bloq (CVE_BLOQ, DES_BLOQ, DESCRIPCION, ESTATUS) values (@p0, 'eFact_Cfds203101', 'Comprobantes de prueba', 'A')", Parameters(BookKey))
        Database(m_Connection).ExecuteNonQuery("insert into dbmaestra (CVE_BLOQ, TAB_ENC, TAB_DET) values (@p0, @p1, @p2)", Parameters(BookKey, "dbENC" & BookKey, "dbDET" & BookKey))
        SqlHelper.ExecuteNonQuery(String.Format("create table dbENC{0} (NUM_DOC int not null primary key, CVE_BLOQ int not null default ({0}), FolioSeries nvarchar(50) null, FolioNumber nvarchar(50) null, " &
                                                "UUID nvarchar(50) null, InvoiceDate datetime null, ReceptorRFC nvarchar(13) null, ReceptorName nvarchar(200) null, SubTotal float null, IVA float null, " &
                                                "Total float null, IsCancelled int null, IsCancelledSAT int null)", BookKey), m_Connection)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Database(m_Connection).ExecuteNonQuery("delete from dbmaestra where CVE_BLOQ = @p0", Parameters(BookKey))
        Database(m_Connection).ExecuteNonQuery("delete from dbconf_bloq where CVE_BLOQ = @p0", Parameters(BookKey))
        Database(m_Connection).ExecuteNonQuery(String.Format("IF EXISTS (SELECT name FROM sysobjects WHERE name = @p0) DROP TABLE dbENC{0}", BookKey), Parameters("dbENC" & BookKey))
    End Sub

    <Fact>
    Public Sub SoloSeListanParaReintentarLosCanceladosQueElSatAunNoCancela()
        For Each row In {({1, "PEND-0001", 1, 0}), ({2, "CANC-0002", 1, 1}), ({3, "VIGE-0003", 0, 0})}
            Database(m_Connection).ExecuteNonQuery(String.Format("insert into dbENC{0} (NUM_DOC, FolioSeries, FolioNumber, UUID, InvoiceDate, ReceptorRFC, Total, IsCancelled, IsCancelledSAT) " &
                                                                 "values (@p0, 'A', @p1, @p2, '2031-01-15', 'XAXX010101000', 116, @p3, @p4)", BookKey), Parameters(row(0), CStr(row(0)), row(1), row(2), row(3)))
        Next

        Dim pendientes As DataRow() = New CLS_ComprobanteBAL With {.ConnectionString = m_Connection}.GetCFDIsCanceladosPdtesSATTable().Select(String.Format("ComprobanteBookId = {0}", BookKey))

        Dim pendiente As DataRow = Assert.Single(pendientes)
        Assert.Equal("PEND-0001", pendiente("UUID").ToString())
        Assert.Equal(1, CInt(pendiente("FolioComId")))
        Assert.NotEqual(0, CInt(pendiente("ComprobanteBook")))
    End Sub

    <Fact>
    Public Sub LosValoresQueFaltanSeTomanDelXmlDelComprobante()
        Dim xml As String = "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/4"" xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" Version=""4.0"" SubTotal=""100"" Total=""116"" Moneda=""MXN"">" &
                            "<cfdi:Emisor Rfc=""EKU9003173C9"" Nombre=""ESCUELA KEMPER URGATE""/><cfdi:Receptor Rfc=""XAXX010101000"" Nombre=""PUBLICO EN GENERAL""/>" &
                            "<cfdi:Complemento><tfd:TimbreFiscalDigital UUID=""6B3D5A4C-0000-4000-8000-000000000001""/></cfdi:Complemento></cfdi:Comprobante>"
        Dim bal As New CLS_ComprobanteBAL
        Dim incompleto As New CLS_ComprobanteInfo With {.CFDXML = xml, .EmisorRFC = "EKU9003173C9"}

        Assert.True(bal.FaltanValoresEnComprobante(incompleto))
        Assert.Equal("XAXX010101000", incompleto.ReceptorRfc)
        Assert.Equal("6B3D5A4C-0000-4000-8000-000000000001", incompleto.UUID)
        Assert.Equal(116.0, CDbl(incompleto.Total))
        Assert.Equal(100.0, CDbl(incompleto.SubTotal))

        Assert.False(bal.FaltanValoresEnComprobante(incompleto))
    End Sub

    <Fact>
    Public Sub LaEmpresaDeUnRfcSeBuscaSoloEntreLasDelGrupoDado()
        Dim config As New CLS_MultiCompanyConfigInfo
        config.ProjectsConfigList.Add(New CLS_MultiCompanyConfigInfo.ProjectConfigInfo With {.Code = "1", .RFC = "EKU9003173C9", .ProjectId = 1})
        config.ProjectsConfigList.Add(New CLS_MultiCompanyConfigInfo.ProjectConfigInfo With {.Code = "2", .RFC = "XAXX010101000", .ProjectId = 2})
        config.ProjectsGroupsList.Add(New CLS_MultiCompanyConfigInfo.ProjectGroupInfo With {.GroupName = "Norte", .ProjectsCodeList = New List(Of String) From {"2"}})

        Assert.Equal(2, config.FindProyectConfig("xaxx010101000", "Norte").ProjectId)
        Assert.Equal(0, config.FindProyectConfig("EKU9003173C9", "Norte").ProjectId)
        Assert.Equal(1, config.FindProyectConfig("EKU9003173C9", String.Empty).ProjectId)

        config.DeleteProyectConfig("2")
        Assert.Equal(0, config.FindProyectConfig("XAXX010101000", "Norte").ProjectId)
    End Sub

    <Fact>
    Public Sub ElQrDelComprobanteLlevaLaLigaDeVerificacionDelSat()
        Dim info As New CLS_ComprobanteInfo With {.UUID = "6B3D5A4C-0000-4000-8000-000000000003", .EmisorRFC = "EKU9003173C9", .ReceptorRfc = "XAXX010101000", .Total = 116.5D, .DigitalSeal = "ABCDEFGH12345678"}

        Assert.Equal("https://verificacfdi.facturaelectronica.sat.gob.mx/default.aspx?id=6B3D5A4C-0000-4000-8000-000000000003&re=EKU9003173C9&rr=XAXX010101000&tt=116.5&fe=12345678",
                     CLS_QRCodeBAL.GetQRText(info))
        Assert.Equal(New Byte() {&H89, &H50, &H4E, &H47}, CLS_QRCodeBAL.GetQRImage(info).Take(4).ToArray())
    End Sub

End Class
