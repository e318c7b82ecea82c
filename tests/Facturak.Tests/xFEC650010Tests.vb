Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfase

''' <summary>The interface folder monitor (xFEC650010) as the start opens it.</summary>
Public Class xFEC650010Tests

    ''' <summary>F46: once started, a file created in the interface's input folder beside its _IMP.csv and _DET.csv is queued in FacturakFiles.</summary>
    <Fact>
    Public Sub StartedMonitorQueuesTheFileCreatedInTheInputFolder()
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "xFEC650010Tests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Dim Name As String = "N" & Guid.NewGuid().ToString("N").Substring(0, 12)
        Using Answers As New xFoliosTests.Answers, Monitor As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC650010"})
            Dim Configuration As New CLS_ConfiguracionBAL()
            Dim Settings = Configuration.LoadConfiguracionInterfase()
            Settings.InputDirectory = Folder
            Configuration.Save(Settings)
            Monitor.Show()
            CType(xFoliosTests.Part(Monitor, "btnCargarArchivos"), DevExpress.XtraBars.BarItem).PerformClick()
            IO.File.WriteAllText(IO.Path.Combine(Folder, Name & "_IMP.csv"), "1")
            IO.File.WriteAllText(IO.Path.Combine(Folder, Name & "_DET.csv"), "1")
            IO.File.WriteAllText(IO.Path.Combine(Folder, Name & ".txt"), "1")
            Dim Queued As DataTable = Nothing
            For i As Integer = 1 To 50
                Threading.Thread.Sleep(100)
                Application.DoEvents()
                Queued = LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(String.Format("select fileNameEnc from FacturakFiles where fileName = '{0}'", Name), LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString)
                If Queued.Rows.Count > 0 Then Exit For
            Next
            Assert.Equal(IO.Path.Combine(Folder, Name & "_IMP.csv"), Queued.Rows.Cast(Of DataRow)().Single()("fileNameEnc"))
            CType(xFoliosTests.Part(Monitor, "btnIniciarServicio"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.Contains("Detenido el servicio", Answers.Texts)
        End Using
    End Sub

End Class
