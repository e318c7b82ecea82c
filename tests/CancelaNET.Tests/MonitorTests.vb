Imports System.IO
Imports CFDLib
Imports CFDLib.Bussines
Imports CFDLib.Entities.Cfd33
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.CancelaNET.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityLayer

''' <summary>
''' The cancellation monitor's cycle (018 CLS_Cancelacion_BAL.MonitorearCancelaciones with the engine CLS_CancelacionCFDI)
''' on the database stand-in and the PAC and mail stand-ins: the customers' answers to the company's cancellations are
''' taken into its comprobantes, a supplier's request to cancel an invoice to the company is saved to be answered, and the
''' monitor's e-mail gets the summary.
''' </summary>
Public Class MonitorTests
    Implements IDisposable

    Private Const Empresa As String = "URE180429TM6"
    Private Const Cliente As String = "EKU9003173C9"
    ''' <summary>
    ''' A fresh directory for each instance of the class. xUnit builds a new instance for every
    ''' test, so each test writes its configuration file into its own directory.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "CancelaNETMonitor" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' This is captured before the constructor changes the process-wide current directory, so
    ''' Dispose can put it back.
    ''' </summary>
    Private ReadOnly PreviousFolder As String = Environment.CurrentDirectory

    Public Sub New()
        ' CONFIG.Read must run first: the connection strings passed to every SqlHelper call below
        ' come from it.
        CONFIG.Read()
        ' Both tables are emptied of the CancelaNet rows before ExecuteAssemblyBookStructure runs,
        ' so the structure call always starts from none of them.
        SqlHelper.ExecuteNonQuery("DELETE FROM dbRibbonConfiguration WHERE ProgramCode = 'CancelaNet'", CONFIG.EstuderConnectionString)
        SqlHelper.ExecuteNonQuery("DELETE FROM dbdbfile01 WHERE ProgramCode = 'CancelaNet'", CONFIG.EstuderConnectionString)
        Call New CLS_Cancelacion_CHK().ExecuteAssemblyBookStructure()
        Dim Compania As New CLS_CompaniaBAL()
        ' If no company record exists yet, an empty CLS_CompaniaInfo is filled instead. Either
        ' way, the company ends up saved with the RFC in Empresa and this name.
        Dim Info = If(Compania.GetCompaniaInfo(), New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo())
        Info.Rfc = Empresa
        Info.RazonSocial = "UNIVERSIDAD ROBOTICA ESPAÑOLA"
        Compania.Save(Info)
        ' The stand-ins take any login: the PAC's (SW, as the PAC screen saves it) and the mail account's, which the notices ask for.
        SqlHelper.ExecuteNonQuery(String.Format("UPDATE dbENC{0} SET Username = 'demo', Password = 'demo' WHERE PacCode = 'SW'",
                                                New CLS_Book().GetId(CLS_ConfiguracionPacBAL.BookName)), CONFIG.SystemConnectionString)
        SqlHelper.ExecuteNonQuery("UPDATE dbConfiguracion SET SmtpPass = 'demo'", CONFIG.EstuderConnectionString)
        ' Making the folder current means relative file names land in it, such as the
        ' CancelacionConfig file the test writes. Dispose then deletes them with the folder.
        Directory.CreateDirectory(Folder)
        Environment.CurrentDirectory = Folder
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The old directory is restored before the delete, because Windows will not remove a
        ' directory that is still the process's current directory.
        Environment.CurrentDirectory = PreviousFolder
        Directory.Delete(Folder, True)
    End Sub

    ''' <summary>A supplier's invoice of 2,000 pesos to the company, stamped by the PAC, whose cancellation the supplier asks.</summary>
    Private Shared Function SolicitudDeProveedor() As String
        ' The supplier signs with the Csd for its own RFC. The password is the shared Csd.Password
        ' used for every certificate in these tests.
        Dim Proveedor As New Csd("EKU9003173C9")
        ' SubTotal, Total and the single concept's ValorUnitario and Importe all equal 2000, so
        ' the amounts in the signed XML agree with each other.
        Dim c As New Comprobante With {.Serie = "P", .Folio = "1", .Fecha = Now.AddMinutes(-5), .FormaPago = "03", .SubTotal = 2000D, .Total = 2000D,
            .TipoDeComprobante = Enums.c_TipoDeComprobante.I, .MetodoPago = "PUE", .LugarExpedicion = "20000", .Exportacion = "01",
            .Emisor = New ComprobanteEmisor With {.Rfc = "EKU9003173C9", .Nombre = "ESCUELA KEMPER URGATE", .RegimenFiscal = "601"},
            .Receptor = New ComprobanteReceptor With {.Rfc = Empresa, .Nombre = "UNIVERSIDAD ROBOTICA ESPAÑOLA", .DomicilioFiscalReceptor = "86991", .RegimenFiscalReceptor = "601", .UsoCFDI = "G03"}}
        c.Conceptos.Add(New ComprobanteConcepto With {.ClaveProdServ = "01010101", .Cantidad = 1, .ClaveUnidad = "E48", .Descripcion = "Servicio", .ValorUnitario = 2000D, .Importe = 2000D, .ObjetoImp = "01"})
        Dim Handler As New FacturaHandler()
        ' The XML is signed by GeneraCFDI and then stamped. The UUID is read back from the stamp's
        ' TimbreFiscalDigital, and every handler call in this file passes False as its first
        ' argument.
        Dim UUID As String = Handler.GetTimbreFiscalDigital(Handler.InvoiceOneTimbraCFDI(False, "demo", "demo", New CFD40().GeneraCFDI(c, Proveedor.Cer, Proveedor.Key, Csd.Password))).UUID
        ' The cancellation is issued by the supplier, with the company as the receiver. The test
        ' later expects the monitor cycle to record this as a Proveedor request addressed to
        ' Empresa.
        Handler.InvoiceOneCancelaCFDI(False, "demo", "demo", "EKU9003173C9", UUID, "02", Nothing, Proveedor.Key, Csd.Password)
        Return UUID
    End Function

    ''' <summary>
    ''' An invoice of 3,000 pesos from the company to a customer, stamped by the PAC and kept in the month's comprobante book as
    ''' Facturak keeps it, then cancelled by Facturak's cancellation: the PAC waits for the customer's answer.
    ''' </summary>
    Private Shared Function FacturaACliente(ByVal Empresa_ As Csd, ByVal Folio As String) As CLS_ComprobanteInfo
        ' Folio is the only input that varies, so two calls give two distinct 3,000-peso invoices
        ' from Empresa to Cliente.
        Dim c As New Comprobante With {.Serie = "F", .Folio = Folio, .Fecha = Now.AddMinutes(-5), .FormaPago = "03", .SubTotal = 3000D, .Total = 3000D,
            .TipoDeComprobante = Enums.c_TipoDeComprobante.I, .MetodoPago = "PUE", .LugarExpedicion = "86991", .Exportacion = "01",
            .Emisor = New ComprobanteEmisor With {.Rfc = Empresa, .Nombre = "UNIVERSIDAD ROBOTICA ESPAÑOLA", .RegimenFiscal = "601"},
            .Receptor = New ComprobanteReceptor With {.Rfc = Cliente, .Nombre = "ESCUELA KEMPER URGATE", .DomicilioFiscalReceptor = "20000", .RegimenFiscalReceptor = "601", .UsoCFDI = "G03"}}
        c.Conceptos.Add(New ComprobanteConcepto With {.ClaveProdServ = "01010101", .Cantidad = 1, .ClaveUnidad = "E48", .Descripcion = "Servicio", .ValorUnitario = 3000D, .Importe = 3000D, .ObjetoImp = "01"})
        Dim Handler As New FacturaHandler()
        Dim Xml As String = Handler.InvoiceOneTimbraCFDI(False, "demo", "demo", New CFD40().GeneraCFDI(c, Empresa_.Cer, Empresa_.Key, Csd.Password))
        ' The record copies the stamped XML and its UUID. It is saved before CancelaComprobante
        ' runs, and the test then checks it is not yet cancelled, because the customer has not
        ' answered.
        Dim Info As New CLS_ComprobanteInfo With {.FolioSeries = "F", .FolioNumber = Folio, .UUID = Handler.GetTimbreFiscalDigital(Xml).UUID, .InvoiceDate = Now, .Version = "4.0",
                                                  .EmisorRFC = Empresa, .ReceptorRfc = Cliente, .ReceptorName = "ESCUELA KEMPER URGATE", .Total = 3000D, .CFDXML = Xml}
        Dim Comprobantes As New CLS_ComprobanteBAL()
        Comprobantes.Save(Info)
        Comprobantes.CancelaComprobante(Info, False, "02", True)
        Return Info
    End Function

    <Fact>
    Public Sub CycleTakesTheCustomersAnswersAndTheSuppliersRequestsAndMailsTheSummary()
        ' Antes keeps the certificate ids that existed before the company's certificate is added.
        ' The Finally block deletes only ids outside that list.
        Dim Propia As New Csd(Empresa)
        Dim Antes As Integer() = New CLS_CertificadoBAL().GetCertificadosTable().Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("CertificadoId"))).ToArray()
        Call New CLS_CertificadoBAL().Save(New CLS_CertificadoInfo With {.CetificateFileBytes = Propia.Cer, .KeyFileBytes = Propia.Key, .Password = Csd.Password})
        Try
            Dim Aceptada As CLS_ComprobanteInfo = FacturaACliente(Propia, "1")
            Dim Rechazada As CLS_ComprobanteInfo = FacturaACliente(Propia, "2")
            ' Cancelling alone must not mark the comprobante as cancelled while the customer's
            ' answer is still pending.
            Assert.False(New CLS_ComprobanteBAL().GetComprobante(Aceptada.UUID).IsCancelled)
            Dim Handler As New FacturaHandler()
            ' One invoice is accepted and the other rejected, so a single cycle must take both
            ' outcomes.
            Handler.InvoiceOneAceptaCancelacion(False, "demo", "demo", Cliente, {Aceptada.UUID}, Nothing, "")
            Handler.InvoiceOneRechazaCancelacion(False, "demo", "demo", Cliente, {Rechazada.UUID}, Nothing, "")
            Dim UUID As String = SolicitudDeProveedor()
            ' The random address makes the summary mail unique. Mail files from earlier runs stay
            ' in the folder, and Single would throw on zero matches or on two.
            Dim Monitor As String = "monitor" & Guid.NewGuid().ToString("N") & "@example.com"
            Dim Ajustes As New LORVAVEX.MINETRA.Satelites.CancelaNET.EntityObjects.CLS_CancelacionConfig_Info()
            Ajustes.GeneralConfig.SearchForClientCancellation = True
            Ajustes.GeneralConfig.SearchForSupplierCancellation = True
            Ajustes.GeneralConfig.AfterHour = 0
            Ajustes.GeneralConfig.AdminEmail = Monitor
            ' The relative name puts the file in Folder. Its suffix is CONFIG.ProjectCode, the
            ' same code the cycle's configuration name is built from.
            Ajustes.SaveToFile(String.Format("CancelacionConfig{0}.xml", CONFIG.ProjectCode))

            Dim Mensajes As New List(Of String)
            ' MessageAnswers closes any box the cycle shows, so it cannot block the test. Mensajes
            ' is joined into each assertion message, so a failure shows what the cycle reported.
            Using Answers As New MessageAnswers()
                Assert.True(New CLS_Cancelacion_BAL().MonitorearCancelaciones(Mensajes), String.Join(vbLf, Mensajes))
            End Using

            ' The accepted invoice must be cancelled both locally and in isCancelledSAT, with
            ' status CanceladoConAceptacion. The rejected one must stay uncancelled with
            ' SolicitudRechazada.
            Dim Cancelado As CLS_ComprobanteInfo = New CLS_ComprobanteBAL().GetComprobante(Aceptada.UUID)
            Assert.True(Cancelado.IsCancelled AndAlso Cancelado.isCancelledSAT, String.Join(vbLf, Mensajes))
            Assert.Equal(CLS_ComprobanteInfo.eEstatusCancelacion.CanceladoConAceptacion, Cancelado.EstatusCancelacion)
            Dim Vigente As CLS_ComprobanteInfo = New CLS_ComprobanteBAL().GetComprobante(Rechazada.UUID)
            Assert.False(Vigente.IsCancelled)
            Assert.Equal(CLS_ComprobanteInfo.eEstatusCancelacion.SolicitudRechazada, Vigente.EstatusCancelacion)
            ' The supplier's request is looked up by the supplier invoice's UUID. Nobody has
            ' answered it yet, so it must still be EnProceso, with the company as receiver.
            Dim Solicitud As CLS_FacturasCancelacion_Info = New CLS_FacturasCancelacion_BAL().GetCancelacionInfo(UUID)
            Assert.Equal(CInt(CLS_FacturasCancelacion_Info.eTipoCancelacion.Proveedor), Solicitud.Tipo)
            Assert.Equal(CLS_ComprobanteInfo.eEstatusCancelacion.EnProceso, Solicitud.EstatusCancelacion)
            Assert.Equal(Empresa, Solicitud.RFCReceptor)
            ' The summary lists the supplier's request with its amount in pesos, as the users' culture writes it.
            Dim Resumen As String = MailFolder().GetFiles("*.eml").Select(Function(f) File.ReadAllText(f.FullName)).Single(Function(m) m.Contains("X-Recipient: " & Monitor))
            ' The body starts at the first blank line of the .eml, and Trim strips the leading
            ' CRLFs that Substring keeps. Convert.FromBase64String ignores the line breaks inside
            ' the Base64 text.
            Dim Cuerpo As String = Text.Encoding.UTF8.GetString(Convert.FromBase64String(Resumen.Substring(Resumen.IndexOf(vbCrLf & vbCrLf)).Trim()))
            ' The UUID's table cell must be followed by a cell such as "$2,000.00": a dollar sign,
            ' digits with commas, then exactly two decimals.
            Assert.Matches(UUID & "</td>\s*<td[^>]*>\$[\d,]+\.\d{2}</td>", Cuerpo)
        Finally
            ' This runs even when an assertion fails, so each certificate added by the test is
            ' removed.
            For Each Row As DataRow In New CLS_CertificadoBAL().GetCertificadosTable().Rows
                If Not Antes.Contains(CInt(Row("CertificadoId"))) Then Call New CLS_CertificadoBAL().Delete(New CLS_CertificadoInfo With {.Id = CInt(Row("CertificadoId"))})
            Next
        End Try
    End Sub

    ''' <summary>
    ''' Walks up from the test binaries to the directory holding Facturak.sln. If the walk reaches
    ''' the root without finding it, Parent returns Nothing and the next FullName access throws.
    ''' </summary>
    Friend Shared Function MailFolder() As DirectoryInfo
        Dim Root = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until File.Exists(Path.Combine(Root.FullName, "Facturak.sln"))
            Root = Root.Parent
        Loop
        Return New DirectoryInfo(Path.Combine(Root.FullName, "stubs", "Services", "state", "mail"))
    End Function

End Class
