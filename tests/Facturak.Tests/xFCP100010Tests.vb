Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The cancellation monitor (xFCP100010, tray) as the start opens it.</summary>
Public Class xFCP100010Tests

    ''' <summary>F61: the monitor's "Configuración" opens its settings (xFCC100010), whose "Guardar" writes CancelacionConfig.xml.</summary>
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
    End Sub

End Class
