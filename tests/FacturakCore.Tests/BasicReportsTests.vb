Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

''' <summary>Los reportes básicos del ciclo de firmas de las facturas recibidas (CLS_BasicReportsBAL), guardados en dbCONF_REPORTES.</summary>
Public Class BasicReportsTests

    ''' <summary>
    ''' Each test instance reads the system connection string from the test settings, and every
    ''' report query in this class uses it.
    ''' </summary>
    Private ReadOnly m_Connection As String = Settings.Value("SystemConnectionString")

    <Fact>
    Public Sub LosReportesDeFacturakSeGuardanYLosCubosTomanElDeFacturasActivas()
        ' CreateFacturakReports is shared and takes no connection, so the process-wide
        ' configuration is set before it runs.
        LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString = m_Connection
        LORVAVEX.PROCNASA.[GLOBAL].CONFIG.EstuderConnectionString = Settings.Value("EstuderConnectionString")
        Dim reportes As New CLS_ReportBAL With {.ConnectionString = m_Connection}

        CLS_BasicReportsBAL.CreateFacturakReports()

        ' The five named reports must all exist after the run; GetReport by name returns Nothing
        ' for a missing one.
        For Each nombre In {"ConsecutivodeFacturas", "GeneraTablaFactura", "GeneraTablaFacturaClientes", "GeneraTablaFacturaClientesMayor", "GENERATABLAPRODUCTOXCLIENTES"}
            Assert.NotNull(reportes.GetReport(nombre))
        Next
        Dim activas = reportes.GetReport("GetTodasFacturasStatusActivas")
        ' The active-invoices report asks for a date range, with the initial date question before
        ' the final one.
        Assert.Equal({"@PINITIALDATE", "@PFINALDATE"}, reportes.GetQuestions(activas.Id).Select(Function(q) q.FilterName).ToArray())
        Dim cubos = New InternalBooks.CLS_OLAPCube().FindBy(New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_OLAPCubeInfo)
        ' Five OLAP cubes are expected, and every one of them takes the active-invoices report as
        ' its data source.
        Assert.Equal(5, cubos.Count)
        Assert.All(cubos, Sub(c) Assert.Equal(activas.Id, c.ReportSourceId))
        ' Una segunda corrida actualiza los mismos reportes en lugar de agregar otros.
        Dim consecutivo As Integer = reportes.GetReport("ConsecutivodeFacturas").Id
        CLS_BasicReportsBAL.CreateFacturakReports()
        ' After the second run, both reports keep the Ids they had after the first, so they were
        ' updated rather than added again.
        Assert.Equal(activas.Id, reportes.GetReport("GetTodasFacturasStatusActivas").Id)
        Assert.Equal(consecutivo, reportes.GetReport("ConsecutivodeFacturas").Id)
    End Sub

    <Fact>
    Public Sub ElReporteDeFirmasDeUnCicloSeGuardaSobreLasTablasDeSusLibrosYUnaVez()
        LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString = m_Connection
        Dim reportes As New CLS_ReportBAL With {.ConnectionString = m_Connection}
        ' The cycle report is deleted first, so that the call below has to create it.
        Dim anterior = reportes.GetReport(CLS_BasicReportsBAL.ReporteCicloFirmasRecibidas)
        If anterior IsNot Nothing Then reportes.Delete(anterior.Id)
        ' This resolves the physical header table of the eFact_ReceivedCFD book, which the
        ' generated SQL is expected to read.
        Dim tablaRecibidos As String = New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = m_Connection}.GetHeaderTableName("eFact_ReceivedCFD")

        Dim id As Integer = New CLS_BasicReportsBAL().ReporteBaseFirmasDeFacturasRecibidas(7)

        Dim reporte = reportes.GetReport(id)
        Assert.Equal(CLS_BasicReportsBAL.ReporteCicloFirmasRecibidas, reporte.Name)
        Assert.Contains("FROM " & tablaRecibidos & " C", reporte.SQLStatement)
        ' The cycle number is written into the SQL as a literal, here 7.
        Assert.Contains("F.IdCiclo = 7 ", reporte.SQLStatement)
        Assert.DoesNotContain("#Comprobantes", reporte.SQLStatement)
        Assert.Equal({"@ANIO", "@MES"}, reportes.GetQuestions(id).Select(Function(q) q.FilterName).ToArray())
        ' Otro ciclo encuentra el reporte ya creado y no guarda otro.
        Assert.Equal(id, New CLS_BasicReportsBAL().ReporteBaseFirmasDeFacturasRecibidas(8))
        ' The stored statement still names cycle 7, so the lookup that found it went by report
        ' name, not by cycle.
        Assert.Contains("F.IdCiclo = 7 ", reportes.GetReport(CLS_BasicReportsBAL.ReporteCicloFirmasRecibidas).SQLStatement)
    End Sub

End Class
