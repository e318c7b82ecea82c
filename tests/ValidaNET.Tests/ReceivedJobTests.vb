Imports System.Configuration
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Clientes.ValroNor
Imports Org.BouncyCastle.Asn1.X509
Imports Org.BouncyCastle.Crypto
Imports Org.BouncyCastle.Crypto.Generators
Imports Org.BouncyCastle.Crypto.Operators
Imports Org.BouncyCastle.Security
Imports Org.BouncyCastle.X509

''' <summary>
''' ValidaNET's jobs on the received CFDs, the suppliers and the SAT's certificates, as its start runs them.
''' </summary>
Public Class ReceivedJobTests

    ''' <summary>
    ''' Each test class runs the install routine on its own, so these tests do not depend on
    ''' JobTests having run first.
    ''' </summary>
    Shared Sub New()
        LORVAVEX.PROCNASA.GLOBAL.CONFIG.Read()
        Call New LORVAVEX.MINETRA.Satelites.ValidaNET.BusinessLayer.AssemblyStructures.CLS_ChkValidaNet().ExecuteAssemblyBookStructure()
    End Sub

    <Fact>
    Public Sub CompanyDataOpensTheCompanyBook()
        Dim BookId As Integer
        ' The cast throws unless the window opened is the book window, whose BookId is then
        ' compared with the company book's id.
        Dim Seen = Run({"admin", "admin", "PerformMenuCompaniaClick"}, Sub(Window) BookId = CType(Window, LORVAVEX.MINETRA.WinForms.eBook.xEBC110014).BookId)
        Assert.StartsWith("xEBC110014|", Seen.Single())
        Assert.Equal(New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book().GetId("eFact_CompanyInfo"), BookId)
    End Sub

    <Fact>
    Public Sub ReceivedCfdXmlOpensInTheViewerByItsFolio()
        ' A random folio from 100000 to 999998 keeps the lookup by folio from matching documents
        ' left by earlier runs.
        Dim Folio As Integer = New Random().Next(100000, 999999)
        JobTests.NewReceived(Folio)
        ' The list must hold exactly the viewer window and nothing else.
        Assert.Equal({"xFEC750010|Visor de Comprobantes Fiscales Electrónicos"}, Run({"admin", "admin", "VerXMLFact", CStr(Folio)}))
    End Sub

    <Fact>
    Public Sub ConnectorListsTheReceivedCfdsWithTheSuppliersKey()
        Dim Id As Integer = JobTests.NewReceived()
        ' The supplier row has the same RFC as the emitter of the received CFD, which is what
        ' links the supplier's key to that CFD.
        Functions.InsertinBook("eSupplier", New List(Of CLS_FieldValues) From {New CLS_FieldValues("RFC", "EKU9003173C9"), New CLS_FieldValues("ClaveProveedor", "P-0042")}, Nothing)
        ' The query names the company (the company data that the user enters first).
        Dim Compania As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL()
        If Compania.GetCompaniaInfo() Is Nothing Then Compania.Save(New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo With {.Rfc = "URE180429TM6", .RazonSocial = "UNIVERSIDAD ROBOTICA ESPAÑOLA"})
        Dim Rows As DataTable = Nothing
        Run({"admin", "admin", "82"}, Sub(Window)
                                          ' Rows is set to an empty table before the query is
                                          ' clicked, so any further call of this callback, for
                                          ' this window or another, returns here.
                                          If Window.Name <> "xFEC820010" OrElse Rows IsNot Nothing Then Return
                                          Rows = New DataTable()
                                          ' The end date is tomorrow, so the document inserted
                                          ' today falls within the range.
                                          CType(Window.Controls.Find("DateEditTo", True).Single(), DevExpress.XtraEditors.DateEdit).DateTime = Today.AddDays(1)
                                          Window.Controls.OfType(Of DevExpress.XtraBars.Ribbon.RibbonControl)().Single().Items.Cast(Of DevExpress.XtraBars.BarItem)().Single(Function(i) i.Name = "BarButtonItemQuery").PerformClick()
                                          Rows = CType(CType(Window.Controls.Find("GridControlReceived", True).Single(), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
                                      End Sub)
        Assert.Contains(Rows.Rows.Cast(Of DataRow)(), Function(r) CStr(r("ClaveProveedor")) = "P-0042")
    End Sub

    <Fact>
    Public Sub AutomaticSuppliersImportRunsOnItsFolderWithoutAWindow()
        Dim Folder As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "ValidaNET.Tests", Guid.NewGuid().ToString("N"))
        System.IO.Directory.CreateDirectory(Folder)
        ' The file has a workbook's name but plain text inside, so the import has to reject it.
        System.IO.File.WriteAllText(System.IO.Path.Combine(Folder, "proveedores.xlsx"), "no es un libro de Excel")
        CLS_NHConfig_Info.SaveConfig(New CLS_NHConfig_Info.GeneralConfig With {.InputDirectory = Folder})
        Try
            ' An empty list means the job ran without opening any window.
            Assert.Empty(Run({"admin", "admin", "PerformSuppliersImport", "1"}))
        Finally
            ' The saved configuration file is deleted even when the assertion fails, so other
            ' tests do not read this input folder.
            System.IO.File.Delete(System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, CLS_NHConfig_Info.FileName))
        End Try
        ' The rejected file must have been moved into the Invalid subfolder of the input folder.
        Assert.True(System.IO.File.Exists(System.IO.Path.Combine(Folder, "Invalid", "proveedores.xlsx")))
    End Sub

    <Fact>
    Public Sub ReceivedPaymentsListTheDocumentsOfTheRecpagSeries()
        ' The user adds the payments series RECPAG in Facturak (whose start holds the general configuration), saved with its operations book eFact_SRECPAG09.
        If LORVAVEX.MINETRA.Satelites.Facturak.MOD_General.gGeneralConfig Is Nothing Then LORVAVEX.MINETRA.Satelites.Facturak.MOD_General.gGeneralConfig = LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_GeneralConfigBAL.LoadGeneralConfiguracion()
        ' Single throws unless exactly one document type is described as PAGOS.
        Dim Pagos = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_TipoComprobanteBAL().GetTiposComprobante().Single(Function(t) t.Descripcion = "PAGOS")
        Call New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_SerieBAL().Save(New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_SerieInfo With {.Serie = "RECPAG", .OperationType = Pagos.Id, .Active = True, .FirstFolio = 1, .LastFolio = 500, .NextFolio = 1}, True)
        ' The book id is read back through the series, so the inserts below go to the book that
        ' saving the series set up.
        Dim BookId As Integer = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_SerieBAL().GetSeriesBySerie("RECPAG").BookId
        Dim UUIDs = {Guid.NewGuid().ToString(), Guid.NewGuid().ToString()}
        For Each UUID As String In UUIDs
            ' Each row gets only a random UUID, which is enough for the lookup below.
            Functions.InsertinBook(BookId, New List(Of CLS_FieldValues) From {New CLS_FieldValues("UUID", UUID)}, Nothing)
        Next
        Run({"admin", "admin", "ShowPagosRecibidos"})
        ' The list form stays open after Run returns, so it is found among the open forms and
        ' disposed by Using.
        Using List As Form = Application.OpenForms.Cast(Of Form)().Single(Function(f) f.Name = "xEBC560013")
            Dim Rows = CType(CType(List.Controls.Find("SubsetGridControl", True).Single(), DevExpress.XtraGrid.GridControl).DataSource, DataTable).Rows.Cast(Of DataRow)()
            Assert.True(UUIDs.All(Function(u) Rows.Any(Function(r) CStr(r("UUID")) = u)))
        End Using
    End Sub

    <Fact>
    Public Sub ReceivedPaymentsOfTheMonthExportToAWorkbook()
        ' Unique operation numbers let the sheet check below pick out only this run's payments.
        Dim Operaciones = {Guid.NewGuid().ToString("N"), Guid.NewGuid().ToString("N")}
        For Each Operacion As String In Operaciones
            ' Each payment is dated now, so it falls in the month of today's date passed below.
            Call New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos.CLS_RecepcionPagosBAL().Save(New List(Of LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos.CLS_Pago) From {
                New LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos.CLS_Pago With {.RFC = "EKU9003173C9", .FechaPago = Now.ToString("yyyy-MM-ddTHH:mm:ss"), .FormaDePagoP = "03", .MonedaP = "MXN", .Monto = "116.00", .NumOperacion = Operacion}})
        Next
        Dim Workbook As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xls")
        ' The save dialog gets the workbook's name typed and accepted, as the user does.
        Dim SaveAs As Action(Of Form) = Sub(Box)
                                            ' Box is the window that Run hands over. Its private
                                            ' owner field is a FileDialog only for the save
                                            ' dialog; for any other window it is not, or the field
                                            ' is missing, and the lambda returns.
                                            Dim Dialog = TryCast(Box.GetType().GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(Box), FileDialog)
                                            If Dialog Is Nothing Then Return
                                            ' The private file name box and save button are
                                            ' reached by reflection, and the name is typed and the
                                            ' button clicked as a user would.
                                            CType(GetType(FileDialog).GetField("fileNameComboBox", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Dialog), ComboBox).Text = Workbook
                                            CType(GetType(FileDialog).GetField("openSaveButton", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Dialog), Button).PerformClick()
                                        End Sub
        Run({"admin", "admin", "ExportLinealRECPAG", Today.ToString("yyyy-MM-dd")}, SaveAs)
        ' Only the first table of the workbook is read.
        Dim Sheet = LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_Excel.GetExcelData(Workbook).Tables(0)
        ' Each operation number must appear in some cell of some row.
        Assert.True(Operaciones.All(Function(o) Sheet.Rows.Cast(Of DataRow)().Any(Function(r) r.ItemArray.Contains(o))))
        ' A month without payments shows its message and asks for no workbook.
        Assert.Equal(1, Run({"admin", "admin", "ExportLinealRECPAG", "2001-01-15"}, SaveAs).Count)
    End Sub

    <Fact>
    Public Sub ReceivedPaymentXmlIsWrittenToTheFolderChosen()
        Dim Recibido As Integer = JobTests.NewReceived()
        ' The payment is saved and then tied to its CFDI, as the payment capture does.
        Dim Pagos As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos.CLS_RecepcionPagosBAL()
        ' Save returns the payment's number, which is then linked to the received document
        ' together with that book's id.
        Dim Pago As Integer = Pagos.Save(New List(Of LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos.CLS_Pago) From {
            New LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos.CLS_Pago With {.RFC = "EKU9003173C9", .FechaPago = Now.ToString("yyyy-MM-ddTHH:mm:ss"), .Monto = "116.00"}})
        Pagos.UpdatePagoGen(Pago, Recibido, New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book().GetId("eFact_ReceivedCFD"), 0)
        ' The folder is only named here; the test creates nothing at that path.
        Dim Folder As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "ValidaNET.Tests", Guid.NewGuid().ToString("N"))
        ' Yes to the question, and the folder chosen in the folder dialog.
        Run({"admin", "admin", "ExportarXMLRECPAG", CStr(Pago)}, Sub(Box)
                                                                    Dim Owner = TryCast(Box.GetType().GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(Box), FolderBrowserDialog)
                                                                    ' Any window without a folder dialog as its owner
                                                                    ' gets Yes as its answer; the folder dialog gets the
                                                                    ' path instead.
                                                                    If Owner Is Nothing Then Box.DialogResult = DialogResult.Yes Else Owner.SelectedPath = Folder
                                                                End Sub)
        ' The UUID is read back from the received book's header table by document number.
        Dim Uuid As String = Query("select UUID from " & New LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer.CLS_MAESTRA().GetHeaderTableName("eFact_ReceivedCFD") & " where NUM_DOC = @Id", False, New Hashtable From {{"@Id", Recibido}}).Rows(0)(0).ToString()
        ' Single requires exactly one file in the folder, and that file must contain the CFDI's
        ' UUID.
        Assert.Contains(Uuid, System.IO.File.ReadAllText(System.IO.Directory.GetFiles(Folder).Single()))
    End Sub

    ''' <summary>A certificate in PEM with the serial number given (20 digits, as the SAT numbers them).</summary>
    Private Shared Function Pem(ByVal Serial As String) As String
        Dim Generator As New RsaKeyPairGenerator()
        ' A new 1024-bit RSA key is made on each call, and it signs its own certificate.
        Generator.Init(New KeyGenerationParameters(New SecureRandom(), 1024))
        Dim Pair = Generator.GenerateKeyPair()
        Dim Certificate As New X509V3CertificateGenerator()
        ' The serial number is built from the ASCII bytes of the digit string, read as a positive
        ' integer; for example "30" becomes the bytes 0x33 0x30. The serial therefore carries the
        ' digits themselves.
        Certificate.SetSerialNumber(New Org.BouncyCastle.Math.BigInteger(1, Text.Encoding.ASCII.GetBytes(Serial)))
        Certificate.SetIssuerDN(New X509Name("CN=SAT"))
        Certificate.SetSubjectDN(New X509Name("CN=SAT"))
        ' The certificate is valid from yesterday until a year from today, so it is current
        ' whenever the test runs.
        Certificate.SetNotBefore(Today.AddDays(-1))
        Certificate.SetNotAfter(Today.AddYears(1))
        Certificate.SetPublicKey(Pair.Public)
        ' The DER bytes are written as Base64 with line breaks between the PEM markers, ending in
        ' LF, so two results can be joined into one file.
        Return "-----BEGIN CERTIFICATE-----" & vbLf & Convert.ToBase64String(Certificate.Generate(New Asn1SignatureFactory("SHA256WITHRSA", Pair.Private)).GetEncoded(), Base64FormattingOptions.InsertLineBreaks) & vbLf & "-----END CERTIFICATE-----" & vbLf
    End Function

    <Fact>
    Public Sub SatCertificatesOfTheConfiguredAddressAreRegistered()
        ' Each serial is 4 + 8 + 8 = 20 digits; the final digits 1 and 2 keep the two serials
        ' apart.
        Dim Serials = {"3000" & New Random().Next(10000000, 99999999) & "00000001", "3000" & New Random().Next(10000000, 99999999) & "00000002"}
        Dim File As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".pem")
        System.IO.File.WriteAllText(File, Pem(Serials(0)) & Pem(Serials(1)))
        Dim Config = ConfigurationManager.OpenMappedExeConfiguration(New ExeConfigurationFileMap With {.ExeConfigFilename = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile}, ConfigurationUserLevel.None)
        Config.AppSettings.Settings.Remove("SatCertificatesUrl")
        ' Any existing SatCertificatesUrl is removed first, and the setting is pointed at the
        ' local file as a file URI.
        Config.AppSettings.Settings.Add("SatCertificatesUrl", New Uri(File).AbsoluteUri)
        Config.Save()
        ' The refresh makes this process reread appSettings from the file that was just saved.
        ConfigurationManager.RefreshSection("appSettings")
        Using Answers As New MessageAnswers()
            ' The start is called directly inside the Answers scope, so the messages shown are
            ' collected in its Texts.
            ValidaNETStart.Start(New ApplicationServices.StartupEventArgs(New ObjectModel.ReadOnlyCollection(Of String)({"admin", "admin", "PerformDownloadCertificates"})))
            Assert.Contains("Se registraron los certificados correctamente.", Answers.Texts)
        End Using
        ' Both serials must be stored in SATsellos as NoCertificado, keyed by their digit strings.
        Assert.Equal(2, Query("select NoCertificado from SATsellos where NoCertificado in (@Serial0, @Serial1)", False, New Hashtable From {{"@Serial0", Serials(0)}, {"@Serial1", Serials(1)}}).Rows.Count)
    End Sub

End Class
