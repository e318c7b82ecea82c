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
        Dim UUID As String = Guid.NewGuid().ToString().ToUpper()
        Dim Proveedor As String = "proveedor" & Guid.NewGuid().ToString("N") & "@example.com"
        Dim Solicitudes As New CLS_FacturasCancelacion_BAL()
        Solicitudes.Save(New CLS_FacturasCancelacion_Info With {.Tipo = CLS_FacturasCancelacion_Info.eTipoCancelacion.Proveedor, .RFCEmisor = "EKU9003173C9", .RFCReceptor = Empresa,
                         .UUID = UUID, .FechaEmision = Today, .FechaSolicitud = Now, .Total = 2000, .EstatusCancelacion = CLS_ComprobanteInfo.eEstatusCancelacion.EnProceso})

        Using Answers As New MessageAnswers(), Pending = CType(CancelaNETStart.Start({"admin", "admin", "PCAN", "1"}), LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Forms.InvoiceListForm),
              Screen As Form = Pending.ResponseForm(New List(Of String) From {UUID}, Aceptar)
            Screen.Show()
            Dim Table As DataTable = CType(Screen, CancellationResponseForm).dtSolicitudes
            WaitFor(Function() Table.Rows.Count = 1 AndAlso CBool(Member(Screen, "bEnableEvents")))
            Member(Screen, "MotivoTextBox").Text = "Servicio no prestado"
            Member(Screen, "CorreosProveedoresTextEdit").Text = Proveedor
            Member(Screen, "AplicarSimpleButton").PerformClick()
            Member(Screen, "AceptarBarButtonItem").PerformClick()
            WaitFor(Function() Screen.IsDisposed OrElse Not Screen.Visible)
            Assert.True(Answers.Texts.Contains("Proceso Finalizado Correctamente"), String.Join(" | ", Answers.Texts) & " :: " & String.Join(" | ", Table.Rows.Cast(Of DataRow).Select(Function(r) r("Mensaje").ToString())))
        End Using

        Assert.Equal(Estatus, Solicitudes.GetCancelacionInfo(UUID).EstatusCancelacion)
        Assert.Contains(MailFolder().GetFiles("*.eml"), Function(f) File.ReadAllText(f.FullName).Contains("X-Recipient: " & Proveedor))
    End Sub

    <Fact>
    Public Sub HistoryListsTheRequestsOfTheSideAnsweredOrNot()
        Dim UUID As String = Guid.NewGuid().ToString().ToUpper()
        Call New CLS_FacturasCancelacion_BAL().Save(New CLS_FacturasCancelacion_Info With {.Tipo = CLS_FacturasCancelacion_Info.eTipoCancelacion.Proveedor, .RFCEmisor = "EKU9003173C9",
                                                    .RFCReceptor = Empresa, .UUID = UUID, .FechaSolicitud = Now, .Total = 500, .EstatusCancelacion = CLS_ComprobanteInfo.eEstatusCancelacion.RechazoCancelacion})
        Using Screen As Form = CancelaNETStart.OpenScreen("REP", "1")
            Dim Grid As DataGridView = Screen.Controls.OfType(Of DataGridView)().Single()
            Assert.Single(CType(Grid.DataSource, DataTable).Select(String.Format("UUID = '{0}'", UUID)))
        End Using
    End Sub

    Private Shared Sub WaitFor(ByVal Condition As Func(Of Boolean))
        Dim Limit As Date = Now.AddSeconds(60)
        Do Until Condition() OrElse Now > Limit
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Assert.True(Condition())
    End Sub

    Private Shared Function Member(ByVal Screen As Form, ByVal Name As String) As Object
        Return Screen.GetType().GetProperty(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(Screen)
    End Function

    Private Shared Function MailFolder() As DirectoryInfo
        Dim Root = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until File.Exists(Path.Combine(Root.FullName, "Facturak.sln"))
            Root = Root.Parent
        Loop
        Return New DirectoryInfo(Path.Combine(Root.FullName, "stubs", "Services", "state", "mail"))
    End Function

End Class
