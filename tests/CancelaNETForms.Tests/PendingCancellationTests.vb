Imports System.IO
Imports System.Reflection
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityLayer

''' <summary>
''' Pending cancellations (PCAN 1): the requests that the list hands on are answered in CancellationResponseForm with
''' their reason; each request takes its answer and its supplier gets the mail (SMTP stand-in).
''' </summary>
Public Class PendingCancellationTests
    Implements IDisposable

    ''' <summary>
    ''' The company RFC saved by the constructor and used as receiver of every supplier request
    ''' here.
    ''' </summary>
    Private Const Empresa As String = "URE180429TM6"
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "CancelaNETPending" & Guid.NewGuid().ToString("N"))
    Private ReadOnly PreviousFolder As String = Environment.CurrentDirectory

    Public Sub New()
        [GLOBAL].CONFIG.Read()
        SqlHelper.ExecuteNonQuery("DELETE FROM dbRibbonConfiguration WHERE ProgramCode = 'CancelaNet'", [GLOBAL].CONFIG.EstuderConnectionString)
        SqlHelper.ExecuteNonQuery("DELETE FROM dbdbfile01 WHERE ProgramCode = 'CancelaNet'", [GLOBAL].CONFIG.EstuderConnectionString)
        Call New LORVAVEX.MINETRA.Satelites.CancelaNET.BusinessLayer.CLS_Cancelacion_CHK().ExecuteAssemblyBookStructure()
        Dim Compania As New CLS_CompaniaBAL()
        Dim Info = If(Compania.GetCompaniaInfo(), New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo())
        Info.Rfc = Empresa
        Info.RazonSocial = "UNIVERSIDAD ROBOTICA ESPAÑOLA"
        Compania.Save(Info)
        ' The mail stand-in takes any login; the notices ask for one.
        SqlHelper.ExecuteNonQuery("UPDATE dbConfiguracion SET SmtpPass = 'demo'", [GLOBAL].CONFIG.EstuderConnectionString)
        Directory.CreateDirectory(Folder)
        Environment.CurrentDirectory = Folder
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = PreviousFolder
        Directory.Delete(Folder, True)
    End Sub

    <Theory>
    <InlineData(True, CLS_ComprobanteInfo.eEstatusCancelacion.AceptacionCancelacion)>
    <InlineData(False, CLS_ComprobanteInfo.eEstatusCancelacion.RechazoCancelacion)>
    Public Sub AnsweredRequestsTakeTheirAnswerAndTheSupplierIsMailed(ByVal Aceptar As Boolean, ByVal Estatus As CLS_ComprobanteInfo.eEstatusCancelacion)
        ' A random upper-case UUID. The request is saved straight into the request table, so no
        ' PAC call is involved.
        Dim UUID As String = Guid.NewGuid().ToString().ToUpper()
        Dim Proveedor As String = "proveedor" & Guid.NewGuid().ToString("N") & "@example.com"
        Dim Solicitudes As New CLS_FacturasCancelacion_BAL()
        ' A Proveedor request still EnProceso, which is what the response screen loads and
        ' answers.
        Solicitudes.Save(New CLS_FacturasCancelacion_Info With {.Tipo = CLS_FacturasCancelacion_Info.eTipoCancelacion.Proveedor, .RFCEmisor = "EKU9003173C9", .RFCReceptor = Empresa,
                         .UUID = UUID, .FechaEmision = Today, .FechaSolicitud = Now, .Total = 2000, .EstatusCancelacion = CLS_ComprobanteInfo.eEstatusCancelacion.EnProceso})

        ' Start signs in with the user and password and opens PCAN 1, the list form. ResponseForm
        ' then builds the answer screen for the one UUID, accepting or rejecting according to
        ' Aceptar.
        Using Answers As New MessageAnswers(), Pending = CType(CancelaNETStart.Start({"admin", "admin", "PCAN", "1"}), LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Forms.InvoiceListForm),
              Screen As Form = Pending.ResponseForm(New List(Of String) From {UUID}, Aceptar)
            Screen.Show()
            Dim Table As DataTable = CType(Screen, CancellationResponseForm).dtSolicitudes
            ' Waits up to 60 seconds for the screen to load its single request and set
            ' bEnableEvents, so the values typed next go through its handlers.
            WaitFor(Function() Table.Rows.Count = 1 AndAlso CBool(Member(Screen, "bEnableEvents")))
            Member(Screen, "MotivoTextBox").Text = "Servicio no prestado"
            Member(Screen, "CorreosProveedoresTextEdit").Text = Proveedor
            ' Aplicar runs before Aceptar: the reason and supplier address are applied first, then
            ' the answers are sent.
            Member(Screen, "AplicarSimpleButton").PerformClick()
            Member(Screen, "AceptarBarButtonItem").PerformClick()
            WaitFor(Function() Screen.IsDisposed OrElse Not Screen.Visible)
            ' On failure the message lists every box text and each request row's Mensaje column.
            Assert.True(Answers.Texts.Contains("Proceso Finalizado Correctamente"), String.Join(" | ", Answers.Texts) & " :: " & String.Join(" | ", Table.Rows.Cast(Of DataRow).Select(Function(r) r("Mensaje").ToString())))
        End Using

        ' The theory pairs True with AceptacionCancelacion and False with RechazoCancelacion.
        Assert.Equal(Estatus, Solicitudes.GetCancelacionInfo(UUID).EstatusCancelacion)
        ' A mail file addressed to this run's random supplier address must exist. Older files in
        ' the folder cannot match it.
        Assert.Contains(MailFolder().GetFiles("*.eml"), Function(f) File.ReadAllText(f.FullName).Contains("X-Recipient: " & Proveedor))
    End Sub

    ''' <summary>
    ''' A supplier's invoice to the company, imported as a received CFD, whose cancellation the supplier asks at the PAC: the monitor's
    ''' cycle records the request with the CFD's operation, PCAN 1 lists it, and its Aceptar or Rechazar answers it at the PAC (in production).
    ''' </summary>
    <Theory>
    <InlineData("AceptarCancelacionVNBarButtonItem", "Cancelado")>
    <InlineData("RechazarCancelacionVNBarButtonItem", "Vigente")>
    Public Sub MonitoredSupplierRequestIsListedAndAnsweredAtThePac(ByVal Boton As String, ByVal Estado As String)
        Dim Propia As New Csd(Empresa)
        ' Antes keeps the certificate ids that existed beforehand. The Finally block removes only
        ' those added here.
        Dim Antes As Integer() = New CLS_CertificadoBAL().GetCertificadosTable().Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("CertificadoId"))).ToArray()
        Call New CLS_CertificadoBAL().Save(New CLS_CertificadoInfo With {.CetificateFileBytes = Propia.Cer, .KeyFileBytes = Propia.Key, .Password = Csd.Password})
        ' The PAC login for code SW is set in the configuration book named by
        ' CLS_ConfiguracionPacBAL.BookName.
        SqlHelper.ExecuteNonQuery(String.Format("UPDATE dbENC{0} SET Username = 'demo', Password = 'demo' WHERE PacCode = 'SW'",
                                                New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book().GetId(CLS_ConfiguracionPacBAL.BookName)), [GLOBAL].CONFIG.SystemConnectionString)
        Dim General = CLS_GeneralConfigBAL.LoadGeneralConfiguracion()
        ' The production flag is saved in the shared general configuration. The Finally block sets
        ' it back to False, or later tests would inherit it.
        General.CFDIEnProduccion = True
        Call New CLS_GeneralConfigBAL().Save(General)
        Try
            Dim Proveedor As New Csd("EKU9003173C9")
            Dim c As New CFDLib.Entities.Cfd33.Comprobante With {.Serie = "P", .Folio = "7", .Fecha = Now.AddMinutes(-5), .FormaPago = "03", .SubTotal = 2000D, .Total = 2000D,
                .TipoDeComprobante = CFDLib.Entities.Cfd33.Enums.c_TipoDeComprobante.I, .MetodoPago = "PUE", .LugarExpedicion = "20000", .Exportacion = "01",
                .Emisor = New CFDLib.Entities.Cfd33.ComprobanteEmisor With {.Rfc = "EKU9003173C9", .Nombre = "ESCUELA KEMPER URGATE", .RegimenFiscal = "601"},
                .Receptor = New CFDLib.Entities.Cfd33.ComprobanteReceptor With {.Rfc = Empresa, .Nombre = "UNIVERSIDAD ROBOTICA ESPAÑOLA", .DomicilioFiscalReceptor = "86991", .RegimenFiscalReceptor = "601", .UsoCFDI = "G03"}}
            c.Conceptos.Add(New CFDLib.Entities.Cfd33.ComprobanteConcepto With {.ClaveProdServ = "01010101", .Cantidad = 1, .ClaveUnidad = "E48", .Descripcion = "Servicio", .ValorUnitario = 2000D, .Importe = 2000D, .ObjetoImp = "01"})
            Dim Handler As New CFDLib.Bussines.FacturaHandler()
            ' Every handler call in this test passes True, matching CFDIEnProduccion.
            Dim Xml As String = Handler.InvoiceOneTimbraCFDI(True, "demo", "demo", New CFDLib.CFD40().GeneraCFDI(c, Proveedor.Cer, Proveedor.Key, Csd.Password))
            Dim UUID As String = Handler.GetTimbreFiscalDigital(Xml).UUID
            ' The stamped XML is written to a Recibidos folder and imported as a received CFD.
            ' Exactly one file must be imported.
            Dim Recibidos As String = Directory.CreateDirectory(Path.Combine(Folder, "Recibidos")).FullName
            File.WriteAllText(Path.Combine(Recibidos, "p7.xml"), Xml)
            Dim Import As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces.CLS_ImportCFDBAL(CLS_ComprobanteInfo.eCFDDirection.Recibido, Recibidos)
            Import.LoadFilesFromDirectory(Recibidos)
            Import.ValidateSATRequirements()
            Assert.Equal(1, Import.ImportCFDs())
            ' The supplier cancels at the PAC after the import. The cycle, with only the supplier
            ' search on, must then record the request.
            Handler.InvoiceOneCancelaCFDI(True, "demo", "demo", "EKU9003173C9", UUID, "02", Nothing, Proveedor.Key, Csd.Password)
            Dim Ajustes As New LORVAVEX.MINETRA.Satelites.CancelaNET.EntityObjects.CLS_CancelacionConfig_Info()
            Ajustes.GeneralConfig.SearchForSupplierCancellation = True
            Ajustes.GeneralConfig.AdminEmail = "monitor" & Guid.NewGuid().ToString("N") & "@example.com"
            Ajustes.SaveToFile(String.Format("CancelacionConfig{0}.xml", [GLOBAL].CONFIG.ProjectCode))
            Dim Mensajes As New List(Of String)
            Assert.True(New LORVAVEX.MINETRA.Satelites.CancelaNET.BusinessLayer.CLS_Cancelacion_BAL().MonitorearCancelaciones(Mensajes), String.Join(vbLf, Mensajes))

            Using Answers As New MessageAnswers(), Pending = CType(CancelaNETStart.Start({"admin", "admin", "PCAN", "1"}), LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Forms.InvoiceListForm),
                  Driver As New Timer With {.Interval = 100}
                Pending.Show()
                Dim View = CType(Member(Pending, "FacturasGridView"), DevExpress.XtraGrid.Views.Grid.GridView)
                ' Single throws unless exactly one grid row carries this UUID. The row is then
                ' focused and selected for the answer button.
                Dim Handle As Integer = Enumerable.Range(0, View.RowCount).Single(Function(h) CStr(View.GetRowCellValue(h, "UUID")) = UUID)
                View.FocusedRowHandle = Handle
                View.SelectRow(Handle)
                ' The answer screen opens as a dialog: once it has loaded the request, the reason is typed, applied and sent.
                AddHandler Driver.Tick, Sub()
                                            Dim Screen = Application.OpenForms.OfType(Of CancellationResponseForm)().FirstOrDefault()
                                            ' Returns until the screen has loaded a request and
                                            ' enabled its events. Stop comes before the clicks, so
                                            ' they run only once.
                                            If Screen Is Nothing OrElse Screen.dtSolicitudes Is Nothing OrElse Screen.dtSolicitudes.Rows.Count = 0 OrElse Not CBool(Member(Screen, "bEnableEvents")) Then Return
                                            Driver.Stop()
                                            Member(Screen, "MotivoTextBox").Text = "Servicio no prestado"
                                            Member(Screen, "CorreosProveedoresTextEdit").Text = "proveedor@example.com"
                                            Member(Screen, "AplicarSimpleButton").PerformClick()
                                            Member(Screen, "AceptarBarButtonItem").PerformClick()
                                        End Sub
                ' The button click opens the answer screen modally and does not return until it
                ' closes. This timer, ticking inside that dialog's message loop, is what fills and
                ' sends it.
                Driver.Start()
                CType(Member(Pending, Boton), DevExpress.XtraBars.BarItem).PerformClick()
                Assert.True(Answers.Texts.Contains("Proceso Finalizado Correctamente"), String.Join(" | ", Answers.Texts))
            End Using
            ' Querying the PAC afterwards gives "Cancelado" when the request was accepted and
            ' "Vigente" when it was rejected.
            Assert.Equal(Estado, Handler.InvoiceOneConsultaCFDI(True, "demo", "demo", UUID, "EKU9003173C9", Empresa, 2000D).Estado)
        Finally
            ' Runs even on failure: production mode is switched off again and every certificate
            ' added by the test is deleted.
            General.CFDIEnProduccion = False
            Call New CLS_GeneralConfigBAL().Save(General)
            For Each Row As DataRow In New CLS_CertificadoBAL().GetCertificadosTable().Rows
                If Not Antes.Contains(CInt(Row("CertificadoId"))) Then Call New CLS_CertificadoBAL().Delete(New CLS_CertificadoInfo With {.Id = CInt(Row("CertificadoId"))})
            Next
        End Try
    End Sub

    <Fact>
    Public Sub HistoryListsTheRequestsOfTheSideAnsweredOrNot()
        ' A rejected request saved directly. The history on REP 1 must list it even though it was
        ' already answered.
        Dim UUID As String = Guid.NewGuid().ToString().ToUpper()
        Call New CLS_FacturasCancelacion_BAL().Save(New CLS_FacturasCancelacion_Info With {.Tipo = CLS_FacturasCancelacion_Info.eTipoCancelacion.Proveedor, .RFCEmisor = "EKU9003173C9",
                                                    .RFCReceptor = Empresa, .UUID = UUID, .FechaSolicitud = Now, .Total = 500, .EstatusCancelacion = CLS_ComprobanteInfo.eEstatusCancelacion.RechazoCancelacion})
        Using Screen As Form = CancelaNETStart.OpenScreen("REP", "1")
            Dim Grid As DataGridView = Screen.Controls.OfType(Of DataGridView)().Single()
            ' The filter selects rows by this run's UUID, and exactly one must match.
            Assert.Single(CType(Grid.DataSource, DataTable).Select(String.Format("UUID = '{0}'", UUID)))
        End Using
    End Sub

    ''' <summary>
    ''' Pumps messages every 20 ms until the condition holds or 60 seconds pass. The final assertion
    ''' fails the test on a timeout.
    ''' </summary>
    Private Shared Sub WaitFor(ByVal Condition As Func(Of Boolean))
        Dim Limit As Date = Now.AddSeconds(60)
        Do Until Condition() OrElse Now > Limit
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Assert.True(Condition())
    End Sub

    ''' <summary>
    ''' Same reflection lookup as the configuration tests: a designer control through its property,
    ''' as Object for late binding.
    ''' </summary>
    Private Shared Function Member(ByVal Screen As Form, ByVal Name As String) As Object
        Return Screen.GetType().GetProperty(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(Screen)
    End Function

    ''' <summary>
    ''' Same walk up to the directory holding Facturak.sln as the monitor tests, ending at the mail
    ''' folder where the sent .eml files are read.
    ''' </summary>
    Private Shared Function MailFolder() As DirectoryInfo
        Dim Root = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until File.Exists(Path.Combine(Root.FullName, "Facturak.sln"))
            Root = Root.Parent
        Loop
        Return New DirectoryInfo(Path.Combine(Root.FullName, "stubs", "Services", "state", "mail"))
    End Function

End Class
