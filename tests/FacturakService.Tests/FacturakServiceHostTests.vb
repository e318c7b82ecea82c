''' <summary>
''' Facturak's web service as the screens reach it: the client finds the self-hosted service (FacturakServiceHost, started
''' by stubs/FacturakService/start.sh) at the endpoint of the .config, and the service answers from the project's database.
''' </summary>
Public Class FacturakServiceHostTests

    Private ReadOnly Connection As String = Configuration.ConfigurationManager.AppSettings("SystemConnectionString")

    Private Shared Function ActiveProxy() As CLS_FacturakServiceProxy
        Dim svc As New CLS_FacturakServiceProxy()
        svc.ActiveService = svc.FacturakServiceActive()
        Assert.True(svc.ActiveService)
        Return svc
    End Function

    <Fact>
    Public Sub LaPlantillaDeUnaSolicitudSeDescargaSoloCuandoEstaLista()
        Dim reports As New CLS_ReportBAL With {.ConnectionString = Connection}
        Dim ready As Integer = reports.Save(New CLS_ReportInfo With {.Name = "Solicitud " & Guid.NewGuid().ToString("N"), .fileName = "Factura.rpt", .fileData = {1, 2, 3}}, Nothing)
        Dim pending As Integer = reports.Save(New CLS_ReportInfo With {.Name = "Solicitud " & Guid.NewGuid().ToString("N")}, Nothing)
        Try
            Dim svc As CLS_FacturakServiceProxy = ActiveProxy()
            Assert.Equal(1, svc.GetStatusForRequest(ready))
            Assert.Equal(0, svc.GetStatusForRequest(pending))
            Dim layout As CLS_ReportInfo = svc.GetReportInfo(ready)
            Assert.Equal("Factura.rpt", layout.fileName)
            Assert.Equal(New Byte() {1, 2, 3}, layout.fileData)
        Finally
            reports.Delete(ready)
            reports.Delete(pending)
        End Try
    End Sub

    <Fact>
    Public Sub LaTablaDeValidacionVaYVuelveDelServicioConElMotivoDeCadaRenglon()
        Dim table As New DataTable("eCFDXMLTable")
        table.Columns.Add("Archivo", GetType(String))
        table.Columns.Add("IsValidated", GetType(Boolean))
        table.Columns.Add("reasonError", GetType(String))
        table.Rows.Add("noexiste.xml", True)

        Dim result As DataTable = ActiveProxy().ValidateSATRequirementsWebService(CLS_ComprobanteInfo.eCFDDirection.Recibido, IO.Path.GetTempPath(), 0, table)

        Assert.Equal(1, result.Rows.Count)
        Assert.False(CBool(result.Rows(0)("IsValidated")))
        Assert.Contains("XML", CStr(result.Rows(0)("reasonError")))
    End Sub

End Class
