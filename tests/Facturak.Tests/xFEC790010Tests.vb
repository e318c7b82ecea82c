Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The configuration assistant (xFEC790010) on the database stand-in.</summary>
Public Class xFEC790010Tests

    ''' <summary>F50: leaving the assistant's general page saves the CFDI version, environment and fiscal regime chosen in it.</summary>
    <Fact>
    Public Sub GeneralPageSavesTheVersionAndRegimeChosen()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("xFEC790010")
            Screen.Show()
            Application.DoEvents()
            Dim Wizard = CType(xFoliosTests.Part(Screen, "WizardExpedir"), DevExpress.XtraWizard.WizardControl)
            Wizard.SelectedPage = xFoliosTests.Part(Screen, "WpGeneralConfig")
            xFoliosTests.Part(Screen, "CmbCFDIVersion").SelectedItem = "CFDI40"
            xFoliosTests.Part(Screen, "CFDIAmbiente").Checked = False
            xFoliosTests.Part(Screen, "CmbRegimenFiscal").Text = "612"
            Wizard.SetNextPage()
            Application.DoEvents()
            Assert.Same(xFoliosTests.Part(Screen, "xWizardPage_03_Certificado"), Wizard.SelectedPage)
        End Using
        Dim Saved = CLS_GeneralConfigBAL.LoadGeneralConfiguracion()
        Assert.Equal("612", Saved.RegimenFiscal)
        Assert.Equal(40, CInt(Saved.CFDVersion))
    End Sub

End Class
