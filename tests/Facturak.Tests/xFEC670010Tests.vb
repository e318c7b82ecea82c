Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak

''' <summary>The electronic-biller configuration (xFEC670010).</summary>
Public Class xFEC670010Tests

    ''' <summary>
    ''' F49: the biller's CFD version chosen by name ("Cfd40"), prefactura import process and PSE are saved with its Grabar
    ''' button; the editors start from the saved version and PSE, and with no version chosen Grabar asks for it and saves nothing.
    ''' </summary>
    <Fact>
    Public Sub ChosenVersionAndImportProcessAreSaved()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Configuration As New CLS_GeneralConfigBAL
        Dim Previous = Configuration.GetGeneralConfig()
        Dim Before = Configuration.GetGeneralConfig()
        Before.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.CFDI33
        Before.ImportProcessPrefacturas = 0
        Before.PSECFDI = CLS_GeneralConfigInfo.ePSECFDI.SW
        Configuration.Save(Before)
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("xFEC670010")
            Screen.Show()
            ' The window system activates the shown window; Xvfb has no window manager to do it.
            GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Screen, {EventArgs.Empty})
            Application.DoEvents()
            Dim Version = CType(xFoliosTests.Part(Screen, "cboCFDVersion"), DevExpress.XtraEditors.ComboBoxEdit)
            Dim PSE = CType(xFoliosTests.Part(Screen, "cboPSECFDI"), DevExpress.XtraEditors.ComboBoxEdit)
            Assert.Equal(CLS_GeneralConfigInfo.eCFDVersion.CFDI33, [Enum].Parse(GetType(CLS_GeneralConfigInfo.eCFDVersion), Version.Text))
            ' The user opens the page that holds the editors.
            Dim Tabs = xFoliosTests.Part(Screen, "XtraTabControl1")
            Tabs.SelectedTabPage = Tabs.TabPages(Tabs.TabPages.Count - 1)
            Application.DoEvents()
            Assert.Equal("SW", PSE.Text)
            Dim Grabar = CType(GetType(xFEC670010).GetField("btnSave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), DevExpress.XtraBars.BarItem)
            Version.SelectedIndex = -1
            Grabar.PerformClick()
            Application.DoEvents()
            Assert.Contains("Debe indicar la versión del CFD.", Answers.Texts)
            Assert.Equal(CLS_GeneralConfigInfo.eCFDVersion.CFDI33, Configuration.GetGeneralConfig().CFDVersion)
            Version.Text = "Cfd40"
            CType(xFoliosTests.Part(Screen, "V"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 2
            Grabar.PerformClick()
            Application.DoEvents()
            Assert.DoesNotContain(Answers.Texts, Function(t) t.StartsWith("Error al guardar"))
        End Using
        Dim Saved = Configuration.GetGeneralConfig()
        Assert.Equal(CLS_GeneralConfigInfo.eCFDVersion.CFDI40, Saved.CFDVersion)
        Assert.Equal(2, CInt(Saved.ImportProcessPrefacturas))
        Assert.Equal(CLS_GeneralConfigInfo.ePSECFDI.SW, Saved.PSECFDI)
        ' The installation's configuration again: the tests that stamp and import read it.
        Configuration.Save(Previous)
    End Sub

    ''' <summary>F49 opened as the start opens it: the CFD version taken from its dropped list with Up and Return on the display's keyboard is saved by Grabar.</summary>
    <Fact>
    Public Sub VersionTakenWithTheKeysIsSaved()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Configuration As New CLS_GeneralConfigBAL
        Dim Previous = Configuration.GetGeneralConfig()
        Dim Above As String
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC670010"})
            Screen.Show()
            Dim Version = CType(xFoliosTests.Part(Screen, "cboCFDVersion"), DevExpress.XtraEditors.ComboBoxEdit)
            ' The screen fills its lists once the window system activates it.
            Dim Ends = Now.AddSeconds(20)
            Do Until Version.Properties.Items.Count > 0 OrElse Now > Ends : Application.DoEvents() : Threading.Thread.Sleep(20) : Loop
            Dim Tabs = xFoliosTests.Part(Screen, "XtraTabControl1")
            Tabs.SelectedTabPage = Tabs.TabPages(Tabs.TabPages.Count - 1)
            Application.DoEvents()
            Above = CStr(Version.Properties.Items(Version.Properties.Items.IndexOf(Version.Text) - 1))
            Dim Arrow As Drawing.Point = Version.PointToScreen(New Drawing.Point(Version.Width - 8, Version.Height \ 2))
            Dim Keys = Process.Start("sh", String.Format("-c ""sleep 1; xdotool mousemove {0} {1} click 1; sleep 1; xdotool key Up; sleep 0.5; xdotool key Return""", Arrow.X, Arrow.Y))
            Do Until Keys.HasExited : Application.DoEvents() : Threading.Thread.Sleep(20) : Loop
            Application.DoEvents()
            Assert.Equal(Above, Version.Text)
            CType(GetType(xFEC670010).GetField("btnSave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), DevExpress.XtraBars.BarItem).PerformClick()
            Application.DoEvents()
            Assert.DoesNotContain("Debe indicar la versión del CFD.", Answers.Texts)
        End Using
        Assert.Equal([Enum].Parse(GetType(CLS_GeneralConfigInfo.eCFDVersion), Above), Configuration.GetGeneralConfig().CFDVersion)
        Configuration.Save(Previous)
    End Sub

End Class
