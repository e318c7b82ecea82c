Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The electronic-biller configuration (xFEC670010).</summary>
Public Class xFEC670010Tests

    ''' <summary>F49: the biller's CFD version, prefactura import process and PSE chosen on the screen's page are saved with its Grabar button.</summary>
    <Fact>
    Public Sub ChosenVersionAndImportProcessAreSaved()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Configuration As New CLS_GeneralConfigBAL
        Dim Previous = Configuration.GetGeneralConfig()
        Dim Before = Configuration.GetGeneralConfig()
        Before.CFDVersion = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.CFDI33
        Before.ImportProcessPrefacturas = 0
        Before.PSECFDI = 0
        Configuration.Save(Before)
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("xFEC670010")
            Screen.Show()
            ' The window system activates the shown window; Xvfb has no window manager to do it.
            GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Screen, {EventArgs.Empty})
            Application.DoEvents()
            CType(xFoliosTests.Part(Screen, "cboCFDVersion"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 40
            CType(xFoliosTests.Part(Screen, "V"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 2
            Dim PSE = CType(xFoliosTests.Part(Screen, "cboPSECFDI"), DevExpress.XtraEditors.ComboBoxEdit)
            Assert.NotNull(PSE.FindForm())
            PSE.SelectedIndex = 3
            CType(GetType(xFEC670010).GetField("btnSave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), DevExpress.XtraBars.BarItem).PerformClick()
            Application.DoEvents()
            Assert.DoesNotContain(Answers.Texts, Function(t) t.StartsWith("Error al guardar"))
        End Using
        Dim Saved = Configuration.GetGeneralConfig()
        Assert.Equal(40, CInt(Saved.CFDVersion))
        Assert.Equal(2, CInt(Saved.ImportProcessPrefacturas))
        Assert.Equal(3, CInt(Saved.PSECFDI))
        ' The installation's configuration again: the tests that stamp and import read it.
        Configuration.Save(Previous)
    End Sub

End Class
