Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects

''' <summary>Reglas del núcleo en que descansan las pantallas de Facturak: comprobantes incompletos, cancelaciones pendientes ante el SAT y la empresa de un RFC.</summary>
Public Class PantallasFacturakTests
    Implements IDisposable

    ''' <summary>
    ''' Connection string from the test assembly's appSettings. Every save in this class goes to
    ''' that database, and so does the cleanup in Dispose.
    ''' </summary>
    Private ReadOnly m_Connection As String = Settings.Value("SystemConnectionString")
    ''' <summary>
    ''' Comprobantes saved by the tests, in save order. Saved(0) is the first one saved, which in
    ''' the cancellation test is the "PEND" row.
    ''' </summary>
    Private ReadOnly Saved As New List(Of CLS_ComprobanteInfo)

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each Info In Saved
            ' The header table is looked up for each comprobante from its own ComprobanteBookId,
            ' so each saved comprobante is deleted from the table of the book it was stored in.
            Dim table As String = New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = m_Connection}.GetHeaderTableName(Info.ComprobanteBookId)
            ' Deletes by NUM_DOC = Info.Id, passed as @p0 through Parameters. This depends on Save
            ' having filled Id and ComprobanteBookId.
            Database(m_Connection).ExecuteNonQuery(String.Format("delete from {0} where NUM_DOC = @p0", table), Parameters(Info.Id))
        Next
    End Sub

    <Fact>
    Public Sub SoloSeListanParaReintentarLosCanceladosQueElSatAunNoCancela()
        ' Saved as the program saves them, in the month book of their date (eFact_Cfds203101, made with its year's books).
        Dim Tag As String = Now.ToString("HHmmssfff")
        ' Each row is {UUID prefix, IsCancelled, isCancelledSAT}. PEND is cancelled locally but
        ' not yet at the SAT, CANC is cancelled in both, and VIGE is not cancelled. Only PEND
        ' should be listed for a retry.
        For Each row In {({"PEND", True, False}), ({"CANC", True, True}), ({"VIGE", False, False})}
            Dim Info As New CLS_ComprobanteInfo With {.FolioSeries = "A", .FolioNumber = "1", .UUID = row(0) & "-" & Tag, .InvoiceDate = New Date(2031, 1, 15),
                .ReceptorRfc = "XAXX010101000", .Total = 116, .IsCancelled = row(1), .isCancelledSAT = row(2)}
            ' The assertions and Dispose rely on Save filling Id and ComprobanteBookId on the same
            ' Info object.
            Call New CLS_ComprobanteBAL With {.ConnectionString = m_Connection}.Save(Info)
            Saved.Add(Info)
        Next

        ' The "%-tag" filter keeps only this run's rows. For example, tag 143015123 matches
        ' "PEND-143015123" and leaves out rows left by other runs.
        Dim pendientes As DataRow() = New CLS_ComprobanteBAL With {.ConnectionString = m_Connection}.GetCFDIsCanceladosPdtesSATTable().Select(String.Format("UUID like '%-{0}'", Tag))

        ' Single fails if CANC or VIGE is listed too, or if PEND is missing.
        Dim pendiente As DataRow = Assert.Single(pendientes)
        Assert.Equal("PEND-" & Tag, pendiente("UUID").ToString())
        ' FolioComId and ComprobanteBookId together locate the document to retry: its number and
        ' its book.
        Assert.Equal(Saved(0).Id, CInt(pendiente("FolioComId")))
        Assert.Equal(Saved(0).ComprobanteBookId, CInt(pendiente("ComprobanteBookId")))
    End Sub

    <Fact>
    Public Sub LosValoresQueFaltanSeTomanDelXmlDelComprobante()
        ' Only the attributes the check reads are present. The Info below starts with none of the
        ' receptor, UUID or totals set.
        Dim xml As String = "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/4"" xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" Version=""4.0"" SubTotal=""100"" Total=""116"" Moneda=""MXN"">" &
                            "<cfdi:Emisor Rfc=""EKU9003173C9"" Nombre=""ESCUELA KEMPER URGATE""/><cfdi:Receptor Rfc=""XAXX010101000"" Nombre=""PUBLICO EN GENERAL""/>" &
                            "<cfdi:Complemento><tfd:TimbreFiscalDigital UUID=""6B3D5A4C-0000-4000-8000-000000000001""/></cfdi:Complemento></cfdi:Comprobante>"
        Dim bal As New CLS_ComprobanteBAL
        Dim incompleto As New CLS_ComprobanteInfo With {.CFDXML = xml, .EmisorRFC = "EKU9003173C9"}

        ' Returns True because values were missing, and fills ReceptorRfc, UUID, Total and
        ' SubTotal from the XML attributes as it goes.
        Assert.True(bal.FaltanValoresEnComprobante(incompleto))
        Assert.Equal("XAXX010101000", incompleto.ReceptorRfc)
        Assert.Equal("6B3D5A4C-0000-4000-8000-000000000001", incompleto.UUID)
        Assert.Equal(116.0, CDbl(incompleto.Total))
        Assert.Equal(100.0, CDbl(incompleto.SubTotal))

        ' Run on the same object after the first call, so nothing is missing any more. The order
        ' of the two calls matters.
        Assert.False(bal.FaltanValoresEnComprobante(incompleto))
    End Sub

    <Fact>
    Public Sub LaEmpresaDeUnRfcSeBuscaSoloEntreLasDelGrupoDado()
        Dim config As New CLS_MultiCompanyConfigInfo
        config.ProjectsConfigList.Add(New CLS_MultiCompanyConfigInfo.ProjectConfigInfo With {.Code = "1", .RFC = "EKU9003173C9", .ProjectId = 1})
        config.ProjectsConfigList.Add(New CLS_MultiCompanyConfigInfo.ProjectConfigInfo With {.Code = "2", .RFC = "XAXX010101000", .ProjectId = 2})
        ' Group "Norte" holds only project code "2". Project "1" belongs to no group.
        config.ProjectsGroupsList.Add(New CLS_MultiCompanyConfigInfo.ProjectGroupInfo With {.GroupName = "Norte", .ProjectsCodeList = New List(Of String) From {"2"}})

        ' The RFC match ignores case: lowercase "xaxx…" still finds project 2.
        Assert.Equal(2, config.FindProyectConfig("xaxx010101000", "Norte").ProjectId)
        ' Project 1's RFC is outside Norte, so the result is a config with ProjectId 0 rather than
        ' Nothing.
        Assert.Equal(0, config.FindProyectConfig("EKU9003173C9", "Norte").ProjectId)
        ' An empty group name searches every project.
        Assert.Equal(1, config.FindProyectConfig("EKU9003173C9", String.Empty).ProjectId)

        ' Removing code "2" makes the same group lookup miss.
        config.DeleteProyectConfig("2")
        Assert.Equal(0, config.FindProyectConfig("XAXX010101000", "Norte").ProjectId)
    End Sub

    <Fact>
    Public Sub ElQrDelComprobanteLlevaLaLigaDeVerificacionDelSat()
        Dim info As New CLS_ComprobanteInfo With {.UUID = "6B3D5A4C-0000-4000-8000-000000000003", .EmisorRFC = "EKU9003173C9", .ReceptorRfc = "XAXX010101000", .Total = 116.5D, .DigitalSeal = "ABCDEFGH12345678"}

        ' tt carries Total 116.5 as written. fe is the last eight characters of DigitalSeal:
        ' "ABCDEFGH12345678" gives "12345678".
        Assert.Equal("https://verificacfdi.facturaelectronica.sat.gob.mx/default.aspx?id=6B3D5A4C-0000-4000-8000-000000000003&re=EKU9003173C9&rr=XAXX010101000&tt=116.5&fe=12345678",
                     CLS_QRCodeBAL.GetQRText(info))
        ' Only the first four bytes of the image are compared with a fixed signature, not the
        ' whole image.
        Assert.Equal(New Byte() {&H89, &H50, &H4E, &H47}, CLS_QRCodeBAL.GetQRImage(info).Take(4).ToArray())
    End Sub

End Class
