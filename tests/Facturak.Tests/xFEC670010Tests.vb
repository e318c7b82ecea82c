Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak

''' <summary>The electronic-biller configuration (xFEC670010).</summary>
Public Class xFEC670010Tests

    ''' <summary>
    ''' xFEC670010 opened as the start opens it: with no CFD version Grabar asks for it and saves nothing; the version taken from
    ''' its dropped list with Up and Return on the display's keyboard is saved by Grabar with the prefactura import process.
    ''' </summary>
    <Fact>
    Public Sub VersionTakenWithTheKeysAndImportProcessAreSaved()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Configuration As New CLS_GeneralConfigBAL
        Dim Previous = Configuration.GetGeneralConfig()
        Dim Above As String
        Try
            Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC670010"})
                Screen.Show()
                Dim Version = CType(xFoliosTests.Part(Screen, "cboCFDVersion"), DevExpress.XtraEditors.ComboBoxEdit)
                ' The screen fills its lists once the window system activates it.
                Dim Ends = Now.AddSeconds(20)
                Do Until Version.Properties.Items.Count > 0 OrElse Now > Ends : Application.DoEvents() : Threading.Thread.Sleep(20) : Loop
                Dim Tabs = xFoliosTests.Part(Screen, "XtraTabControl1")
                Tabs.SelectedTabPage = Tabs.TabPages(Tabs.TabPages.Count - 1)
                Application.DoEvents()
                Dim Grabar = CType(GetType(xFEC670010).GetField("btnSave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), DevExpress.XtraBars.BarItem)
                Version.SelectedIndex = -1
                Grabar.PerformClick()
                Application.DoEvents()
                Assert.Contains("Debe indicar la versión del CFD.", Answers.Texts)
                Assert.Equal(Previous.CFDVersion, Configuration.GetGeneralConfig().CFDVersion)
                ' From a version whose item above is another version (not No aplica) and not the stored one, so Grabar's is the one chosen.
                Dim Items = Version.Properties.Items.Cast(Of String)().ToList()
                Dim Value As Func(Of String, Object) = Function(Name) [Enum].Parse(GetType(CLS_GeneralConfigInfo.eCFDVersion), Name)
                Dim Start As Integer = Enumerable.Range(2, Items.Count - 2).First(Function(i) Not Value(Items(i - 1)).Equals(Value(Items(i))) AndAlso Not Value(Items(i - 1)).Equals(Previous.CFDVersion))
                Version.Text = Items(Start)
                Above = Items(Start - 1)
                Dim Arrow As Drawing.Point = Version.PointToScreen(New Drawing.Point(Version.Width - 8, Version.Height \ 2))
                Dim Keys = Process.Start("sh", String.Format("-c ""sleep 1; xdotool mousemove {0} {1} click 1; sleep 1; xdotool key Up; sleep 0.5; xdotool key Return""", Arrow.X, Arrow.Y))
                Ends = Now.AddSeconds(20)
                Do Until Keys.HasExited OrElse Now > Ends : Application.DoEvents() : Threading.Thread.Sleep(20) : Loop
                Application.DoEvents()
                Assert.Equal(Above, Version.Text)
                CType(xFoliosTests.Part(Screen, "cboImportProcessPrefacturas"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 2
                Grabar.PerformClick()
                Application.DoEvents()
                Assert.DoesNotContain(Answers.Texts, Function(t) t.StartsWith("Error al guardar"))
            End Using
            Dim Saved = Configuration.GetGeneralConfig()
            Assert.Equal([Enum].Parse(GetType(CLS_GeneralConfigInfo.eCFDVersion), Above), Saved.CFDVersion)
            Assert.Equal(2, CInt(Saved.ImportProcessPrefacturas))
        Finally
            ' The installation's configuration again, whatever the asserts found: the tests that stamp and import read it.
            Configuration.Save(Previous)
        End Try
    End Sub

End Class
