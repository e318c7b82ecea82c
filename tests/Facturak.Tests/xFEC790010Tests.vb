Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The configuration assistant (xFEC790010) on the database stand-in.</summary>
Public Class xFEC790010Tests

    ''' <summary>Leaving the assistant's general page saves the CFDI version, environment and fiscal regime chosen in it, and shows the version's download page.</summary>
    <Fact>
    Public Sub GeneralPageSavesTheVersionAndRegimeChosen()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("xFEC790010")
            Screen.Show()
            Application.DoEvents()
            Dim Wizard = CType(xFoliosTests.Part(Screen, "WizardExpedir"), DevExpress.XtraWizard.WizardControl)
            Wizard.SetNextPage()
            Wizard.SetNextPage()
            Wizard.SetNextPage()
            Assert.Same(xFoliosTests.Part(Screen, "WpGeneralConfig"), Wizard.SelectedPage)
            xFoliosTests.Part(Screen, "CmbCFDIVersion").SelectedItem = "CFDI40"
            xFoliosTests.Part(Screen, "CFDIAmbiente").Checked = False
            xFoliosTests.Part(Screen, "CmbRegimenFiscal").Text = "612"
            Wizard.SetNextPage()
            Application.DoEvents()
            Assert.Same(xFoliosTests.Part(Screen, "xWizardPage_03_Certificado"), Wizard.SelectedPage)
            ' The version chosen shows its download page among the assistant's next pages.
            Assert.True(CType(xFoliosTests.Part(Screen, "WpDownload"), DevExpress.XtraWizard.WizardPage).Visible)
        End Using
        Dim Saved = CLS_GeneralConfigBAL.LoadGeneralConfiguracion()
        Assert.Equal("612", Saved.RegimenFiscal)
        Assert.Equal(LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.CFDI40, Saved.CFDVersion)
    End Sub

    ''' <summary>The assistant's certificate page adds a CSD from its KEY and CER files and the key's password (Agregar, Siguiente); a wrong password is reported and saves nothing.</summary>
    <Fact>
    Public Sub CertificatePageSavesTheCsdAndReportsAWrongPassword()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Certificates As New CLS_CertificadoBAL()
        Dim Before As Integer = Certificates.GetCertificadosTable().Rows.Count
        Assert.Equal({"La contraseña no corresponde a la llave privada."}, AddCertificate(xFEC500010Tests.NewCsd("12345678a", "30001000000500003001"), "otra"))
        Assert.Equal(Before, Certificates.GetCertificadosTable().Rows.Count)
        Assert.Empty(AddCertificate(xFEC500010Tests.NewCsd("12345678a", "30001000000500003002")))
        Dim Saved As DataRow = Certificates.GetCertificadosTable().Select("NumeroSerie = '30001000000500003002'").Single()
        Try
            Assert.Equal("ESCUELA KEMPER URGATE", Saved("CompaniaNombre"))
            Assert.Equal("Activo", Saved("Estado"))
        Finally
            Certificates.Delete(New CLS_CertificadoInfo With {.Id = CInt(Saved("CertificadoId"))})
        End Try
    End Sub

    ''' <summary>Adds the CSD through the assistant as the user does (Siguiente from its first page to the certificates page, Agregar), with its files written to a folder, and gives the messages its Siguiente shows.</summary>
    Friend Shared Function AddCertificate(ByVal Csd As CLS_CertificadoInfo, Optional ByVal Password As String = Nothing) As List(Of String)
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        IO.File.WriteAllBytes(IO.Path.Combine(Folder, "csd.key"), Csd.KeyFileBytes)
        IO.File.WriteAllBytes(IO.Path.Combine(Folder, "csd.cer"), Csd.CetificateFileBytes)
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("xFEC790010")
            Screen.Show()
            Application.DoEvents()
            Dim Wizard = CType(xFoliosTests.Part(Screen, "WizardExpedir"), DevExpress.XtraWizard.WizardControl)
            Do Until Wizard.SelectedPage Is xFoliosTests.Part(Screen, "xWizardPage_03_Certificado")
                Assert.True(Wizard.SetNextPage(), Wizard.SelectedPage.Name & ": " & String.Join(" ", Answers.Texts))
            Loop
            xFoliosTests.Part(Screen, "bxBtnAceptarCertificadoDigital").PerformClick()
            Dim Files = xFoliosTests.Part(Screen, "eBookWizardPageFinishControl1")
            xFoliosTests.Part(Files, "bteKeyFile").EditValue = IO.Path.Combine(Folder, "csd.key")
            xFoliosTests.Part(Files, "bteCertFile").EditValue = IO.Path.Combine(Folder, "csd.cer")
            xFoliosTests.Part(Files, "txtLlaveCertificado").Text = If(Password, Csd.Password)
            Application.DoEvents()
            Answers.Texts.Clear()
            Wizard.SetNextPage()
            Application.DoEvents()
            Return Answers.Texts.ToList()
        End Using
    End Function

End Class
