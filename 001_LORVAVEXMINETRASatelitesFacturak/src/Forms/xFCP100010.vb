' A Windows Forms monitor that runs a cancellation-processing cycle on a timer and writes every
' event to a daily text log and to a list view. On load it replays today's log, creates the timer
' and loads the configuration. The Start/Stop button toggles the timer, and the button's
' large-image index is the only running flag, read by IsAutomaticEnabled. Each tick sets the next
' interval from TimeInterval and calls Monitorear. Monitorear uses CheckLastProcess, CheckTime and
' LookForFacts, which share ProcessComplete, CheckAttemps and the last-run date kept in
' MonitoreoFacturas.date, to decide whether to run a cycle.
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityLayer
Imports System.IO

Namespace Forms
Public Class xFCP100010
    ''' <summary>
    ''' Loaded in Initialize and read on every tick and schedule check; the configuration dialog
    ''' receives this same value to edit.
    ''' </summary>
    Private CancelacionConfigInfo As CLS_CancelacionConfig_Info
    Private CancelacionConfigBAL As CLS_CancelacionConfig_BAL
    Private ProcessTimer As Timer
    ''' <summary>
    ''' True while a cycle runs; the configuration button ignores clicks then, and Monitorear's
    ''' error path counts a failed attempt only when it is set.
    ''' </summary>
    Private Processing As Boolean = False
    Private FacturaSalida As String = String.Empty
    Private CheckDateFileName As String = String.Empty

    ''' <summary>
    ''' Count of failed cycles that LookForFacts compares with Attemps; a successful cycle and
    ''' SaveCheckDate set it back to zero.
    ''' </summary>
    Private CheckAttemps As Integer = 0
    ''' <summary>
    ''' Set after a successful cycle or when no scheduled hour is overdue; CheckLastProcess,
    ''' CheckTime and LookForFacts all read it, and CheckTime clears it when a time window opens.
    ''' </summary>
    Private ProcessComplete As Boolean = False

    Private ForzarMonitoreo As Boolean = False

#Region "Methods Form"
    Private Sub xFCP100010_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Today's file is replayed first so the startup entry appears after the earlier lines
            ' of the day.
            Call LoadLog()

            Log(vbCrLf)
            Log("Aplicación ejecutada.")

            Me.FormNameBarStaticItem.Caption = Me.Name

            Me.Focus()

            Call ListViewDoubleBuffered(True)
            ' The timer must exist before Initialize, because Initialize may click Start, which
            ' starts ProcessTimer.
            ProcessTimer = New Timer()
            ProcessTimer.Interval = 1000
            AddHandler ProcessTimer.Tick, AddressOf ProcessTimer_tick

            CheckDateFileName = Path.Combine(Environment.CurrentDirectory, "MonitoreoFacturas.date")
            Call Initialize()

            LogListView.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)
        Catch ex As Exception
            MessageBox.Show(String.Format("xFCP100010_Load: {0}", ex.Message))
        End Try
    End Sub


    Private Sub BarButtonItem2_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem2.ItemClick
        If Processing Then Exit Sub

        ' If automatic mode is on, clicking Start switches it off so no tick fires while the
        ' dialog is open; the Finally block clicks again to switch it back on.
        Dim retorno As Boolean = IsAutomaticEnabled()
        If retorno Then StartBarButtonItem.PerformClick()

        Try
            Try
                Dim ConfigForm As New xFCC100010
                ConfigForm.CancelacionConfigInfo = CancelacionConfigInfo
                ConfigForm.ShowDialog()
            Catch ex As Exception
                MessageBox.Show(String.Format("ConfigBarButtonItem_ItemClick {0}", ex.Message))
            End Try
        Finally
            If retorno Then StartBarButtonItem.PerformClick()
        End Try
    End Sub

    Private Sub StartBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles StartBarButtonItem.ItemClick
        Try
            ' Index 2 is the stopped icon. A 1000 ms interval makes the first cycle start about a
            ' second after Start; the tick then replaces the interval.
            If StartBarButtonItem.ImageOptions.LargeImageIndex = 2 Then
                ProcessTimer.Interval = 1000
                ProcessTimer.Start()
                StartBarButtonItem.ImageOptions.LargeImageIndex = 3
                StartBarButtonItem.Caption = "Detener"
                Log(vbCrLf)
                Log("Proceso automático INICIADO.")
            Else
                ProcessTimer.Interval = 1000
                ProcessTimer.Stop()
                StartBarButtonItem.ImageOptions.LargeImageIndex = 2
                StartBarButtonItem.Caption = "Iniciar"
                Log(vbCrLf)
                Log("Proceso automático DETENIDO.")
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("StartBarButtonItem_ItemClick: {0} ", ex.Message))
        End Try
    End Sub

    Private Sub ProcessTimer_tick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Stopping first keeps further ticks from arriving while the interval is changed and
            ' the cycle runs.
            ProcessTimer.Stop()
            ' Interval floor of three seconds: TimeInterval 2 gives 2000 ms, raised to 3000;
            ' TimeInterval 60 gives 60000 ms.
            If CancelacionConfigInfo.TimeInterval * 1000 < 3000 Then
                ProcessTimer.Interval = 3000
            Else
                ProcessTimer.Interval = CancelacionConfigInfo.TimeInterval * 1000
            End If

            Call Monitorear()
        Catch ex As Exception
            Log(ex.Message)
        Finally
            ' Restarts only if the button still shows running, so a Stop click during the cycle
            ' keeps the timer stopped.
            If Me.IsAutomaticEnabled Then
                ProcessTimer.Start()
            End If
        End Try
    End Sub


    Private Sub xFCP100010_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Minimizing while automatic mode is on sends the window to the tray.
        If IsAutomaticEnabled() Then Call HideForm()
    End Sub

    Private Sub xFCP100010_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            Log(vbCrLf)
            Log("Aplicación cerrada.")
        Catch ex As Exception
            MessageBox.Show(String.Format("xFCP100010_FormClosed {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub xFCP100010_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If IsAutomaticEnabled() Then
            ' Closing is asked about only while automatic mode is on; any answer other than Yes
            ' cancels it.
            e.Cancel = Not (MessageBox.Show("Si cierra la aplicación, ya no seguirá monitoreando las facturas en proceso de cancelación. ¿Cerrar de todos modos?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes)
        End If
    End Sub

    Private Sub NotifyIcon1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        Call ShowForm()
    End Sub
#End Region

#Region "Methods Log and util Methods"
    Private Sub LoadLog()
        Try
            Dim LogFolderPath As String = Path.Combine(Environment.CurrentDirectory, "LOG")
            ' One file per day, named yyyyMMdd.txt under LOG in the current directory; Log builds
            ' the same path.
            Dim LogFileFullPath As String = Path.Combine(LogFolderPath, (String.Format("{0}.txt", Now.ToString("yyyyMMdd"))))
            If File.Exists(LogFileFullPath) Then
                For Each strString As String In File.ReadAllLines(LogFileFullPath)
                    LogListView.Items.Add(strString)
                Next
            End If

            LogListView.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)
            LogListView.EnsureVisible(LogListView.Items.Count - 1)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Log(ByVal str As String)
        Try
            Dim LogFolderPath As String = Path.Combine(Environment.CurrentDirectory, "LOG")
            Dim LogFileFullPath As String = Path.Combine(LogFolderPath, (String.Format("{0}.txt", Now.ToString("yyyyMMdd"))))
            If Not Directory.Exists(LogFolderPath) Then Call Directory.CreateDirectory(LogFolderPath)

            ' When today's file does not exist yet, the list is cleared so it shows only today's
            ' entries.
            If Not File.Exists(LogFileFullPath) Then
                LogListView.Items.Clear()
            End If

            Dim strLog As String = String.Empty
            ' An empty string writes a blank line, vbCrLf writes a separator line, and any other
            ' text gets a time prefix such as "14:05:09 : 123 Aplicación ejecutada.".
            Select Case str
                Case String.Empty
                    strLog = vbCrLf
                Case vbCrLf
                    strLog = String.Format("----------------------------------------------------------------------------------------------------------------------------------------------------------------------{0}", vbCrLf)
                Case Else
                    strLog = String.Format("{0} {1}{2}", Now.ToString("HH:mm:ss : fff"), str, vbCrLf)
            End Select

            LogListView.Items.Add(strLog)
            LogListView.EnsureVisible(LogListView.Items.Count - 1)
            File.AppendAllText(LogFileFullPath, strLog)
        Catch ex As Exception
            ' Rethrown with the method name; ProcessTimer_tick and Monitorear catch it and may
            ' call Log again.
            Throw New Exception(String.Format("Log: {0} ", ex.Message))
        End Try
    End Sub

    Private Sub ListViewDoubleBuffered(ByVal Enabled As Boolean)
        Try
            ' DoubleBuffered is not public on ListView, so it is set through reflection;
            ' Monitorear calls this with False before each cycle.
            Dim Prop As Reflection.PropertyInfo = GetType(ListView).GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            Prop.SetValue(LogListView, Enabled, Nothing)
        Catch
        End Try

    End Sub

    Private Function HasString(ByVal str As String) As Boolean
        Try
            If str Is Nothing Then Return False
            If IsDBNull(str) Then Return False
            If String.IsNullOrEmpty(str.Trim) Then Return False
            Return True
        Catch ex As Exception
            Throw New Exception(String.Format("HAsString: {0} ", ex.Message))
        End Try
    End Function

    Private Sub HideForm()
        If (Me.WindowState = FormWindowState.Minimized) Then
            'MostrarIconoBandeja
            If Not NotifyIcon1.Visible Then
                Me.Hide()
                NotifyIcon1.BalloonTipTitle = "Monitor de cancelaciones"
                NotifyIcon1.BalloonTipText = "La aplicación seguirá ejecutandose en segundo plano."
                NotifyIcon1.Visible = True
                NotifyIcon1.ShowBalloonTip(3000)
            End If
        End If
    End Sub
    Private Sub ShowForm()
        If NotifyIcon1.Visible Then
            Me.Show()
            Me.WindowState = FormWindowState.Normal
            NotifyIcon1.Visible = False
        End If
    End Sub

    Private Function CheckTime() As Boolean
        Try
            Dim LastDate As DateTime = LoadCheckDate()
            Dim NextDate As DateTime
            Dim bandera As Boolean = False
            If CancelacionConfigInfo.DailyHour <> "" Then
                ' DailyHour holds times split on '|', for example "08:00|14:00".
                Dim DailyHourtmp() As String = CancelacionConfigInfo.DailyHour.Split("|"c)
                For Each HoraStr As String In DailyHourtmp
                    NextDate = DateTime.Parse(HoraStr).AddSeconds(CDbl(CancelacionConfigInfo.TimeInterval))
                    ' With TimeInterval 300, the window for 08:00 runs from 08:00:00 to 08:05:00;
                    ' inside it, and only if ProcessComplete is set, this returns True and clears
                    ' the flag.
                    If ProcessComplete AndAlso Now.TimeOfDay >= DateTime.Parse(HoraStr).TimeOfDay AndAlso Now.TimeOfDay <= NextDate.TimeOfDay Then
                        ProcessComplete = False
                        Return True
                    Else
                        bandera = False
                    End If
                Next
            End If
            Return bandera
        Catch ex As Exception
            Log(String.Format("CheckTime: {0} ", ex.Message))
            Return False
        End Try
    End Function
    Private Function CheckLastProcess() As Boolean
        Try
            Dim LastDate As DateTime = LoadCheckDate()
            Dim banderaFechas As Integer = 0
            If CancelacionConfigInfo.DailyHour <> "" Then
                Dim DailyHourtmp() As String = CancelacionConfigInfo.DailyHour.Split("|"c)
                For Each HoraStr As String In DailyHourtmp
                    ' A time-only string parses to today's date, so this counts hours already past
                    ' today that are later than the last run. For example, last run 07:30, hours
                    ' 08:00|14:00, now 09:00: 08:00 counts.
                    If DateTime.Compare(DateTime.Parse(HoraStr), Now) < 0 And DateTime.Compare(LastDate, DateTime.Parse(HoraStr)) < 0 Then
                        banderaFechas = banderaFechas + 1
                    End If
                Next
            End If
            If banderaFechas >= 1 Then
                If ProcessComplete Then
                    Return False
                Else
                    Return True
                End If
            Else
                ' With no overdue hour, the state is marked complete, which stops LookForFacts
                ' retries and lets CheckTime fire at the next window.
                ProcessComplete = True
                Return False
            End If
        Catch ex As Exception
            Log(String.Format("CheckLastProcess: {0}", ex.Message))
        End Try
    End Function


    Private Function LookForFacts() As Boolean
        Try
            Dim LastDate As DateTime = LoadCheckDate()
            Dim MinLastDateFact As TimeSpan
            ' TimeAttemp's time of day serves as the retry delay. With 00:10, a retry happens once
            ' ten minutes have passed since the last run, while CheckAttemps is no more than
            ' Attemps and the work is not complete.
            MinLastDateFact = Now - LastDate
            If MinLastDateFact > CancelacionConfigInfo.TimeAttemp.TimeOfDay And CheckAttemps <= CancelacionConfigInfo.Attemps And Not ProcessComplete Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Log(String.Format("LookForFacts: {0}", ex.Message))
        End Try

    End Function


    Private Function LoadCheckDate() As DateTime
        Try

            If File.Exists(CheckDateFileName) Then
                ' The date is written with CStr and read back with CDate, both using the current
                ' culture.
                Return CDate(File.ReadAllText(CheckDateFileName))
            Else
                ' On the first run the date is set to yesterday, so every hour already past today
                ' counts as overdue.
                Return SaveCheckDate(Now.AddDays(-1))
            End If
        Catch ex As Exception
            Log(String.Format("LoadCheckDate {0}", ex.Message))
            Return Now.AddDays(-1)
        End Try
    End Function

    Private Function SaveCheckDate(ByVal CheckDate As DateTime) As DateTime
        Try
            ' Because this resets CheckAttemps, callers that count a failure increment it after
            ' calling this.
            CheckAttemps = 0
            File.WriteAllText(CheckDateFileName, CStr(CheckDate))
        Catch ex As Exception
            Log(String.Format("SaveCheckDate {0}", ex.Message))
        End Try
        Return CheckDate
    End Function
    Private Function IsAutomaticEnabled() As Boolean
        Return StartBarButtonItem.ImageOptions.LargeImageIndex <> 2
    End Function

#End Region

#Region "Methods Monitoreo"
    Private Sub ListOfCatch(ByVal str As List(Of String))
        For Each logstr As String In str
            Call Log(logstr)
        Next
    End Sub

    Private Sub Initialize()
        Try
            CancelacionConfigBAL = New CLS_CancelacionConfig_BAL()
            CancelacionConfigInfo = CancelacionConfigBAL.LoadConfiguration()

            ' When the configuration enables automatic mode, the simulated Start click starts the
            ' timer at launch.
            If CancelacionConfigInfo.AutomaticEnabled Then StartBarButtonItem.PerformClick()

            CheckDateFileName = Path.Combine(Environment.CurrentDirectory, "MonitoreoFacturas.date")
            Call LoadCheckDate()

        Catch ex As Exception
            Throw New Exception(String.Format("Initialize: {0}", ex.Message))
        End Try

    End Sub

    Private Sub Monitorear()
        Call ListViewDoubleBuffered(False)

        Try

            ' If CheckLastProcess returns True, CheckTime and LookForFacts are not called and the
            ' cycle runs. Otherwise CheckTime runs, since CheckLastProcess may have just set
            ' ProcessComplete, and LookForFacts is asked only if neither matched.
            If Not (Not CheckLastProcess() AndAlso Not CheckTime()) OrElse LookForFacts() Then
                Processing = True
                ' Both branches store the current time, so after a failure LookForFacts waits a
                ' full TimeAttemp before retrying.
                If SearchFacturasCancelacion() Then
                    Call SaveCheckDate(Now)
                    CheckAttemps = 0
                    ProcessComplete = True
                Else
                    Call SaveCheckDate(Now)
                    CheckAttemps += 1
                End If
            End If

        Catch ex As Exception
            ' Log rethrows a failed write, so a broken log is still swallowed here.
            Try
                ' A failure is counted only if the cycle had started, not when the exception came
                ' from the checks.
                If Processing Then
                    Call SaveCheckDate(Now)
                    CheckAttemps += 1
                End If
                Log(String.Format("Monitorear: {0}", ex.Message))
            Catch
            End Try
        Finally
            ' Always cleared so the configuration button works again.
            Processing = False
        End Try
    End Sub

    Private Function SearchFacturasCancelacion()
        Try
            ' The cancellation engine's cycle, as CancelaNET's monitor runs it: the customers' answers to the requests in
            ' process, the suppliers' requests to answer, and the requests completed from the received CFDIs.
            Dim Mensajes As New List(Of String)
            Dim CancelacionCFDI As New CLS_CancelacionCFDI()
            ' Both queries run even if the first fails, since the first result is placed after
            ' AndAlso; Correcto is True only when both succeed, and
            ' AutoCompletarInformacionComprobantes does not affect it.
            Dim Correcto As Boolean = CancelacionCFDI.ConsultarRespuestasPendientesDeClientes(0, Mensajes)
            Correcto = CancelacionCFDI.ConsultarRespuestasPendientesAProveedores(Mensajes) AndAlso Correcto
            CancelacionCFDI.AutoCompletarInformacionComprobantes()
            Call ListOfCatch(Mensajes)
            ' CheckAttemps here is still the count before Monitorear adds this failure.
            Log(If(Correcto, "El proceso se realizó correctamente!", String.Format("El proceso tuvo un error! - Reintento {0}", CheckAttemps)))
            Return Correcto
        Catch ex As Exception
            Throw New Exception(String.Format("SearchFacturasCancelacion: {0}", ex.Message))
        End Try

    End Function
#End Region

End Class
End Namespace
