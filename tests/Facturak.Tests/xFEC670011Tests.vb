Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The general configuration (xFEC670011) and the accounting setup wizard (xFEC114010).</summary>
Public Class xFEC670011Tests

    ''' <summary>The configuration opens from the start with the saved settings in the editors its pages bind; "Catálogos SAT" migrates to the version chosen, and its save keeps the version and import process chosen.</summary>
    <Fact>
    Public Sub GeneralConfigurationShowsTheSavedSettingsAndSavesTheChosenVersionAndImportProcess()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Configuration As New CLS_GeneralConfigBAL
        Dim Previous = Configuration.GetGeneralConfig()
        Dim Saved = Configuration.GetGeneralConfig()
        Saved.DirectorioLayers = "C:\Facturak\Layers"
        Saved.PaCUrl = "http://localhost/pac"
        Saved.CFDVersion = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.CINCO
        Saved.ImportProcessPrefacturas = 0
        Configuration.Save(Saved)
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("xFEC670011")
            Screen.Show()
            ' The window system activates the shown window; Xvfb has no window manager to do it.
            GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Screen, {EventArgs.Empty})
            Application.DoEvents()
            Assert.Equal("C:\Facturak\Layers", Screen.Controls.Find("slcRutaArchivos", True).Single().Text)
            Assert.Equal("http://localhost/pac", Screen.Controls.Find("slcPaCUrl", True).Single().Text)
            Assert.Empty(Answers.Texts)
            Dim Version = CType(Screen.Controls.Find("cmbVersionCFD", True).Single(), DevExpress.XtraEditors.ComboBoxEdit)
            Version.SelectedItem = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.CFDI40.ToString()
            CType(xFoliosTests.Part(Screen, "RibbonControl"), DevExpress.XtraBars.Ribbon.RibbonControl).Items.Cast(Of DevExpress.XtraBars.BarItem)().Single(Function(i) i.Caption = "Catálogos SAT").PerformClick()
            Application.DoEvents()
            Assert.Equal({"¿Desea migrar la configuración a CFDI 4.0?", "Catalogos de SAT descargados de manera satisfactoria"}, Answers.Texts)
            Assert.Equal(LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.CFDI40, Configuration.GetGeneralConfig().CFDVersion)
            Version.SelectedItem = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.CINCO.ToString()
            CType(Screen.Controls.Find("cmbImportProcessPrefacturas", True).Single(), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 1
            CType(GetType(xFEC670011).GetField("BarButtonItem1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), DevExpress.XtraBars.BarItem).PerformClick()
            Application.DoEvents()
        End Using
        Saved = Configuration.GetGeneralConfig()
        Assert.Equal("C:\Facturak\Layers", Saved.DirectorioLayers)
        Assert.Equal(LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.CINCO, Saved.CFDVersion)
        Assert.Equal(1, CInt(Saved.ImportProcessPrefacturas))
        ' The installation's configuration again: the tests that stamp read its CFD version.
        Configuration.Save(Previous)
    End Sub

    ''' <summary>
    ''' "PAC" opens the credentials of the configuration's PSE; the user and password typed and saved
    ''' there are those the stamping and the monitor read, and "Credenciales PAC" finds them.
    ''' </summary>
    <Fact>
    Public Sub PacScreenSavesTheCredentialsThatAreRead()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Configuration As New CLS_GeneralConfigBAL
        Dim Previous = Configuration.GetGeneralConfig()
        Dim Chosen = Configuration.GetGeneralConfig()
        Chosen.PSECFDI = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.ePSECFDI.SW
        Configuration.Save(Chosen)
        Dim Typed = Sub(Editor As Form)
                        Dim Header As Control = Editor.Controls.Find("HeaderPanel", True).Single()
                        Header.Controls("Username").Controls.OfType(Of DevExpress.XtraEditors.TextEdit)().Single().Text = "usuario.sw"
                        Header.Controls("Password").Controls.OfType(Of DevExpress.XtraEditors.TextEdit)().Single().Text = "Clave+1/="
                        Editor.Controls.OfType(Of DevExpress.XtraBars.Ribbon.RibbonControl)().Single().Items.Cast(Of DevExpress.XtraBars.BarItem)().Single(Function(i) i.Caption = "Guardar").PerformClick()
                    End Sub
        Try
            Using Answers As New xFEC840011Tests.ScreenAnswers(Typed), Screen As Form = FacturakStart.OpenScreen("xFEC670011")
                Screen.Show()
                GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Screen, {EventArgs.Empty})
                Application.DoEvents()
                Dim Ribbon = CType(xFoliosTests.Part(Screen, "RibbonControl"), DevExpress.XtraBars.Ribbon.RibbonControl).Items.Cast(Of DevExpress.XtraBars.BarItem)()
                Ribbon.Single(Function(i) i.Caption = "PAC").PerformClick()
                Ribbon.Single(Function(i) i.Caption = "Credenciales PAC").PerformClick()
                Application.DoEvents()
                Assert.Equal({"Credenciales recuperadas de manera satisfactoria."}, Answers.Texts)
            End Using
            Dim Read = CLS_PAC_BAL.GetPacCredentials(Chosen.PSECFDI)
            Assert.Equal("usuario.sw", Read.Username)
            Assert.Equal("Clave+1/=", Read.Password)
        Finally
            Configuration.Save(Previous)
        End Try
    End Sub

    ''' <summary>
    ''' xFEC114010's catalogue step (the wizard's finish, behind its licence page): the SAT's catalogues are downloaded from the SAT's
    ''' catalogue service into the books the CFDI screens read (payment forms and methods, uses of the CFDI…); a second
    ''' download keeps each key once.
    ''' </summary>
    <Fact>
    Public Sub SatCatalogueDownloadFillsTheCatalogueBooks()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Rows = Function(Book As String) LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(String.Format("select Clave, Descripcion from {0} where NUM_DOC > 0",
                       New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book().GetBook(Book).HeaderTableName), LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString).Rows.Cast(Of DataRow)().ToList()
        Call New LORVAVEX.MINETRA.Satelites.Facturak.Business.CLS_CFDIMaster().DescargarCatalogosCfdi33(Nothing)
        Call New LORVAVEX.MINETRA.Satelites.Facturak.Business.CLS_CFDIMaster().DescargarCatalogosCfdi33(Nothing)
        Assert.Equal("Transferencia electrónica de fondos", Rows("CFDIFormaPago").Single(Function(r) CStr(r("Clave")).Trim() = "03")("Descripcion").ToString().Trim())
        Assert.Equal({"PPD", "PUE"}, Rows("CFDIMetodoPago").Select(Function(r) CStr(r("Clave")).Trim()).OrderBy(Function(c) c))
        Assert.Single(Rows("CFDIUsoCfdi"), Function(r) CStr(r("Clave")).Trim() = "G03")
        Assert.Equal("Pieza", New LORVAVEX.MINETRA.Satelites.Facturak.Business.CLS_CFDIClaveUnidadBAL().GetNombre("H87"))
    End Sub

    ''' <summary>The wizard opens with the company and licence it sets up, and stays on the serial key page while the licence server refuses the key.</summary>
    <Fact>
    Public Sub AccountingWizardStaysOnTheSerialKeyPageWhileTheLicenceServerRefusesIt()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        ' The company's data, as the user types them in the company's screen before the setup.
        Dim Companies As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL()
        Dim Company = If(Companies.GetCompaniaInfo(), New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo With {.Rfc = "EKU9003173C9", .RazonSocial = "ESCUELA KEMPER URGATE"})
        Companies.Save(Company)
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("xFEC114010")
            Screen.Show()
            Application.DoEvents()
            Assert.Empty(Answers.Texts)
            Assert.IsType(Of xFEC114010)(Screen)
            Assert.Equal(Company.Rfc, xFoliosTests.Part(Screen, "TextEdit2").Text)
            Assert.Equal(Company.RazonSocial, xFoliosTests.Part(Screen, "TextEdit3").Text)
            Assert.Equal(LORVAVEX.PROCNASA.[GLOBAL].CONFIG.LicenseSerial, xFoliosTests.Part(Screen, "TextEdit5").Text)
            Assert.Empty(Answers.Texts)
            Dim Pages = CType(xFoliosTests.Part(Screen, "WizardControl1"), DevExpress.XtraWizard.WizardControl)
            Dim SerialKeyPage = xFoliosTests.Part(Screen, "WizardPage2")
            Dim SerialKey = CType(Screen, xFEC114010).ValidateSatelliteSerialKeyXtraUserControl1
            Pages.SelectedPage = SerialKeyPage
            SerialKey.SerialKey = "ABCD-1234"
            SerialKey.ValidateSerialKey()
            Pages.SetNextPage()
            Application.DoEvents()
            Assert.Same(SerialKeyPage, Pages.SelectedPage)
            Assert.Contains("La Licencia es inválida. Verifique scp.xml.", Answers.Texts)
        End Using
    End Sub

End Class
