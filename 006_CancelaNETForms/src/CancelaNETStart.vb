Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.Classes
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer
Imports LORVAVEX.MINETRA.WinForms.eBook

''' <summary>
''' The start of CancelaNET as the menu rows of 018's CLS_Cancelacion_CHK call it: CancelaNET &lt;user&gt; &lt;password&gt;
''' &lt;code&gt; [extra]. It loads the configuration, signs the user in and opens the screen of the code; with no code, or
''' with one whose screen can't open, the list of the program's screens.
''' </summary>
Public Module CancelaNETStart

    ''' <summary>
    ''' A screen of CancelaNET: the code and extra argument of its menu row, its caption and what opens it (given the extra argument), or
    ''' the reason it can't open yet.
    ''' </summary>
    Public Class CancelaNETScreen
        Public Property Code As String
        Public Property Caption As String
        Public Property Extra As String = String.Empty
        Public Property Open As Func(Of String, Form)
        Public Property Reason As String
    End Class

    Public ReadOnly Screens As New List(Of CancelaNETScreen) From {
        New CancelaNETScreen With {.Code = "A", .Caption = "Configuración General", .Open = Function(Extra) New CancelacionConfigForm()},
        New CancelaNETScreen With {.Code = "F", .Caption = "Certificados", .Open = Function(Extra) CertificatesScreen()},
        New CancelaNETScreen With {.Code = "H", .Caption = "Series/Folios", .Open = Function(Extra) BookScreen(CLS_SerieDAO.BookName)},
        New CancelaNETScreen With {.Code = "G", .Caption = "Control de Folios", .Open = Function(Extra) BookScreen(CLS_FoliosControlBAL.BookName, Function() New CLS_FoliosControlBAL().GetDocumentNumber())},
        New CancelaNETScreen With {.Code = "CFGA", .Caption = "Configuración Multiempresa", .Open = Function(Extra) New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Forms.xFEC140010()},
        New CancelaNETScreen With {.Code = "E", .Caption = "Datos de la Empresa", .Open = Function(Extra) BookScreen(CLS_CompaniaBAL.BookName, Function() New CLS_CompaniaBAL().GetDocumentNumber())},
        New CancelaNETScreen With {.Code = "PCAN", .Caption = "Cancelaciones Pendientes", .Extra = "1", .Open = Function(Extra) New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Forms.InvoiceListForm With {.TipoPendiente = CInt(Val(Extra)),
            .ResponseForm = Function(UUIDs, Aceptar) New CancellationResponseForm With {.UUIDs = UUIDs, .AceptarSolicitudes = Aceptar}}},
        New CancelaNETScreen With {.Code = "REP", .Caption = "Histórico de Cancelaciones", .Extra = "1", .Open = Function(Extra) HistoryScreen(CInt(Val(Extra)))},
        New CancelaNETScreen With {.Code = "CHK", .Caption = "Verificación de Tablas", .Open = Function(Extra)
                                                                                          ' A job without a screen: the install routine's books, menu and ribbon rows.
                                                                                          Call New LORVAVEX.MINETRA.Satelites.CancelaNET.BusinessLayer.CLS_Cancelacion_CHK().ExecuteAssemblyBookStructure()
                                                                                          Return Nothing
                                                                                      End Function}}

    ''' <summary>
    ''' The framework's book screen on a book of the project: on its document, for a book of one document, else on a new one.
    ''' </summary>
    Private Function BookScreen(ByVal BookName As String, Optional ByVal Document As Func(Of Integer) = Nothing) As Form
        Dim BookId As Integer = New CLS_Book().GetId(BookName)
        If Not BookId > 0 Then Throw New Exception(String.Format("No se encuentra el book {0}; ejecute la verificación de tablas (CHK).", BookName))
        Dim DocumentNumber As Integer = If(Document Is Nothing, 0, Document())
        Return New xEBC110014 With {.BookId = BookId, .DocumentNumber = DocumentNumber, .OnlyOneDocument = DocumentNumber > 0}
    End Function

    ''' <summary>
    ''' Facturak's configuration assistant (xFEC790010) on its certificates page: the certificates list with its actions, Agregar
    ''' (the CSD page: the KEY and CER files and the key's password, saved with Siguiente) and the removal of the focused one.
    ''' </summary>
    Private Function CertificatesScreen() As Form
        Dim Assistant As Form = LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.FacturakStart.OpenScreen("xFEC790010")
        CType(Assistant.Controls.Find("WizardExpedir", True).Single(), DevExpress.XtraWizard.WizardControl).SelectedPage = CType(Assistant.Controls.Find("xWizardPage_03_Certificado", True).Single(), DevExpress.XtraWizard.BaseWizardPage)
        Return Assistant
    End Function

    ''' <summary>
    ''' The history of the cancellation requests of a side (REP 1: the suppliers' requests), answered or not, with their
    ''' comprobantes' data, as the core reads them from the book eFactCancelacion.
    ''' </summary>
    Private Function HistoryScreen(ByVal Tipo As Integer) As Form
        Dim Screen As New Form With {.Text = "Histórico de Cancelaciones", .ClientSize = New Drawing.Size(900, 500), .StartPosition = FormStartPosition.CenterScreen}
        Screen.Controls.Add(New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
                            .DataSource = New CLS_FacturasCancelacion_BAL().GetCancelacionesPendientes(CType(Tipo, CLS_FacturasCancelacion_Info.eTipoCancelacion), False)})
        Return Screen
    End Function

    ''' <summary>
    ''' Codes of the older menu rows, as MenuFix (018, GetNewParameters) rewrites them.
    ''' </summary>
    Private ReadOnly LegacyCodes As New Dictionary(Of String, String) From {{"AD", "F"}, {"AE3", "G"}, {"D", "E"}, {"AE", "H"}}

    ''' <summary>
    ''' Loads the configuration from the program's .config (before any web-service client is made), signs in the user
    ''' of the command line (asking for one when none is given) and returns the screen of the code; Nothing when the
    ''' sign-in is cancelled or the code ran a job without a screen. A user of the command line that can't sign in throws.
    ''' </summary>
    Public Function Start(ByVal CommandLine As IList(Of String)) As Form
        Dim Argument = Function(Index As Integer) If(CommandLine.Count > Index, CommandLine(Index).Trim(), String.Empty)
        [GLOBAL].CONFIG.Read()
        Dim Usuario As New CLS_USUARIO With {.Login = Argument(0), .Password = Argument(1)}
        If Not login_(Usuario) Then
            If String.IsNullOrEmpty(Argument(0)) Then Return Nothing
            Throw New Exception("Usuario o contraseña incorrectos.")
        End If
        Return OpenScreen(Argument(2), Argument(3))
    End Function

    ''' <summary>
    ''' The screen of the code (legacy codes included); the list of screens when there is no code or its screen can't open.
    ''' </summary>
    Public Function OpenScreen(ByVal Code As String, ByVal Extra As String) As Form
        If LegacyCodes.ContainsKey(Code) Then Code = LegacyCodes(Code)
        Dim Screen As CancelaNETScreen = Screens.Find(Function(x) x.Code = Code)
        If Screen Is Nothing OrElse Screen.Open Is Nothing Then Return New CancelaNETScreensForm()
        Return Screen.Open(Extra)
    End Function

End Module

''' <summary>
''' The list of CancelaNET's screens: each opens on click; one that can't open yet is disabled and tells why.
''' </summary>
Public Class CancelaNETScreensForm
    Inherits Form

    Public Sub New()
        Text = "CancelaNET"
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Drawing.Size(520, 420)
        Dim Panel As New FlowLayoutPanel() With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown, .WrapContents = False, .AutoScroll = True, .Padding = New Padding(8)}
        For Each Screen As CancelaNETScreen In Screens
            Dim Item As New Button() With {.Width = 490, .Height = 36, .TextAlign = Drawing.ContentAlignment.MiddleLeft, .UseMnemonic = False, .Tag = Screen,
                                           .Text = String.Format("[{0}] {1}", Screen.Code, Screen.Caption), .Enabled = Screen.Open IsNot Nothing}
            If Screen.Open Is Nothing Then Item.Text &= " — " & Screen.Reason
            AddHandler Item.Click, Sub(sender, e)
                                       Dim Chosen = CType(CType(sender, Button).Tag, CancelaNETScreen)
                                       Try
                                           Dim Opened As Form = Chosen.Open(Chosen.Extra)
                                           If Opened IsNot Nothing Then Opened.Show()
                                       Catch ex As Exception
                                           MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                       End Try
                                   End Sub
            Panel.Controls.Add(Item)
        Next
        Controls.Add(Panel)
        Controls.Add(Log)
    End Sub

    ''' <summary>The engine's log of the monitor's cycles.</summary>
    Private ReadOnly Log As New ListBox() With {.Dock = DockStyle.Bottom, .Height = 120, .HorizontalScrollbar = True}
    Private WithEvents Monitor As New Timer()

    Private LastRun As Date = Today
    Private Retries As Integer

    ''' <summary>
    ''' CancelaNET's main window is its cancellation monitor: with the automatic process on (general configuration), it
    ''' looks every TimeInterval seconds (3 at least) whether the engine's cycle is due: at each daily hour, and after a
    ''' failed cycle every TimeAttemp minutes, Attemps times at most.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        Try
            Dim General = New LORVAVEX.MINETRA.Satelites.CancelaNET.BusinessLayer.CLS_Cancelacion_BAL().LoadXMLConfig().GeneralConfig
            Monitor.Interval = Math.Max(General.TimeInterval, 3) * 1000
            Monitor.Enabled = General.AutomaticEnabled
        Catch ex As Exception
            Log.Items.Add(ex.Message)
        End Try
    End Sub

    Private Sub Monitor_Tick(sender As Object, e As EventArgs) Handles Monitor.Tick
        Monitor.Stop()
        Try
            Dim Cancelacion As New LORVAVEX.MINETRA.Satelites.CancelaNET.BusinessLayer.CLS_Cancelacion_BAL()
            Dim Ajustes = Cancelacion.LoadXMLConfig()
            Dim HourDue As Boolean = Ajustes.DailyHours.Exists(Function(x) Today.Add(x.Hour.TimeOfDay) > LastRun AndAlso Today.Add(x.Hour.TimeOfDay) <= Now)
            Dim RetryDue As Boolean = Retries > 0 AndAlso Retries <= Ajustes.GeneralConfig.Attemps AndAlso Now >= LastRun.AddMinutes(Ajustes.GeneralConfig.TimeAttemp)
            If HourDue OrElse RetryDue Then
                Dim Mensajes As New List(Of String)
                Retries = If(Cancelacion.MonitorearCancelaciones(Mensajes), 0, Retries + 1)
                LastRun = Now
                Log.Items.AddRange(Mensajes.ToArray())
            End If
        Catch ex As Exception
            Log.Items.Add(ex.Message)
        Finally
            Monitor.Start()
        End Try
    End Sub

End Class
