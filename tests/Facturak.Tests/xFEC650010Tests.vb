Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfase

''' <summary>The interface folder monitor (xFEC650010) as the start opens it.</summary>
Public Class xFEC650010Tests

    ''' <summary>The monitor shows the interface's input folder; once started, each file created there beside its _IMP.csv and _DET.csv is queued in FacturakFiles, a file without them is not; the stop-service button stops it and the start-service button starts it.</summary>
    <Fact>
    Public Sub StartedMonitorQueuesTheFilesCreatedInTheInputFolder()
        ' A folder unique to this run, so no file left by another run is seen by the monitor.
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "xFEC650010Tests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        ' Three names of "N" plus twelve hex characters; only the first two get _IMP.csv and
        ' _DET.csv companions.
        Dim Names As String() = {"N" & Guid.NewGuid().ToString("N").Substring(0, 12), "N" & Guid.NewGuid().ToString("N").Substring(0, 12), "N" & Guid.NewGuid().ToString("N").Substring(0, 12)}
        Using Answers As New xFoliosTests.Answers, Monitor As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC650010"})
            Dim Configuration As New CLS_ConfiguracionBAL()
            Dim Settings = Configuration.LoadConfiguracionInterfase()
            Settings.InputDirectory = Folder
            ' Saved before the monitor is shown, so its input-folder box is expected to show this
            ' folder.
            Configuration.Save(Settings)
            Monitor.Show()
            Assert.Equal(Folder, CType(xFoliosTests.Part(Monitor, "txtRutaEntrada"), Control).Text)
            ' Monitoring is started before any file exists, so each creation below happens while
            ' it watches.
            CType(xFoliosTests.Part(Monitor, "btnCargarArchivos"), DevExpress.XtraBars.BarItem).PerformClick()
            For Each Name As String In Names.Take(2)
                ' The companions are written before any .txt, so they already exist when the
                ' matching .txt appears.
                IO.File.WriteAllText(IO.Path.Combine(Folder, Name & "_IMP.csv"), "1")
                IO.File.WriteAllText(IO.Path.Combine(Folder, Name & "_DET.csv"), "1")
            Next
            For Each Name As String In Names
                IO.File.WriteAllText(IO.Path.Combine(Folder, Name & ".txt"), "1")
            Next
            Dim Queued As DataTable = Nothing
            Dim Query As String = "select fileName, fileNameEnc from FacturakFiles where fileName in (@Name0, @Name1, @Name2)"
            Dim Values As New Hashtable From {{"@Name0", Names(0)}, {"@Name1", Names(1)}, {"@Name2", Names(2)}}
            ' Polls up to 50 times at 100 ms (about 5 s), pumping messages each time, and stops
            ' once two rows are queued.
            For i As Integer = 1 To 50
                Threading.Thread.Sleep(100)
                Application.DoEvents()
                Queued = New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BaseDataObject().ExecuteDatatable(Query, Values)
                If Queued.Rows.Count >= 2 Then Exit For
            Next
            ' A further 300 ms lets a late row for the third name arrive, so the assertion below
            ' would catch it being queued.
            Threading.Thread.Sleep(300)
            Application.DoEvents()
            Queued = New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BaseDataObject().ExecuteDatatable(Query, Values)
            ' fileNameEnc holds the full _IMP.csv path; both sides are sorted so queue order does
            ' not matter.
            Assert.Equal(Names.Take(2).Select(Function(n) IO.Path.Combine(Folder, n & "_IMP.csv")).OrderBy(Function(f) f).ToArray(),
                         Queued.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("fileNameEnc"))).OrderBy(Function(f) f).ToArray())
            CType(xFoliosTests.Part(Monitor, "btnDetenerServicio"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.Contains("Detenido el servicio", Answers.Texts)
            CType(xFoliosTests.Part(Monitor, "btnIniciarServicio"), DevExpress.XtraBars.BarItem).PerformClick()
            ' Last() is used because the earlier stop message stays in the recorded texts.
            Assert.Equal("Iniciando el servicio", Answers.Texts.Last())
        End Using
    End Sub

End Class
