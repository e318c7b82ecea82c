Imports System.Reflection
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The series/folio screens (Controls.xFolios, AgregarSerie_Folios in xFEC270010, xFEC240210) on the database stand-in.</summary>
Public Class xFoliosTests

    Private Shared Sub SignIn()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
    End Sub

    ''' <summary>A folio file of the licence server for the given series.</summary>
    Private Shared Function FolioFile(ByVal Serie As String) As String
        Dim Path As String = IO.Path.Combine(IO.Path.GetTempPath(), Serie & ".lic")
        IO.File.WriteAllText(Path, String.Format("<FoliosCfds><Datos><Rfc>AAA010101AAA</Rfc><Serie>{0}</Serie><NoAprobacion>77</NoAprobacion>" &
                                                 "<AnoAprobacion>2026</AnoAprobacion><FolioInicial>1</FolioInicial><Fecha/><FolioFinal>100</FolioFinal>" &
                                                 "<Llave>ABCD-1234</Llave></Datos></FoliosCfds>", Serie))
        Return Path
    End Function

    ''' <summary>The series control lists each series of the book with its folio range as its detail.</summary>
    <Fact>
    Public Sub SeriesControlListsEachSeriesWithItsFolioRange()
        SignIn()
        Call New CLS_SerieBAL().Save(New CLS_SerieInfo With {.Serie = "FOLT", .Active = True, .ApprovalNumber = 12, .ApprovalYear = 2026, .FirstFolio = 1, .LastFolio = 50, .NextFolio = 1}, False)
        Using Folios As New Controls.xFolios, Answers As New Answers
            Folios.InitData()
            ' The series' column drawn through the comprobante types raises no error message.
            Part(Folios, "GridView2").GetRowCellDisplayText(0, "FolioInicio")
            Application.DoEvents()
            Assert.Empty(Answers.Texts)
            Dim Row As DataRow = CType(Part(Folios, "GridControl1").DataSource, DataTable).Select("Serie = 'FOLT'").Single()
            Dim Detail As DataRow = Row.GetChildRows("FoliosDetalle").Single()
            Assert.Equal(50L, CLng(Detail("FolioFinal")))
            Assert.Equal(12, CInt(Detail("NumeroAprobacion")))
        End Using
    End Sub

    ''' <summary>A series read from a folio file is not added while the licence server refuses its key, and the refusal is reported.</summary>
    <Fact>
    Public Sub SeriesFromAFolioFileIsNotAddedWhileTheLicenceServerRefusesItsKey()
        Call New CLS_TipoComprobanteBAL().VerifyDefaultCFDTypes()
        Using Screen As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:Controls.xFEC270010"}), Answers As New Answers
            Screen.Show()
            ' The types' list starts on type 1 and the series' summary names it.
            Dim Tipo As String = New CLS_TipoComprobanteBAL().GetTiposComprobante().Single(Function(t) t.Id = 1).Descripcion
            Assert.Contains("Tipo de Comprobante: " & Tipo, CStr(Part(Part(Screen, "AgregarSerieFolios"), "MemoEdit1").Text))
            Part(Part(Screen, "AgregarSerieFolios"), "ButtonEdit1").Text = FolioFile("LICT")
            Assert.Contains(Answers.Texts, Function(t) t.Contains("Licencia no válida: el servicio rechaza la solicitud IsValidSerialKey"))
            Assert.Equal("LICT", CType(Part(Screen, "AgregarSerieFolios"), Controls.AgregarSerie_Folios).SerieInfo.Serie)
            Part(Screen, "GuardarSimpleButton").PerformClick()
            Application.DoEvents()
            Assert.Contains("Seleccione un archivo de folios válido.", Answers.Texts)
        End Using
        Assert.Null(New CLS_SerieBAL().GetSeriesBySerie("LICT"))
    End Sub

    ''' <summary>The folio request, the SAT download and the SAT folio check each ask the licence server, and its refusal is their answer.</summary>
    <Fact>
    Public Sub FolioRequestsAndChecksAnswerTheLicenceServersRefusal()
        SignIn()
        Dim Series As New CLS_SerieBAL
        Dim Serie As New CLS_SerieInfo With {.Rfc = "AAA010101AAA", .Serie = "LICT", .SerialKey = "ABCD-1234", .FirstFolio = 1, .LastFolio = 100}
        Assert.Contains("solicitud SendFoliosRequest", Assert.ThrowsAny(Of Exception)(Function() Series.SendFoliosRequest(Serie)).Message)
        Assert.Contains("solicitud DownloadFoliosFromSAT", Assert.ThrowsAny(Of Exception)(Function() Series.DownloadFoliosFromSAT()).Message)
        Assert.Contains("solicitud FoliosAreValidForSAT", Series.FoliosAreValidForSAT(Serie.Rfc, 77, 2026, Serie.Serie, Serie.FirstFolio))
    End Sub

    ''' <summary>The folio request wizard shows what it asks for and stays short of its result while the licence server refuses the request.</summary>
    <Fact>
    Public Sub FolioRequestStaysShortOfItsResultWhileTheLicenceServerRefusesIt()
        SignIn()
        ' The company's data, as the user types them in the company's screen: the wizard asks folios for its RFC.
        Dim Companies As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL()
        Companies.Save(If(Companies.GetCompaniaInfo(), New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo With {.Rfc = "EKU9003173C9", .RazonSocial = "ESCUELA KEMPER URGATE"}))
        Using Wizard As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC240110"}), Answers As New Answers
            Wizard.Show()
            Part(Wizard, "txtLastFolio").EditValue = "77"
            Part(Wizard, "txtFolioFinal").EditValue = "2026"
            Part(Wizard, "txtFirstFolio").EditValue = "1"
            Part(Wizard, "txtApprovalYear").EditValue = "100"
            Dim Pages = Part(Wizard, "xtrwzrdrqst")
            Pages.SelectedPage = Part(Wizard, "wzrdbr1")
            Assert.Contains("Folio Final: 100", CStr(Part(Wizard, "LblFoliosDisp").Text))
            Pages.SelectedPage = Part(Wizard, "cmplctnwzrdPideInfoPrev")
            Application.DoEvents()
            Assert.Same(Part(Wizard, "cmplctnwzrdPideInfoPrev"), Pages.SelectedPage)
        End Using
    End Sub

    ''' <summary>A folio request whose approval number and year are left empty is not sent: the wizard says data are missing and goes back.</summary>
    <Fact>
    Public Sub FolioRequestWithoutApprovalNumberAndYearIsNotSent()
        SignIn()
        Dim Companies As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL()
        Companies.Save(If(Companies.GetCompaniaInfo(), New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo With {.Rfc = "EKU9003173C9", .RazonSocial = "ESCUELA KEMPER URGATE"}))
        Using Wizard As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC240110"}), Answers As New Answers
            Wizard.Show()
            Part(Wizard, "txtFirstFolio").EditValue = "1"
            Part(Wizard, "txtApprovalYear").EditValue = "100"
            Dim Pages = Part(Wizard, "xtrwzrdrqst")
            Pages.SelectedPage = Part(Wizard, "wzrdbr1")
            Pages.SelectedPage = Part(Wizard, "cmplctnwzrdPideInfoPrev")
            Application.DoEvents()
            Assert.Contains("Hay datos faltantes, no se solicitarán folios nuevamente.", Answers.Texts)
            Assert.Same(Part(Wizard, "wzrdpgPideCertificado"), Pages.SelectedPage)
        End Using
    End Sub

    ''' <summary>A designer field of a screen (its fields are Friend).</summary>
    Friend Shared Function Part(ByVal Owner As Object, ByVal Name As String) As Object
        Return Owner.GetType().GetProperty(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(Owner)
    End Function

    ''' <summary>Answers each message box shown while it lives, keeping its text.</summary>
    Friend NotInheritable Class Answers
        Implements IDisposable

        Public ReadOnly Texts As New List(Of String)
        Private WithEvents Ticker As New Timer With {.Interval = 100, .Enabled = True}

        Private Sub Ticker_Tick(sender As Object, e As EventArgs) Handles Ticker.Tick
            For Each Box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType().Name = "MessageBoxForm").ToList()
                Texts.Add(CStr(Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box)))
                Box.DialogResult = DialogResult.Yes
                Box.Close()
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Ticker.Dispose()
        End Sub
    End Class

End Class
