Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.WinForms.eBook

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' CancelaNET's start as a menu row calls it (CancelaNET &amp;USR &amp;PASS &lt;code&gt;): the user signs in against the
''' users of the database stand-in, and the code opens its screen (the list of screens without one).
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub UserOfTheCommandLineSignsInAndWithoutCodeGetsTheListOfScreens()
        Using Screen As Form = CancelaNETStart.Start({"admin", "admin"})
            Assert.IsType(Of CancelaNETScreensForm)(Screen)
            Assert.Equal("admin", LORVAVEX.PROCNASA.GLOBAL.gUsuario.Login)
            Assert.True(LORVAVEX.PROCNASA.GLOBAL.gUsuario.ID > 0)
        End Using
    End Sub

    <Fact>
    Public Sub WrongPasswordStopsTheStart()
        Assert.Throws(Of Exception)(Function() CancelaNETStart.Start({"admin", "wrong", "A"}))
    End Sub

    <Fact>
    Public Sub CompanyDataOpensTheCompanyDocumentUnderItsCodeAndItsLegacyCode()
        LORVAVEX.PROCNASA.GLOBAL.CONFIG.Read()
        ' The installation (CHK) holds the company's book.
        CancelaNETStart.OpenScreen("CHK", "")
        For Each Code As String In {"E", "D"}
            Using Answers As New MessageAnswers(), Screen As Form = CancelaNETStart.OpenScreen(Code, "")
                Dim BookScreen = Assert.IsType(Of xEBC110014)(Screen)
                Screen.Show()
                Application.DoEvents()
                Assert.Empty(Answers.Texts)
                Assert.Equal(New CLS_Book().GetId("eFact_CompanyInfo"), BookScreen.BookId)
                Assert.Equal(New CLS_CompaniaBAL().GetCompaniaInfo().Id, BookScreen.DocumentNumber)
                Assert.True(BookScreen.OnlyOneDocument)
            End Using
        Next
    End Sub

    ''' <summary>
    ''' F (and its legacy code AD): Facturak's certificates control with the saved certificates; the active certificate is read
    ''' from its row alone, so a row typed into the book itself (file paths where the certificate and key go) doesn't stop it.
    ''' </summary>
    <Fact>
    Public Sub CertificatesOpenFacturaksCertificatesAndTheActiveOneIsRead()
        LORVAVEX.PROCNASA.GLOBAL.CONFIG.Read()
        Call New LORVAVEX.MINETRA.Satelites.CancelaNET.BusinessLayer.CLS_Cancelacion_CHK().ExecuteAssemblyBookStructure()
        Dim Certificados As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_CertificadoBAL()
        Dim Tecleado As Integer = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions.InsertinBook(LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_CertificadoBAL.BookName,
            New List(Of LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues) From {New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues("Data", "/home/csd/empresa.cer"),
                New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues("KeyData", "/home/csd/empresa.key"), New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues("Active", 0)}, Nothing)
        Dim Propio As New Csd("URE180429TM6")
        Dim Id As Integer = Certificados.Save(New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_CertificadoInfo With {.CetificateFileBytes = Propio.Cer, .KeyFileBytes = Propio.Key, .Password = Csd.Password})
        Try
            Assert.NotNull(Certificados.GetCertificadoActivo(Now))
            Certificados.Delete(New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_CertificadoInfo With {.Id = Tecleado})
            Tecleado = 0
            For Each Code As String In {"F", "AD"}
                Using Answers As New MessageAnswers(), Screen As Form = CancelaNETStart.OpenScreen(Code, "")
                    Screen.Show()
                    Application.DoEvents()
                    Dim Control = Assert.IsType(Of LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Controls.xCertificados)(Screen.Controls(0))
                    Assert.Single(Control.dt.Select("CertificadoId = " & Id))
                End Using
            Next
        Finally
            Certificados.Delete(New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_CertificadoInfo With {.Id = Id})
            If Tecleado > 0 Then Certificados.Delete(New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_CertificadoInfo With {.Id = Tecleado})
        End Try
    End Sub

    <Fact>
    Public Sub MultiCompanyConfigurationOpensFacturaksScreenAndSavesIt()
        Dim FileName As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MultiEConfig.json")
        IO.File.Delete(FileName)
        Using Answers As New MessageAnswers(), Screen As Form = CancelaNETStart.OpenScreen("CFGA", "")
            Assert.Equal("xFEC140010", Screen.Name)
            Screen.Show()
            Application.DoEvents()
            CType(Screen.GetType().GetProperty("ReporteTemplatesBarButtonItem_EC1400010", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), DevExpress.XtraBars.BarItem).PerformClick()
            Application.DoEvents()
            Assert.Equal({"Se guardó la configuración correctamente, cerrando ventana."}, Answers.Texts)
        End Using
        Assert.True(IO.File.Exists(FileName))
        IO.File.Delete(FileName)
    End Sub

    <Fact>
    Public Sub PendingCancellationsOpenTheListOfRequestsToAnswer()
        Using Answers As New MessageAnswers(), Screen As Form = CancelaNETStart.OpenScreen("PCAN", "1")
            Dim List = Assert.IsType(Of LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Forms.InvoiceListForm)(Screen)
            Screen.Show()
            Application.DoEvents()
            Assert.Equal(1, List.TipoPendiente)
            Assert.True(RibbonGroup(Screen, "ValidaNetRibbonPageGroup").Visible)
            Assert.False(RibbonGroup(Screen, "FacturakRibbonPageGroup").Visible)
        End Using
    End Sub

    Private Shared Function RibbonGroup(ByVal Screen As Form, ByVal Name As String) As DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Return CType(Screen.GetType().GetProperty(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), DevExpress.XtraBars.Ribbon.RibbonPageGroup)
    End Function

End Class
