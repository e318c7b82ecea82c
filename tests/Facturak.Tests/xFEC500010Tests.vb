Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports Org.BouncyCastle.Crypto
Imports Org.BouncyCastle.Crypto.Generators
Imports Org.BouncyCastle.Security
Imports Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions

''' <summary>The batch stamping of pending operations (xFEC500010).</summary>
Public Class xFEC500010Tests

    ''' <summary>A pending operation of the user's series is listed by its folio to be stamped, and stamping it without a valid certificate leaves it pending.</summary>
    <Fact>
    Public Sub PendingOperationIsListedAndStaysPendingWithoutCertificate()
        ' Starting and disposing the program at option 0 logs in and loads the configuration that
        ' the business classes below need for database access.
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Tipos As New CLS_TipoComprobanteBAL
        ' The default types must exist so that the Single lookup for FACTURAS finds exactly one;
        ' Single throws on none or several.
        Tipos.VerifyDefaultCFDTypes()
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie("PRE", Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS").Id)
        ' The operation is written straight into the series' book with IsGenerated 0, which marks
        ' it pending. InsertinBook returns the new folio, used below to find its row, and no
        ' detail lines are passed.
        Dim Folio As Integer = Functions.InsertinBook(Serie.BookId, New List(Of CLS_FieldValues) From {New CLS_FieldValues("RFC", "XAXX010101000"), New CLS_FieldValues("RazonSocial", "Público en general"),
                                                                                                  New CLS_FieldValues("IsGenerated", 0), New CLS_FieldValues("TOT_Importe", 100), New CLS_FieldValues("TotalaPagar", 116)}, Nothing)
        ' The screen lists operations of the user's series, so it is opened inside WithSerieOfUser
        ' for PRE.
        xFEC501010Tests.WithSerieOfUser("PRE",
            Sub()
                Using Screen As Form = FacturakStart.OpenScreen("xFEC500010"), Answers As New xFEC840011Tests.ScreenAnswers()
                    Screen.Show()
                    Dim Grid = CType(xFoliosTests.Part(Screen, "GridFacturas"), DevExpress.XtraGrid.GridControl)
                    ' Nothing may be reported while the screen loads; the joined texts become the
                    ' failure message.
                    Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
                    Dim Pending = CType(Grid.DataSource, DataView)
                    ' The list can hold pending operations from other tests, so the row is found
                    ' by series and folio. Its DataView index is then used as the grid row handle
                    ' and for the check-mark selection.
                    Dim Row As Integer = Pending.Cast(Of DataRowView)().ToList().FindIndex(Function(r) CStr(r("Serie")) = "PRE" AndAlso CInt(r("Folio")) = Folio)
                    Assert.True(Row >= 0)
                    Dim View = CType(Grid.MainView, DevExpress.XtraGrid.Views.Grid.GridView)
                    Assert.Equal("Público en general", View.GetRowCellValue(Row, "Receptor"))
                    Assert.Equal(Today, CDate(View.GetRowCellValue(Row, "Fecha")).Date)
                    ' The check-mark selection lives in a private field and is reached by
                    ' reflection. The rows marked in it are what the stamping button acts on.
                    Dim Selection = CType(Screen.GetType().GetField("mGridSelection", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                    Selection.SelectRow(Row, True)
                    CType(xFoliosTests.Part(Screen, "btnVistaPrevia"), DevExpress.XtraBars.BarItem).PerformClick()
                    Assert.Contains("No existen CERTIFICADOS", Answers.Texts.Single())
                    ' IsGenerated is still 0 in the header row, so the failed stamping left the
                    ' operation pending.
                    Assert.Equal(0, CInt(New CLS_BookDataset(Serie.BookId, "NUM_DOC = " & Folio).HeaderTable.Rows(0)("IsGenerated")))
                End Using
            End Sub)
    End Sub

    ''' <summary>The new-operation button, closed without a new operation, reloads the screen with each invoice type listed once.</summary>
    <Fact>
    Public Sub NewOperationReloadListsEachInvoiceTypeOnce()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Tipos As New CLS_TipoComprobanteBAL
        Tipos.VerifyDefaultCFDTypes()
        Using Screen As Form = FacturakStart.OpenScreen("xFEC500010"), Answers As New xFEC840011Tests.ScreenAnswers()
            Screen.Show()
            ' This opens the new-operation screen, and its closing reloads this screen. That
            ' reload must not add the invoice types to cbFacturables a second time.
            CType(xFoliosTests.Part(Screen, "BarButtonItem1"), DevExpress.XtraBars.BarItem).PerformClick()
            Dim Items = CType(xFoliosTests.Part(Screen, "cbFacturables"), DevExpress.XtraEditors.ComboBoxEdit).Properties.Items
            ' The comparison is ordered and complete, so a repeated, missing or reordered type
            ' fails it.
            Assert.Equal(Tipos.GetTiposComprobante().Select(Function(t) t.Descripcion), Items.Cast(Of Object)().Select(Function(i) CStr(i)))
        End Using
    End Sub

    ''' <summary>A test CSD, of the company's RFC unless another Subject is given: the certificate and its private key encrypted with the password, as the SAT hands them.</summary>
    Friend Shared Function NewCsd(ByVal Password As String, Optional ByVal Serial As String = "30001000000500003417", Optional ByVal Subject As String = "CN=ESCUELA KEMPER URGATE,O=EKU9003173C9", Optional ByVal Years As Integer = 1) As CLS_CertificadoInfo
        ' A fresh 2048-bit RSA pair is generated on each call. The certificate is signed with its
        ' own private key under a fixed issuer name.
        Dim Generator As New RsaKeyPairGenerator()
        Generator.Init(New KeyGenerationParameters(New SecureRandom(), 2048))
        Dim Pair As AsymmetricCipherKeyPair = Generator.GenerateKeyPair()
        Dim Builder As New Org.BouncyCastle.X509.X509V3CertificateGenerator()
        ' The serial number is the ASCII bytes of Serial read as a positive big-endian integer.
        ' WithStamping later finds the stored certificate by the same string in NumeroSerie.
        Builder.SetSerialNumber(New Org.BouncyCastle.Math.BigInteger(1, Text.Encoding.ASCII.GetBytes(Serial)))
        Builder.SetIssuerDN(New Org.BouncyCastle.Asn1.X509.X509Name("CN=AC de prueba"))
        Builder.SetSubjectDN(New Org.BouncyCastle.Asn1.X509.X509Name(Subject))
        ' Validity starts a day back, so the certificate is already valid when stamped whatever
        ' the clock's offset; it ends Years after now.
        Builder.SetNotBefore(Date.UtcNow.AddDays(-1))
        Builder.SetNotAfter(Date.UtcNow.AddYears(Years))
        Builder.SetPublicKey(Pair.Public)
        Dim Certificate = Builder.Generate(New Org.BouncyCastle.Crypto.Operators.Asn1SignatureFactory("SHA256WithRSA", Pair.Private))
        ' The private key is wrapped as encrypted PKCS#8 with SHA and three-key triple DES, a
        ' fixed eight-byte salt and 2048 iterations. Loading it therefore needs the same Password.
        Dim Key = Org.BouncyCastle.Pkcs.EncryptedPrivateKeyInfoFactory.CreateEncryptedPrivateKeyInfo(Org.BouncyCastle.Asn1.Pkcs.PkcsObjectIdentifiers.PbeWithShaAnd3KeyTripleDesCbc,
                                                                                                    Password.ToCharArray(), New Byte(7) {1, 2, 3, 4, 5, 6, 7, 8}, 2048, Pair.Private)
        ' Both parts are returned as DER bytes, with the password stored alongside so the key can
        ' be opened when the certificate is added.
        Return New CLS_CertificadoInfo With {.CetificateFileBytes = Certificate.GetEncoded(), .KeyFileBytes = Key.GetEncoded(), .Password = Password}
    End Function

    ''' <summary>A pending operation stamped with the company's active certificate is sealed, stamped by the PAC and recorded in the month's book, with the customer's use of CFDI, regime and postal code where the operation holds none; the operation is generated with the comprobante's UUID and folio, and the series' next folio advances.</summary>
    <Fact>
    Public Sub PendingOperationIsStampedWithTheActiveCertificate()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Tipos As New CLS_TipoComprobanteBAL
        Tipos.VerifyDefaultCFDTypes()
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie("TIM", Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS").Id)
        ' The customer is saved only when absent. Its regime, use of CFDI and postal code are what
        ' the stamped XML must show, because the operation sets none of them.
        If New CLS_ClienteBAL().GetClienteByRfc("MOFY900516NL1") Is Nothing Then Call New CLS_ClienteBAL().Save(New CLS_ClienteInfo With {.Rfc = "MOFY900516NL1", .RazonSocial = "YESICA MORA FUENTES", .RegimenFiscalReceptor = "612", .UsoCFDI = "G03", .CodigoPostal = "62000"})
        ' One detail line of 2 × 50 with IVA 16 gives 100 plus 16 tax, the 116 total asserted on
        ' the comprobante.
        Dim Folio As Integer = Functions.InsertinBook(Serie.BookId, New List(Of CLS_FieldValues) From {New CLS_FieldValues("RFC", "MOFY900516NL1"), New CLS_FieldValues("RazonSocial", "YESICA MORA FUENTES"),
                                                                                                  New CLS_FieldValues("IsGenerated", 0), New CLS_FieldValues("numIVA", 16),
                                                                                                  New CLS_FieldValues("FormadePago", "01"), New CLS_FieldValues("MetododePago", "PUE")},
                                                  New List(Of List(Of CLS_FieldValues)) From {New List(Of CLS_FieldValues) From {New CLS_FieldValues("Cantidad", 2), New CLS_FieldValues("ValorUnitario", 50),
                                                                                                                                 New CLS_FieldValues("Descripcion", "Servicio"), New CLS_FieldValues("IVA", 16)}})
        xFEC501010Tests.WithSerieOfUser("TIM",
            Sub()
                ' The series assignment and the stamping setup are both in place while the screen
                ' runs.
                WithStamping(Sub()
                    Using Screen As Form = FacturakStart.OpenScreen("xFEC500010"), Answers As New xFEC840011Tests.ScreenAnswers()
                        Screen.Show()
                        Dim Pending = CType(CType(xFoliosTests.Part(Screen, "GridFacturas"), DevExpress.XtraGrid.GridControl).DataSource, DataView)
                        Dim Selection = CType(Screen.GetType().GetField("mGridSelection", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                        Selection.SelectRow(Pending.Cast(Of DataRowView)().ToList().FindIndex(Function(r) CStr(r("Serie")) = "TIM" AndAlso CInt(r("Folio")) = Folio), True)
                        CType(xFoliosTests.Part(Screen, "btnVistaPrevia"), DevExpress.XtraBars.BarItem).PerformClick()
                        Assert.Equal("La transacción finalizó.", Answers.Texts.Single())
                        ' The grid is rebound after stamping, so its DataSource is read again; the
                        ' stamped folio must no longer appear as pending.
                        Pending = CType(CType(xFoliosTests.Part(Screen, "GridFacturas"), DevExpress.XtraGrid.GridControl).DataSource, DataView)
                        Assert.DoesNotContain(Pending.Cast(Of DataRowView)(), Function(r) CStr(r("Serie")) = "TIM" AndAlso CInt(r("Folio")) = Folio)
                    End Using
                    Dim Comprobante As CLS_ComprobanteInfo = New CLS_ComprobanteBAL().GetComprobante("TIM", Folio)
                    ' The comprobante's book is named eFact_Cfds followed by the current
                    ' four-digit year and two-digit month.
                    Assert.Equal(New CLS_Book().GetId("eFact_Cfds" & Today.ToString("yyyyMM")), Comprobante.ComprobanteBookId)
                    Assert.Contains("<tfd:TimbreFiscalDigital ", Comprobante.CFDXML)
                    Assert.Contains(String.Format("UUID=""{0}""", Comprobante.UUID), Comprobante.CFDXML)
                    Assert.Contains("DomicilioFiscalReceptor=""62000"" RegimenFiscalReceptor=""612"" UsoCFDI=""G03""", Comprobante.CFDXML)
                    ' The comprobante takes the series' NextFolio as read before stamping, not the
                    ' operation's folio. The series then moves on by one, as the last assertion
                    ' checks.
                    Assert.Equal(CStr(Serie.NextFolio), Comprobante.FolioNumber)
                    Assert.Equal(116D, CDec(Comprobante.Total))
                    Dim Operacion As CLS_OperacionInfo = New CLS_OperacionBAL().GetOperacion(Serie, Folio)
                    Assert.True(Operacion.IsGenerated)
                    Assert.Equal(Comprobante.UUID, Operacion.UUID)
                    Assert.Equal(Comprobante.FolioNumber, Operacion.FolioNumber)
                    Assert.Equal(Serie.NextFolio + 1, New CLS_SerieBAL().GetSerie(Serie.Id).NextFolio)
                End Sub)
            End Sub)
    End Sub

    ''' <summary>Runs Action with the company's data, the SW PAC login and an active certificate of its RFC, as the installation leaves them for stamping; the certificate is deleted afterwards.</summary>
    Friend Shared Sub WithStamping(ByVal Action As Action)
        Dim Compania As New DefaultBooks.CLS_CompaniaBAL()
        ' An existing company record is updated in place; otherwise a new one is saved.
        Dim Empresa = If(Compania.GetCompaniaInfo(), New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo())
        ' The RFC matches the O attribute of NewCsd's default subject, so the certificate belongs
        ' to the company.
        Empresa.Rfc = "EKU9003173C9" : Empresa.RazonSocial = "ESCUELA KEMPER URGATE" : Empresa.RegimenFiscal = "601" : Empresa.CodigoPostal = "42501"
        Compania.Save(Empresa)
        ' The PAC stand-in takes any login of the SW provider, saved as the PAC screen saves it.
        LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteNonQuery(String.Format("UPDATE dbENC{0} SET Username = 'demo', Password = 'demo' WHERE PacCode = 'SW'", New CLS_Book().GetId(CLS_ConfiguracionPacBAL.BookName)),
                                                                             LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString)
        Dim Certificates As New CLS_CertificadoBAL()
        ' AddCertificate returns the messages raised while adding; an empty result means it was
        ' accepted. The password given here is the one the key was encrypted with.
        Assert.Empty(xFEC790010Tests.AddCertificate(NewCsd("12345678a")))
        ' Single throws if a certificate with this serial is missing or present more than once,
        ' such as one left by a run that failed before its cleanup.
        Dim Certificate As Integer = CInt(Certificates.GetCertificadosTable().Select("NumeroSerie = '30001000000500003417'").Single()("CertificadoId"))
        ' Finally deletes the certificate even when Action fails, so the next run's lookup finds
        ' just one. The company data and the PAC login are left as set.
        Try
            Action()
        Finally
            ' Only the Id is filled in, which is all the delete is given to identify the
            ' certificate.
            Certificates.Delete(New CLS_CertificadoInfo With {.Id = Certificate})
        End Try
    End Sub

End Class
