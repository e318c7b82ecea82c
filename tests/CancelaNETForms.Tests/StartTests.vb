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
        ' With only a user and password and no code, the start returns the list of screens. The
        ' signed-in user is left in gUsuario with a positive ID.
        Using Screen As Form = CancelaNETStart.Start({"admin", "admin"})
            Assert.IsType(Of CancelaNETScreensForm)(Screen)
            Assert.Equal("admin", LORVAVEX.PROCNASA.GLOBAL.gUsuario.Login)
            Assert.True(LORVAVEX.PROCNASA.GLOBAL.gUsuario.ID > 0)
        End Using
    End Sub

    <Fact>
    Public Sub WrongPasswordStopsTheStart()
        ' Assert.Throws in xUnit requires exactly Exception, not a subclass, so the start must
        ' throw that type for a wrong password.
        Assert.Throws(Of Exception)(Function() CancelaNETStart.Start({"admin", "wrong", "A"}))
    End Sub

    <Fact>
    Public Sub CompanyDataOpensTheCompanyDocumentUnderItsCodeAndItsLegacyCode()
        LORVAVEX.PROCNASA.GLOBAL.CONFIG.Read()
        ' The installation (CHK) holds the company's book.
        CancelaNETStart.OpenScreen("CHK", "")
        ' Codes E and D must both open the same book screen, on the company's document and limited
        ' to that one document.
        For Each Code As String In {"E", "D"}
            Using Answers As New MessageAnswers(), Screen As Form = CancelaNETStart.OpenScreen(Code, "")
                Dim BookScreen = Assert.IsType(Of xEBC110014)(Screen)
                Screen.Show()
                Application.DoEvents()
                ' Opening either code must show no message box.
                Assert.Empty(Answers.Texts)
                Assert.Equal(New CLS_Book().GetId("eFact_CompanyInfo"), BookScreen.BookId)
                Assert.Equal(New CLS_CompaniaBAL().GetCompaniaInfo().Id, BookScreen.DocumentNumber)
                Assert.True(BookScreen.OnlyOneDocument)
            End Using
        Next
    End Sub

    ''' <summary>
    ''' H: the series book on a new document; Guardar writes it, and the document after it, reached with Siguiente, is a new
    ''' one that Guardar writes too, so two series go in without reopening the screen.
    ''' </summary>
    <Fact>
    Public Sub SeriesBookSavesANewSeriesAndTheNextOneReachedWithSiguiente()
        LORVAVEX.PROCNASA.GLOBAL.CONFIG.Read()
        CancelaNETStart.OpenScreen("CHK", "")
        ' Names built from the time as HHmmssff keep runs apart. At 14:05:09.27 they would be
        ' "H14050927" and "I14050927".
        Dim Series = {"H" & Now.ToString("HHmmssff"), "I" & Now.ToString("HHmmssff")}
        Using Answers As New MessageAnswers(), Screen As Form = CancelaNETStart.OpenScreen("H", "")
            Screen.Show()
            Application.DoEvents()
            ' Each pass types a series, saves it, then moves to the next document. That next
            ' document is new, so the second series is saved separately.
            For Each Serie As String In Series
                Editor(Screen, "Series").Text = Serie
                Click(Screen, "SaveBarButtonItem")
                Click(Screen, "NextBarButtonItem")
            Next
            Assert.Empty(Answers.Texts)
        End Using
        ' Cleanup deletes both series through the book document. GetSeriesBySerie must find each
        ' one first, which also proves both were saved.
        Dim Book As New CLS_Book_Document(New CLS_Book().GetBook(LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.CLS_SerieDAO.BookName))
        For Each Serie As String In Series
            Dim Saved = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_SerieBAL().GetSeriesBySerie(Serie)
            Assert.NotNull(Saved)
            Book.NumDocto = Saved.Id
            Book.Delete()
        Next
    End Sub

    ''' <summary>
    ''' G (and its legacy code AE3): the folio control book on its own document; a text in a numeric field is refused with
    ''' its message and nothing is saved, a number is saved.
    ''' </summary>
    <Fact>
    Public Sub FolioControlOpensItsDocumentAndRefusesATextInANumber()
        LORVAVEX.PROCNASA.GLOBAL.CONFIG.Read()
        CancelaNETStart.OpenScreen("CHK", "")
        ' The current FoliosComprados is kept so the book row can be set back to it at the end.
        Dim Control As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_FoliosControlBAL()
        Dim Comprados As Integer = Control.GetFoliosControl().FoliosComprados
        ' Codes G and AE3 must both open the document number that CLS_FoliosControlBAL reports.
        For Each Code As String In {"G", "AE3"}
            Using Screen As Form = CancelaNETStart.OpenScreen(Code, "")
                Screen.Show()
                Application.DoEvents()
                Assert.Equal(Control.GetDocumentNumber(), CType(Screen, xEBC110014).DocumentNumber)
            End Using
        Next
        Using Answers As New MessageAnswers(), Screen As Form = CancelaNETStart.OpenScreen("G", "")
            Screen.Show()
            Application.DoEvents()
            Editor(Screen, "FoliosComprados").Text = "abc"
            Click(Screen, "SaveBarButtonItem")
            ' Exactly one box must appear, and its text must contain "no es un número". The stored
            ' value must be unchanged.
            Assert.Contains("no es un número", Answers.Texts.Single())
            Assert.Equal(Comprados, Control.GetFoliosControl().FoliosComprados)
            ' A number is then accepted: with 250 stored, "350" is typed and saved.
            Editor(Screen, "FoliosComprados").Text = CStr(Comprados + 100)
            Click(Screen, "SaveBarButtonItem")
        End Using
        Assert.Equal(Comprados + 100, Control.GetFoliosControl().FoliosComprados)
        ' The original value is written back straight into the book's header row, undoing the
        ' +100.
        Dim Book As New CLS_Book_Document(New CLS_Book().GetBook(LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_FoliosControlBAL.BookName))
        Book.SetNumDocto(Control.GetDocumentNumber())
        Book.dtEnc.Rows(0)("FoliosComprados") = Comprados
        Book.Update()
    End Sub

    ''' <summary>The editor of a header field of the book screen, where the user types.</summary>
    Private Shared Function Editor(ByVal Screen As Form, ByVal Field As String) As DevExpress.XtraEditors.TextEdit
        ' Find searches all nested controls by name. The field's container must hold exactly one
        ' TextEdit child, or Single throws.
        Return Screen.Controls.Find(Field, True).Single().Controls.OfType(Of DevExpress.XtraEditors.TextEdit)().Single()
    End Function

    Private Shared Sub Click(ByVal Screen As Form, ByVal Item As String)
        ' Only NonPublic is requested, so the bar item must be a non-public property. DoEvents
        ' lets the click's effects and boxes run before the caller checks.
        CType(Screen.GetType().GetProperty(Item, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), DevExpress.XtraBars.BarItem).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' F (and its legacy code AD): Facturak's configuration assistant on its certificates page, where Agregar leads to the CSD
    ''' page and Siguiente saves the certificate from its KEY and CER files; the active certificate is read from its row alone,
    ''' so a row typed into the book itself (file paths where the certificate and key go) doesn't stop it.
    ''' </summary>
    <Fact>
    Public Sub CertificatesOpenFacturaksCertificatesAndTheActiveOneIsRead()
        LORVAVEX.PROCNASA.GLOBAL.CONFIG.Read()
        Call New LORVAVEX.MINETRA.Satelites.CancelaNET.BusinessLayer.CLS_Cancelacion_CHK().ExecuteAssemblyBookStructure()
        Dim Certificados As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_CertificadoBAL()
        Dim Propio As New Csd("URE180429TM6")
        ' The certificate and key bytes are written to a temporary folder, because the wizard
        ' takes file paths.
        Dim Folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        IO.File.WriteAllBytes(IO.Path.Combine(Folder, "csd.key"), Propio.Key)
        IO.File.WriteAllBytes(IO.Path.Combine(Folder, "csd.cer"), Propio.Cer)
        Dim Tecleado As Integer = 0
        Dim Before As Integer() = Certificados.GetCertificadosTable().Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("CertificadoId"))).ToArray()
        Try
            For Each Code As String In {"AD", "F"}
                Using Answers As New MessageAnswers(), Screen As Form = CancelaNETStart.OpenScreen(Code, "")
                    Screen.Show()
                    Application.DoEvents()
                    Dim Part = Function(Name As String) Screen.Controls.Find(Name, True).Single()
                    Dim Wizard = CType(Part("WizardExpedir"), DevExpress.XtraWizard.WizardControl)
                    ' Both codes must open the wizard on its certificates page. AD is only checked
                    ' for that.
                    Assert.Same(Part("xWizardPage_03_Certificado"), Wizard.SelectedPage)
                    If Code = "AD" Then Continue For
                    CType(Part("bxBtnAceptarCertificadoDigital"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                    CType(Part("bteKeyFile"), DevExpress.XtraEditors.BaseEdit).EditValue = IO.Path.Combine(Folder, "csd.key")
                    CType(Part("bteCertFile"), DevExpress.XtraEditors.BaseEdit).EditValue = IO.Path.Combine(Folder, "csd.cer")
                    Part("txtLlaveCertificado").Text = Csd.Password
                    ' Texts are cleared so that only boxes raised by SetNextPage count. An empty
                    ' list means the certificate was saved without complaint.
                    Answers.Texts.Clear()
                    Wizard.SetNextPage()
                    Application.DoEvents()
                    Assert.Empty(Answers.Texts)
                End Using
            Next
            ' Exactly one new certificate id must appear, even though the screen was opened twice.
            Assert.Single(Certificados.GetCertificadosTable().Rows.Cast(Of DataRow)().Where(Function(r) Not Before.Contains(CInt(r("CertificadoId")))))
            ' A row is typed straight into the book, with file paths in Data and KeyData and
            ' Active set to 0. GetCertificadoActivo must still return a certificate. Tecleado
            ' keeps the id so the Finally block can delete it.
            Tecleado = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions.InsertinBook(LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_CertificadoBAL.BookName,
                New List(Of LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues) From {New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues("Data", "/home/csd/empresa.cer"),
                    New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues("KeyData", "/home/csd/empresa.key"), New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues("Active", 0)}, Nothing)
            Assert.NotNull(Certificados.GetCertificadoActivo(Now))
        Finally
            If Tecleado > 0 Then Certificados.Delete(New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_CertificadoInfo With {.Id = Tecleado})
            For Each Row As DataRow In Certificados.GetCertificadosTable().Rows
                If Not Before.Contains(CInt(Row("CertificadoId"))) Then Certificados.Delete(New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_CertificadoInfo With {.Id = CInt(Row("CertificadoId"))})
            Next
        End Try
    End Sub

    <Fact>
    Public Sub MultiCompanyConfigurationOpensFacturaksScreenAndSavesIt()
        ' The JSON file sits beside the test binaries. It is deleted before the screen opens and
        ' again at the end, so its contents come only from this test.
        Dim FileName As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MultiEConfig.json")
        LORVAVEX.PROCNASA.GLOBAL.CONFIG.Read()
        IO.File.Delete(FileName)
        Using Answers As New MessageAnswers(), Screen As Form = CancelaNETStart.OpenScreen("CFGA", "")
            Assert.Equal("xFEC140010", Screen.Name)
            Screen.Show()
            Application.DoEvents()
            ' Two entries typed and saved with the mouse, each entry's panel scrolled to its end to reach Guardar (the second keeps the first's scroll).
            Dim Part = Function(Name As String) Screen.GetType().GetProperty(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen)
            For Each Rfc As String In {"AAA010101AAA", "BBB010101BB1"}
                MouseClick(Part("SimpleButtonAgregarRubroConcepto"))
                Assert.False(Part("SplitContainerControl1").Collapsed)
                ' The first deserialized project's EbookDatabase is chosen as the company for the
                ' entry.
                Part("LookUpEditEmpresaAviso").EditValue = New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_Project().DeserializeProjects().First().EbookDatabase
                ' The editor's inner control is clicked first, so focus is in the field before the
                ' RFC is typed.
                MouseClick(Part("TextEditConfiguracionDatos").Controls(0))
                Part("TextEditConfiguracionDatos").Text = Rfc
                Dim Panel As ScrollableControl = Part("LayoutControlAviso")
                ' AutoScrollPosition is set with positive coordinates, even though reading it
                ' returns negatives. Asking for the full display height scrolls the panel to its
                ' end.
                Panel.AutoScrollPosition = New Drawing.Point(0, Panel.DisplayRectangle.Height)
                Application.DoEvents()
                Dim Guardar As Control = Part("SimpleButtonGuardarAviso")
                ' The point checked is 5 pixels inside Guardar, the same point MouseClick presses.
                Assert.True(Panel.ClientRectangle.Contains(Guardar.Left + 5, Guardar.Top + 5), "Guardar lies outside the panel's scrolled view")
                MouseClick(Guardar)
            Next
            CType(Screen.GetType().GetProperty("ReporteTemplatesBarButtonItem_EC1400010", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), DevExpress.XtraBars.BarItem).PerformClick()
            Application.DoEvents()
            ' Only one box may appear, and it confirms the save and the closing.
            Assert.Equal({"Se guardó la configuración correctamente, cerrando ventana."}, Answers.Texts)
        End Using
        Assert.Contains("BBB010101BB1", IO.File.ReadAllText(FileName))
        IO.File.Delete(FileName)
    End Sub

    ''' <summary>A left click of the mouse on the control, as the window system hands it on (focus and validation first).</summary>
    Private Shared Sub MouseClick(ByVal Target As Control)
        ' A left button down (&H201, with wParam 1 for the left button) then up (&H202), passed to
        ' Control.WndProc through reflection. The lParam &H50005 packs x=5 in its low word and y=5
        ' in its high word.
        For Each Msg As Integer In {&H201, &H202}
            GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Target, {Message.Create(Target.Handle, Msg, New IntPtr(If(Msg = &H201, 1, 0)), New IntPtr(&H50005))})
        Next
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub PendingCancellationsOpenTheListOfRequestsToAnswer()
        ' PCAN 1 must open the invoice list in pending mode 1. The ValidaNet ribbon group is shown
        ' and the Facturak group hidden.
        Using Answers As New MessageAnswers(), Screen As Form = CancelaNETStart.OpenScreen("PCAN", "1")
            Dim List = Assert.IsType(Of LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Forms.InvoiceListForm)(Screen)
            Screen.Show()
            Application.DoEvents()
            Assert.Equal(1, List.TipoPendiente)
            Assert.True(RibbonGroup(Screen, "ValidaNetRibbonPageGroup").Visible)
            Assert.False(RibbonGroup(Screen, "FacturakRibbonPageGroup").Visible)
        End Using
    End Sub

    ''' <summary>
    ''' Reads a non-public ribbon group property by name. An unknown name makes GetValue throw.
    ''' </summary>
    Private Shared Function RibbonGroup(ByVal Screen As Form, ByVal Name As String) As DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Return CType(Screen.GetType().GetProperty(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), DevExpress.XtraBars.Ribbon.RibbonPageGroup)
    End Function

End Class
