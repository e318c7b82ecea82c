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

    ''' <summary>
    ''' The template requests that xFEC530130 lists are the documents of the installation's book eFact_RequestTemplate;
    ''' the service gives a request's layout once the file made for it is attached to it.
    ''' </summary>
    <Fact>
    Public Sub LaPlantillaDeUnaSolicitudSeDescargaSoloCuandoEstaLista()
        LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString = Connection
        Dim request = Function(Regimen As Integer) LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions.InsertinBook(CLS_RequestTemplateBAL.BookName, New List(Of CLS_FieldValues) From {
            New CLS_FieldValues("TRec", 1D, FieldType.decimal_data), New CLS_FieldValues("Regimen", CDec(Regimen), FieldType.decimal_data), New CLS_FieldValues("Date_DSC", 5D, FieldType.decimal_data)}, Nothing)
        Dim ready As Integer = request(1), pending As Integer = request(2)
        ' The layout made for the first request, attached to it where the service keeps it.
        Call New CLS_FileAttach With {.ConnectionString = Connection}.Save(New CLS_FileAttachInfo With {.ProgramSec = CLS_RequestTemplateBAL.BookName, .IdSec = ready, .FileName = "Factura.rpt", .FileData = {1, 2, 3}})

        Dim list As DataRow() = New CLS_RequestTemplateBAL With {.ConnectionString = Connection}.GetRequestTable().Select(String.Format("Id_RequestTemplate IN ({0}, {1})", ready, pending), "Id_RequestTemplate")

        Assert.Equal({1, 2}, list.Select(Function(r) CInt(r("Regimen"))).ToArray())
        Assert.Equal(5, CInt(list(0)("Date_DSC")))
        Dim svc As CLS_FacturakServiceProxy = ActiveProxy()
        Assert.Equal(1, svc.GetStatusForRequest(ready))
        Assert.Equal(0, svc.GetStatusForRequest(pending))
        Dim layout As CLS_ReportInfo = svc.GetReportInfo(ready)
        Assert.Equal("Factura.rpt", layout.fileName)
        Assert.Equal(New Byte() {1, 2, 3}, layout.fileData)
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
