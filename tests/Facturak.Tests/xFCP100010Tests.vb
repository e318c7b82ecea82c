Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The cancellation monitor (xFCP100010, tray) as the start opens it.</summary>
Public Class xFCP100010Tests

    ''' <summary>The monitor's "Configuración" opens its settings (xFCC100010), whose "Guardar" writes CancelacionConfig.xml; opened alone, they show it and refuse a daily hour already listed.</summary>
    <Fact>
    Public Sub SettingsOfTheMonitorAreSavedToItsFile()
        Dim Attempts As Integer = New Random().Next(4, 90)
        Dim Settings As New Timer With {.Interval = 200}
        AddHandler Settings.Tick, Sub()
                                      Dim Config = Application.OpenForms.OfType(Of Forms.xFCC100010)().FirstOrDefault()
                                      If Config Is Nothing OrElse Not Config.Visible Then Exit Sub
                                      Settings.Stop()
                                      xFoliosTests.Part(Config, "AttempsSpinEdit").Value = Attempts
                                      CType(xFoliosTests.Part(Config, "GuardarBarButtonItem"), DevExpress.XtraBars.BarItem).PerformClick()
                                  End Sub
        Using Answers As New xFoliosTests.Answers, Monitor As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFCP100010"})
            Monitor.Show()
            Settings.Start()
            CType(xFoliosTests.Part(Monitor, "BarButtonItem2"), DevExpress.XtraBars.BarItem).PerformClick()
            Settings.Dispose()
            Assert.Contains("Configuración guardada correctamente", Answers.Texts)
            Assert.Equal(Attempts, New CLS_CancelacionConfig_BAL().LoadConfiguration().Attemps)
            Monitor.Close()
        End Using
        ' Opened alone (not from the monitor), the settings show the saved ones.
        Using Answers As New xFoliosTests.Answers, Config As Form = FacturakStart.OpenScreen("Forms.xFCC100010")
            Config.Show()
            Application.DoEvents()
            Assert.Empty(Answers.Texts)
            Assert.Equal(CDec(Attempts), CDec(xFoliosTests.Part(Config, "AttempsSpinEdit").Value))
            ' A daily hour is added once; the same hour again is refused.
            Dim Hours = CType(CType(xFoliosTests.Part(Config, "HorasGridControl"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
            Dim Before As Integer = Hours.Rows.Count
            xFoliosTests.Part(Config, "HoraDiariaTimeEdit").EditValue = Today.AddHours(6).AddMinutes(Attempts)
            xFoliosTests.Part(Config, "AgregarSimpleButton").PerformClick()
            xFoliosTests.Part(Config, "AgregarSimpleButton").PerformClick()
            Assert.Equal(Before + 1, Hours.Rows.Count)
            Assert.Equal({"La hora ya ha sido agregada!"}, Answers.Texts)
        End Using
    End Sub

    ''' <summary>
    ''' At a daily hour gone by since its last check, the started monitor runs the cancellation engine's cycle (the customers'
    ''' answers and the suppliers' requests) and logs its steps; in CFD 3.3 mode the query to the PAC records its consumed folio
    ''' (book eFact_FoliosConsumidos, created by the first one) with the PAC that answered.
    ''' </summary>
    <Fact>
    Public Sub DailyHourRunsTheCancellationEnginesCycle()
        Dim Configuration As New CLS_GeneralConfigBAL
        Dim Previous = Configuration.GetGeneralConfig()
        Dim Mode33 = Configuration.GetGeneralConfig()
        Mode33.CFDVersion = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.CFDI33
        Configuration.Save(Mode33)
        ' The folio control's document with folios bought, as its screen (CancelaNET G) creates it and saves what the user types.
        Call New CLS_FoliosControlBAL().GetDocumentNumber()
        Dim Books As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book()
        LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteNonQuery(String.Format("UPDATE dbENC{0} SET FoliosComprados = isnull(FolioConsumidos, 0) + 10", Books.GetId(CLS_FoliosControlBAL.BookName)),
                                                               LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString)
        Dim Consumed = Function() As DataRow()
                           Dim Book As Integer = Books.GetId(Procesos.CLS_FoliosConsumidos_BAL.BookName)
                           If Not Book > 0 Then Return {}
                           Return LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(String.Format("select * from dbENC{0} where NUM_DOC > 0 order by NUM_DOC", Book), LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString).Select()
                       End Function
        Dim Before As Integer = Consumed().Length
        Dim Bal As New CLS_CancelacionConfig_BAL()
        Dim Settings = Bal.LoadConfiguration()
        Settings.DailyHour = Now.AddMinutes(-1).ToString("HH:mm:ss")
        Settings.AutomaticEnabled = True
        Bal.SaveConfiguration(Settings)
        Dim Logged = Function(Monitor As Form) CType(xFoliosTests.Part(Monitor, "LogListView"), ListView).Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToList()
        Dim Run = Function() As List(Of String)
                      IO.File.Delete(IO.Path.Combine(Environment.CurrentDirectory, "MonitoreoFacturas.date"))
                      ' The day's log, which the monitor shows again when it starts, holds the earlier runs' lines.
                      IO.File.Delete(IO.Path.Combine(Environment.CurrentDirectory, "LOG", Now.ToString("yyyyMMdd") & ".txt"))
                      Using Answers As New xFoliosTests.Answers, Monitor As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFCP100010"})
                          Monitor.Show()
                          Dim Limit As Date = Now.AddSeconds(60)
                          Do Until Logged(Monitor).Any(Function(l) l.Contains("El proceso")) OrElse Now > Limit
                              Application.DoEvents()
                              Threading.Thread.Sleep(20)
                          Loop
                          Dim Done As List(Of String) = Logged(Monitor)
                          ' The user stops the automatic process before closing the monitor.
                          CType(xFoliosTests.Part(Monitor, "StartBarButtonItem"), DevExpress.XtraBars.BarItem).PerformClick()
                          Return Done
                      End Using
                  End Function

        Try
            xFEC500010Tests.WithStamping(Sub()
                                             Dim Done As List(Of String) = Run()
                                             Assert.Contains(Done, Function(l) l.Contains("Cancelaciones pendientes por respuesta de clientes:"))
                                             Assert.Contains(Done, Function(l) l.Contains("Cancelaciones pendientes por responder a proveedores:"))
                                             Assert.True(Done.Any(Function(l) l.Contains("El proceso se realizó correctamente!")), String.Join(vbLf, Done))
                                         End Sub)
        Finally
            Settings.AutomaticEnabled = False
            Bal.SaveConfiguration(Settings)
            Configuration.Save(Previous)
        End Try
        Dim Recorded = Consumed().Skip(Before).ToList()
        Assert.Contains(Recorded, Function(r) r("Tipo").ToString() = "CONSULTA" AndAlso r("Concepto").ToString() = "CANCELACIONES_PENDIENTES" AndAlso r("PAC").ToString() = "SW")
    End Sub

    ''' <summary>With the settings' interval left at 0 seconds, the started monitor still runs the cancellation engine's cycle at a daily hour gone by.</summary>
    <Fact>
    Public Sub MonitorWithAZeroIntervalRunsItsCycle()
        Dim Bal As New CLS_CancelacionConfig_BAL()
        Dim Settings = Bal.LoadConfiguration()
        Dim Interval As Integer = Settings.TimeInterval
        Settings.DailyHour = Now.AddMinutes(-1).ToString("HH:mm:ss")
        Settings.AutomaticEnabled = True
        Settings.TimeInterval = 0
        Bal.SaveConfiguration(Settings)
        IO.File.Delete(IO.Path.Combine(Environment.CurrentDirectory, "MonitoreoFacturas.date"))
        IO.File.Delete(IO.Path.Combine(Environment.CurrentDirectory, "LOG", Now.ToString("yyyyMMdd") & ".txt"))
        Try
            xFEC500010Tests.WithStamping(
                Sub()
                    Using Answers As New xFoliosTests.Answers, Monitor As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFCP100010"})
                        Monitor.Show()
                        Dim Logged = Function() CType(xFoliosTests.Part(Monitor, "LogListView"), ListView).Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToList()
                        Dim Limit As Date = Now.AddSeconds(30)
                        Do Until Logged().Any(Function(l) l.Contains("El proceso")) OrElse Now > Limit
                            Application.DoEvents()
                            Threading.Thread.Sleep(20)
                        Loop
                        Dim Done As List(Of String) = Logged()
                        CType(xFoliosTests.Part(Monitor, "StartBarButtonItem"), DevExpress.XtraBars.BarItem).PerformClick()
                        Assert.True(Done.Any(Function(l) l.Contains("El proceso")), String.Join(vbLf, Done))
                    End Using
                End Sub)
        Finally
            Settings.AutomaticEnabled = False
            Settings.TimeInterval = Interval
            Bal.SaveConfiguration(Settings)
        End Try
    End Sub

End Class
