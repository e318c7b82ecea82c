Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.ValidaNET.BusinessLayer.AssemblyStructures

''' <summary>
''' ValidaNET's jobs as its menu rows start them, on the books that its install routine creates.
''' </summary>
Public Class JobTests

    ''' <summary>
    ''' Runs once for the class, before its first test: it reads the global configuration and then
    ''' runs the install routine, so the menu rows and the books that every test here reads or
    ''' writes exist before any test runs.
    ''' </summary>
    Shared Sub New()
        LORVAVEX.PROCNASA.GLOBAL.CONFIG.Read()
        Call New CLS_ChkValidaNet().ExecuteAssemblyBookStructure()
    End Sub

    ''' <summary>A supplier's CFDI 4.0 of 116 pesos to the company, stamped at the PAC (and cancelled there by the supplier when Cancelled).</summary>
    Private Shared Function StampedCfdi(ByVal Folio As Integer, Optional ByVal Cancelled As Boolean = False) As String
        ' The supplier's certificate, key and password from Csd sign the CFDI and later its
        ' cancellation. The emitter RFC, the RFC given to Csd, the RFC passed to the cancellation
        ' and the EmisorRFC that NewReceived stores must all stay equal.
        Dim Proveedor As New Csd("EKU9003173C9")
        ' The amounts must agree with the single concept below and with the Total of 116 that
        ' NewReceived stores. The date is set five minutes back from now.
        Dim c As New CFDLib.Entities.Cfd33.Comprobante With {.Serie = "P", .Folio = CStr(Folio), .Fecha = Now.AddMinutes(-5), .FormaPago = "03", .SubTotal = 100D, .Total = 116D,
            .TipoDeComprobante = CFDLib.Entities.Cfd33.Enums.c_TipoDeComprobante.I, .MetodoPago = "PUE", .LugarExpedicion = "20000", .Exportacion = "01",
            .Emisor = New CFDLib.Entities.Cfd33.ComprobanteEmisor With {.Rfc = "EKU9003173C9", .Nombre = "ESCUELA KEMPER URGATE", .RegimenFiscal = "601"},
            .Receptor = New CFDLib.Entities.Cfd33.ComprobanteReceptor With {.Rfc = "URE180429TM6", .Nombre = "UNIVERSIDAD ROBOTICA ESPAÑOLA", .DomicilioFiscalReceptor = "86991", .RegimenFiscalReceptor = "601", .UsoCFDI = "G03"}}
        ' There is one concept, with Importe = Cantidad × ValorUnitario = 1 × 100 = 100, which
        ' equals the SubTotal above.
        c.Conceptos.Add(New CFDLib.Entities.Cfd33.ComprobanteConcepto With {.ClaveProdServ = "01010101", .Cantidad = 1, .ClaveUnidad = "E48", .Descripcion = "Servicio", .ValorUnitario = 100D, .Importe = 100D, .ObjetoImp = "01"})
        Dim Handler As New CFDLib.Bussines.FacturaHandler()
        ' GeneraCFDI signs the built comprobante with the supplier's certificate and key, and
        ' InvoiceOneTimbraCFDI sends the signed XML to the PAC. The stamped XML it returns is what
        ' this function gives back.
        Dim Xml As String = Handler.InvoiceOneTimbraCFDI(False, "demo", "demo", New CFDLib.CFD40().GeneraCFDI(c, Proveedor.Cer, Proveedor.Key, Csd.Password))
        ' The cancellation needs the UUID, which exists only after stamping, so it is read from
        ' the stamp of the returned XML. Only the status at the PAC changes; the returned XML is
        ' the stamped one either way.
        If Cancelled Then Handler.InvoiceOneCancelaCFDI(False, "demo", "demo", "EKU9003173C9", Handler.GetTimbreFiscalDigital(Xml).UUID, "02", Nothing, Proveedor.Key, Csd.Password)
        Return Xml
    End Function

    ''' <summary>A supplier's CFDI 4.0 of 116 pesos to the company, stamped at the PAC (cancelled there when Cancelled), in the received book; its document number.</summary>
    Friend Shared Function NewReceived(Optional ByVal Folio As Integer = 1, Optional ByVal Cancelled As Boolean = False) As Integer
        Dim Handler As New CFDLib.Bussines.FacturaHandler()
        ' The UUID stored in the book is read from this XML's stamp, so the book row and the PAC
        ' refer to the same CFDI.
        Dim Xml As String = StampedCfdi(Folio, Cancelled)
        ' The field values repeat what StampedCfdi built (RFCs, series P, folio, total 116), so a
        ' change there needs the same change here. InvoiceDate is now, formatted as yyyy-MM-dd
        ' HH:mm:ss.
        Return Functions.InsertinBook("eFact_ReceivedCFD", New List(Of CLS_FieldValues) From {
            New CLS_FieldValues("UUID", Handler.GetTimbreFiscalDigital(Xml).UUID), New CLS_FieldValues("EmisorRFC", "EKU9003173C9"), New CLS_FieldValues("ReceptorRfc", "URE180429TM6"),
            New CLS_FieldValues("FolioSeries", "P"), New CLS_FieldValues("FolioNumber", Folio), New CLS_FieldValues("Total", 116D),
            New CLS_FieldValues("InvoiceDate", Now.ToString("yyyy-MM-dd HH:mm:ss")), New CLS_FieldValues("CFDXML", Xml)}, Nothing)
    End Function

    ''' <summary>A folder holding two received CFDI 4.0 stamped at the PAC (a.xml, b.xml) and a broken file (c.xml).</summary>
    Private Shared Function FolderWithACfdi() As String
        ' A new GUID in "N" form (32 hex digits, no dashes) gives each call its own folder, so
        ' tests never see each other's files. Nothing here deletes the folder.
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "ValidaNET.Tests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        ' Folios 1 and 2 give two separately stamped CFDIs, each with its own UUID.
        IO.File.WriteAllText(IO.Path.Combine(Folder, "a.xml"), StampedCfdi(1))
        IO.File.WriteAllText(IO.Path.Combine(Folder, "b.xml"), StampedCfdi(2))
        ' This text stops inside the opening tag and never closes it, so it cannot be read as XML;
        ' the tests expect only a.xml and b.xml to end up imported.
        IO.File.WriteAllText(IO.Path.Combine(Folder, "c.xml"), "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/4"" Version=""4.0""")
        Return Folder
    End Function

    ''' <summary>Runs the command line with the import configuration (eFact_InterfaseBeta) changed by Change, then puts it back.</summary>
    Friend Shared Function RunWithImportConfig(ByVal Change As Action(Of LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Interfaces.CLS_InterfaseBetaConfigInfo), ByVal CommandLine As String(), Optional ByVal Inspect As Action(Of Form) = Nothing) As List(Of String)
        Dim BAL As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces.CLS_InterfaseBetaConfigBAL()
        ' The configuration is loaded twice: this copy is kept for the restore, and the second one
        ' is changed. If nothing is stored yet, a new configuration is changed instead.
        Dim Saved = BAL.LoadConfiguration()
        Dim Config = If(BAL.LoadConfiguration(), New LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Interfaces.CLS_InterfaseBetaConfigInfo())
        Change(Config)
        BAL.Save(Config)
        Try
            ' The command line runs with the changed configuration saved, so the job reads the
            ' folder, address or flags that Change set.
            Return Run(CommandLine, Inspect)
        Finally
            ' The restore runs even when Run throws, but only when a configuration was stored
            ' beforehand; otherwise the changed one stays saved.
            If Saved IsNot Nothing Then BAL.Save(Saved)
        End Try
    End Function

    ''' <summary>The messages that the SMTP stand-in filed for the address.</summary>
    Private Shared Function MailTo(ByVal Address As String) As List(Of String)
        Dim Root As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        ' The directory tree is walked upward from the test binaries until the folder holding
        ' Facturak.sln is found. If no such folder exists, Parent eventually becomes Nothing and
        ' the loop throws.
        Do Until IO.File.Exists(IO.Path.Combine(Root.FullName, "Facturak.sln"))
            Root = Root.Parent
        Loop
        ' Each .eml file in stubs/Services/state/mail is read whole, and only the messages with an
        ' "X-Recipient: " header for this address are kept. Tests pass a fresh GUID address, so
        ' the count covers only their own mail.
        Return IO.Directory.GetFiles(IO.Path.Combine(Root.FullName, "stubs", "Services", "state", "mail"), "*.eml").Select(Function(f) IO.File.ReadAllText(f)).Where(Function(m) m.Contains("X-Recipient: " & Address)).ToList()
    End Function

    <Fact>
    Public Sub InstallRoutineWritesTheMenuRowsOfTheCodesAndTheBooks()
        ' The PARAM01 values of every menu row for ValidaNET.exe are collected; the install
        ' routine must have written the two parameter strings below.
        Dim Rows = Query("select PARAM01 from dbdbfile01 where ARCHIVO01 = 'ValidaNET.exe'", True).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToList()
        Assert.Contains("&USR &PASS CEA", Rows)
        Assert.Contains("&USR &PASS DCV", Rows)
        Dim Book As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book()
        Assert.True(Book.ChkifBookExists("eFact_ReceivedCFD"))
        Assert.True(Book.ChkifBookExists("eSupplier"))
    End Sub

    <Fact>
    Public Sub ReceivedInvoicesListTheReceivedBook()
        Dim Id As Integer = NewReceived()
        Dim Listed As Integer = 0
        ' Run returns one entry per window it saw, in the form name|caption. The callback runs
        ' while the window is open, so the grid's rows are read there.
        Dim Seen = Run({"admin", "admin", "CEA"}, Sub(Window)
                                                      ' Find with True also searches nested controls, and
                                                      ' Single throws unless exactly one control has that
                                                      ' name.
                                                      Dim Grid = CType(Window.Controls.Find("GridControlReceived", True).Single(), DevExpress.XtraGrid.GridControl)
                                                      ' Filtering the grid's table on num_doc counts the
                                                      ' rows of the document just inserted; the result
                                                      ' should be exactly 1.
                                                      Listed = CType(Grid.DataSource, DataTable).Select("num_doc = " & Id).Length
                                                  End Sub)
        Assert.Equal("xFEC630014|Facturas Recibidas", Seen.Single())
        Assert.Equal(1, Listed)
    End Sub

    <Fact>
    Public Sub ValidationAgainstTheSatChecksTheIdsOfTheFourthArgument()
        Dim Id As Integer = NewReceived()
        ' The fourth argument is the document number returned by NewReceived, so only that
        ' document is validated.
        Dim Seen = Run({"admin", "admin", "PerformValidaContraSATClick", CStr(Id)})
        Assert.Contains(Seen, Function(s) s.EndsWith("|Proceso Concluido"))
        ' The row is read back from the book after the job ends, so the assertions see what the
        ' validation wrote.
        Dim Received As DataRow = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset("eFact_ReceivedCFD", "NUM_DOC = " & Id).HeaderTable.Rows(0)
        Assert.Equal("Vigente", Received("EstatusSAT"))
        Assert.False(IsDBNull(Received("FechaActualizacionSAT")))
    End Sub

    ''' <summary>A received CFDI that its supplier cancelled at the PAC is marked cancelled by the validation against the SAT.</summary>
    <Fact>
    Public Sub ValidationAgainstTheSatMarksAnInvoiceCancelledThereAsCancelled()
        ' Cancelled:=True cancels the CFDI at the PAC before it is stored, so the validation finds
        ' it cancelled and not current.
        Dim Id As Integer = NewReceived(Cancelled:=True)
        Run({"admin", "admin", "PerformValidaContraSATClick", CStr(Id)})
        Dim Received As DataRow = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset("eFact_ReceivedCFD", "NUM_DOC = " & Id).HeaderTable.Rows(0)
        ' All three fields must change together: the SAT status text and both cancellation flags.
        Assert.Equal("Cancelado", Received("EstatusSAT").ToString())
        Assert.True(CBool(Received("IsCancelled")))
        Assert.True(CBool(Received("IsCancelledSAT")))
    End Sub

    <Fact>
    Public Sub MailTemplatesAreSavedFromTheirScreen()
        ' The GUID makes the subject unique, so a count of 1 below can only come from this save.
        Dim Subject As String = "Recibidos " & Guid.NewGuid().ToString("N")
        Run({"admin", "admin", "PerformMenuCorreoTemplateClick"}, Sub(Window)
                                                                     Dim Grid = CType(Window.Controls.Find("GridControlTemplates", True).Single(), DevExpress.XtraGrid.GridControl)
                                                                     ' The list item is Object, so Subject is set through
                                                                     ' late binding on the first template in the grid.
                                                                     CType(Grid.DataSource, System.Collections.IList)(0).Subject = Subject
                                                                     ' The save is clicked inside the callback, while the
                                                                     ' window and its edited row still exist.
                                                                     Window.Controls.OfType(Of DevExpress.XtraBars.Ribbon.RibbonControl)().Single().Items.Cast(Of DevExpress.XtraBars.BarItem)().Single(Function(i) i.Name = "BarButtonItemSave").PerformClick()
                                                                 End Sub)
        ' The query needs the physical header table of the book, which is resolved from the book's
        ' name.
        Dim Table As String = New CLS_MAESTRA().GetHeaderTableName("eFact_EmailCfg")
        Assert.Equal(1, Query(String.Format("select num_doc from {0} where Subject = @Subject", Table), False, New Hashtable From {{"@Subject", Subject}}).Rows.Count)
    End Sub

    <Fact>
    Public Sub SuppliersOpenTheirBook()
        Dim Seen = Run({"admin", "admin", "BBA"})
        ' Only the window name is checked; the caption after the bar is not.
        Assert.StartsWith("xEBC110014|", Seen.Single())
    End Sub

    <Fact>
    Public Sub CfdImportOfAFolderValidatesItsFilesAgainstTheSat()
        Dim Folder As String = FolderWithACfdi()
        Dim Files As DataTable = Nothing
        ' ImportPath points the import at the fresh folder, and AutoStart lets the job run without
        ' user input.
        Dim Seen = RunWithImportConfig(Sub(c)
                                           c.ImportPath = Folder
                                           c.AutoStart = True
                                       End Sub, {"admin", "admin", "PerformReceiveCFDsClick", "1", Folder},
                                       Sub(Window) If Window.Name = "xFEC610014" Then Files = CType(CType(Window.Controls.Find("XtraImportCFDGrid1", True).Single(), LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.XtraImportCFDGrid).ValidatedFilesGridControl.DataSource, DataTable).Copy())
        Assert.Equal("xFEC610014|Importación de CFDs", Seen.First())
        Dim Received As New LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.CLS_ReceivedComprobanteDAO()
        ' A file counts only if its UUID is now found in the received CFDs. c.xml has no readable
        ' UUID and drops out, and the names are sorted so the comparison does not depend on grid
        ' order.
        Assert.Equal({"a.xml", "b.xml"}, Files.Rows.Cast(Of DataRow)().Where(Function(r) Received.GetComprobante(r("UUID").ToString()) IsNot Nothing).Select(Function(r) r("FileName").ToString()).OrderBy(Function(f) f).ToArray())
    End Sub

    <Fact>
    Public Sub PendingCfdsOfTheImportFolderAreMailedToTheResultsAddress()
        Dim Address As String = Guid.NewGuid().ToString("N") & "@example.com"
        Dim Folder As String = FolderWithACfdi()
        ' The Change action sets the pending folder and the results address; the command line
        ' needs no further arguments.
        RunWithImportConfig(Sub(c)
                                c.ImportPath = Folder
                                c.EmailForResults = Address
                            End Sub, {"admin", "admin", "PerformNotifyPendingCFD"})
        ' Single requires exactly one message for the whole folder, not one per file.
        Assert.Single(MailTo(Address))
    End Sub

    <Fact>
    Public Sub ReceivedReportOfTheDayIsMailedToTheResultsAddress()
        Dim Address As String = Guid.NewGuid().ToString("N") & "@example.com"
        NewReceived()
        ' Only the results address is changed; the two "0" arguments go to the job as they stand.
        RunWithImportConfig(Sub(c) c.EmailForResults = Address, {"admin", "admin", "PerformSendReceivedReports", "0", "0"})
        Assert.Contains(MailTo(Address), Function(m) m.Contains("Comprobantes recibidos del"))
    End Sub

    <Fact>
    Public Sub MainFormButtonsRunTheRoutinesOfTheirHandlers()
        Dim Seen As New List(Of String)
        ' MainForm is created directly, without a command line; Using disposes it after the
        ' clicks.
        Using Main As New MainForm()
            Dim Items = Main.Controls.OfType(Of DevExpress.XtraBars.Ribbon.RibbonControl)().Single().Items.Cast(Of DevExpress.XtraBars.BarItem)()
            For Each Name As String In {"SuppliersBarButtonItem", "ConfigReglasImpresionBButtonItm", "FacturasRecibidas2BButtonItm", "FormatosImpresionBButtonItm"}
                ' Each click runs inside Run, and its entries are appended in click order, so this
                ' order of names must match the expected list below.
                Seen.AddRange(Run(Sub() Items.Single(Function(i) i.Name = Name).PerformClick()))
            Next
        End Using
        Assert.Equal({"xEBC110014|Proveedores", "xFEC710010|Reglas de Impresión", "xFEC630013|Facturas Recibidas", "eBook General|Reporte de facturas"}, Seen)
    End Sub

    <Fact>
    Public Sub PrintFormatsListTheSavedPrintTemplates()
        ' The GUID name keeps the filter below from matching templates saved by earlier runs. Its
        ' hex digits cannot contain a quote, which keeps the filter string valid.
        Dim Name As String = "Formato " & Guid.NewGuid().ToString("N")
        Call New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_PrintTemplateBAL().Save(New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.CLS_PrintTemplateInfo With {.Descripcion = Name, .ReportName = Name, .ReportType = "Factura"})
        Dim Listed As Integer = 0
        Run({"admin", "admin", "FI"}, Sub(Window)
                                          Dim Grid = CType(Window.Controls.Find("GridControl1", True).Single(), DevExpress.XtraGrid.GridControl)
                                          ' The grid here is bound to a DataView, so its
                                          ' underlying table is filtered.
                                          Listed = CType(Grid.DataSource, DataView).Table.Select(String.Format("ReportName = '{0}'", Name)).Length
                                      End Sub)
        Assert.Equal(1, Listed)
    End Sub

    ''' <summary>
    ''' The import with acknowledgements (xFEC610013) opens for received CFDs: Recargar cambios lists the import folder, Guardar validates it
    ''' against the SAT, Acuse Factura imports the valid CFDIs into the received book and Acuse Recepción mails their supplier, once for both.
    ''' </summary>
    <Fact>
    Public Sub ImportWithAcknowledgementsMailsTheSupplierOfTheReceivedCfdsOnce()
        Dim Folder As String = FolderWithACfdi()
        ' The UUIDs are read from the files before the job starts, while the files are still in
        ' the folder.
        Dim UUIDs = {"a.xml", "b.xml"}.Select(Function(f) New CFDLib.Bussines.FacturaHandler().GetTimbreFiscalDigital(IO.File.ReadAllText(IO.Path.Combine(Folder, f))).UUID).ToArray()
        Dim Address As String = Guid.NewGuid().ToString("N") & "@example.com"
        Dim Suppliers As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_SupplierBAL()
        ' An existing supplier with this RFC is reused when there is one; otherwise a new one is
        ' built. Either way it gets the test's unique address, so MailTo finds only this run's
        ' mail.
        Dim Supplier = If(Suppliers.GetEntityObjectByRfc("EKU9003173C9"), New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_SupplierInfo With {.RFC = "EKU9003173C9", .RazonSocial = "ESCUELA KEMPER URGATE"})
        Supplier.Email = Address
        Suppliers.Save(Supplier)
        Dim Templates As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_EmailTemplate()
        ' The template is created only when missing, so one that already exists is left as it is.
        If Templates.GetEmailTemplate("SUBMSGEXITO") Is Nothing Then Templates.Save(New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_EmailTemplateInfo With {.Name = "SUBMSGEXITO", .Subject = "Resultado de sus comprobantes", .Body = "<!--MODREP-->"})
        Dim Compania As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL()
        ' Company data is saved only when none exists yet; the RFC matches the receiver of the
        ' stamped CFDIs.
        If Compania.GetCompaniaInfo() Is Nothing Then Compania.Save(New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo With {.Rfc = "URE180429TM6", .RazonSocial = "UNIVERSIDAD ROBOTICA ESPAÑOLA"})
        Dim Import As Form = Nothing
        ' Application.Idle fires each time the message loop empties. Once the form has been found,
        ' the first check returns at once, so the clicks below run only once.
        Dim Drive As EventHandler = Sub(sender, e)
                                        If Import IsNot Nothing Then Return
                                        ' The handler waits until the import form is open and
                                        ' visible before acting.
                                        Import = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Name = "xFEC610013" AndAlso f.Visible)
                                        If Import Is Nothing Then Return
                                        With LORVAVEX.MINETRA.Satelites.Facturak.MOD_General.gGeneralConfig
                                            ' The folders and the web-service validation flag are
                                            ' set on the shared general configuration after the
                                            ' form is open but before any click.
                                            .ImportInputDirectory = Folder : .ImportedDirectory = IO.Path.Combine(Folder, "Importados") : .ValidateXMLforWebService = False
                                        End With
                                        For Each Name As String In {"SimpleButton1", "BarButtonItemImport", "BarButtonItemAcuse", "BarButtonItemAcknowledgment"}
                                            ' The controls are reached through non-public instance
                                            ' properties, which is how VB exposes WithEvents
                                            ' members. PerformClick is called late-bound because
                                            ' the buttons and bar items have different types. The
                                            ' clicks run in list order.
                                            CallByName(Import.GetType().GetProperty(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Import), "PerformClick", CallType.Method)
                                        Next
                                        ' Closing the form after the last click lets the start
                                        ' below return.
                                        Import.Close()
                                    End Sub
        ' The handler is attached before the start so that it is in place when the form appears;
        ' Finally removes it so later tests do not drive forms.
        AddHandler Application.Idle, Drive
        Try
            Using Answers As New MessageAnswers()
                ValidaNETStart.Start(New ApplicationServices.StartupEventArgs(New ObjectModel.ReadOnlyCollection(Of String)({"admin", "admin", "xFEC610013"})))
            End Using
        Finally
            RemoveHandler Application.Idle, Drive
        End Try
        Dim Received As New LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.CLS_ReceivedComprobanteDAO()
        ' Every UUID read from the files must now be in the received CFDs.
        Assert.All(UUIDs, Sub(u) Assert.NotNull(Received.GetComprobante(u)))
        ' Exactly one message must reach the supplier, and it must list both files.
        Dim Mail As String = Assert.Single(MailTo(Address))
        Assert.Contains("<td>a.xml</td>", Mail)
        Assert.Contains("<td>b.xml</td>", Mail)
    End Sub

End Class
