''' <summary>
''' Runs a DevExpress wizard that checks the machine, then downloads a new version of the program
''' named by SatelliteName and swaps it in, restoring the old files on failure. The welcome page
''' runs four checks in turn on a background thread and ANDs them into verifyOK. Committing the
''' verify page runs FindSatellite(True), which starts a chain where each step calls the next at the
''' end of its Try. A failing step marks itself interrupted and calls ReverseStep with its stage,
''' which undoes earlier work using listFiles, listOldFiles and the backup zip. Background code
''' reaches the UI through CallBack.FireEvent tags, and the steps from KillProcess through
''' ExecuteCHK poll isCancelled after showing their stage.
''' </summary>
Public Class xCNC280010
#Region " Variables Generales Y Propiedades "

    Public Property SatelliteName As String
    Public Property SatelliteVersion As String
    ''' <summary>
    ''' Required by BackupDB, which fails the step when it is Nothing, and passed to the in-process
    ''' CHK_NET verification in ExecuteCHK.
    ''' </summary>
    Public Property ProyectInfo As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo

    ''' <summary>
    ''' Becomes part of the backup folder and zip names built in Load, so each old version gets its
    ''' own BackUp_ entry; it is also passed as OldVersion to xCNC290010.
    ''' </summary>
    Public Property oldVersion As String

    Private _Automatic As String
    ''' <summary>
    ''' The Boolean is kept in its string form and converted back with CBool on every read.
    ''' </summary>
    Public Property Automatic As Boolean
        Get
            Return CBool(_Automatic)
        End Get
        Set(value As Boolean)
            _Automatic = CStr(value)
        End Set
    End Property

    ''' <summary>
    ''' CheckConnection and FindSatellite each replace this with a fresh instance, so the verify run
    ''' and the update run each start from their default step lists.
    ''' </summary>
    Dim ProcessClass As Classes.CLS_Process

    Dim myWebClient As System.Net.WebClient
    Dim IsReversing As Boolean = False
    ''' <summary>
    ''' Names of downloaded files that MoveFiles actually moved into MainPath;
    ''' ReturnToFolderDownloadedFiles uses it to take exactly those back out on revert.
    ''' </summary>
    Dim listFiles As New List(Of String)
    Const WebServiceUser As String = "usuario_servicio"
    Const WebServicePass As String = "<WEB_SERVICE_PASSWORD>"
    ''' <summary>
    ''' Current download attempt, starting at 1; tryReDownload raises it and stops retrying once it
    ''' reaches 5, so at most five attempts are made. Nothing in this class resets it.
    ''' </summary>
    Dim NumIntentos As Integer = 1
    ''' <summary>
    ''' True only after DeleteZip completes or the in-process CHK_NET verification succeeds; while
    ''' it is False, InstallWizardPage_PageValidating replaces the completion text with the failure
    ''' summary.
    ''' </summary>
    Public Result As Boolean
    ''' <summary>
    ''' Filled by FindSatellite and read later for the bulletin URL, the rules and the file list
    ''' that AddListDLL registers.
    ''' </summary>
    Dim InstalacionInfo As ProductsService.CLS_InstalacionInfo
    Dim BoletinText As String = ""
    ''' <summary>
    ''' Names of current files moved or copied into the backup folder by BackCurrentVersion;
    ''' ReturnBackupDLLtoOrigin moves them back, and MoveFileToDirectory only overwrites an existing
    ''' destination whose name appears here.
    ''' </summary>
    Dim listOldFiles As New List(Of String)
    ''' <summary>
    ''' Rules with Accion 2 name the program ExecuteCHK runs, and any rule with Accion 3 makes
    ''' BackupDB skip its own database backup.
    ''' </summary>
    Dim Rules As ProductsService.CLS_ReglaInfo()
    ''' <summary>
    ''' Set when the update starts and cleared by ReverseStep or when download retries run out; it
    ''' decides whether Cancel asks for confirmation or closes at once.
    ''' </summary>
    Dim IsProcessing As Boolean = False
    ''' <summary>
    ''' Set only by the cancel confirmation; a step that sees it throws, its Catch calls
    ''' ReverseStep, and ReverseStep then closes the form.
    ''' </summary>
    Dim isCancelled As Boolean = False
    ''' <summary>
    ''' Starts from the connection result and is ANDed with each later check; it drives both the
    ''' page skip after the checks and the confirmation in SelectedPageChanging.
    ''' </summary>
    Dim verifyOK As Boolean = False


#End Region
#Region "Controles y References"
    ''' <summary>
    ''' Runs work on a separate thread and raises GralCallBack for each FireEvent; background steps
    ''' reach the wizard controls through CallBack_GralCallBack.
    ''' </summary>
    Dim CallBack As PROCNASA.BackgroundTask.CLS_BackgroundCallBack
    Dim LoadingSplash As PROCNASA.Controls.CTRL_LoadingSplash
#End Region
#Region " Eventos Forma "
    Private Sub xCNC270010_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            Me.FormNameBarStaticItem.Caption = Me.Name
            Me.InstallWizardControl.NextText = "Instalar"
            ' FindSatellite runs first and synchronously so BoletinText and the bulletin button
            ' are set before the welcome text is formatted; with False it fires no CallBack
            ' events, which is why CallBack can be created only afterwards.
            Me.FindSatellite(False)

            Me.WelcomeLabelControl.Text = String.Format(Me.WelcomeLabelControl.Text, SatelliteName, BoletinText)
            Me.CompletationLabelControl.Text = String.Format(Me.CompletationLabelControl.Text, SatelliteName)

            ' Every later step reads these shared PathFiles fields. DownloadFullFolderName ends
            ' with a separator because ReturnToFolderDownloadedFiles appends file names to it by
            ' plain concatenation. Example: for SatelliteName X and oldVersion 2.1, the backup
            ' folder is <start>\_VersionesMinetra\VersionAnterior\BackUp_X2.1 and its zip
            ' BackUp_X2.1.zip.
            Classes.CLS_Process.PathFiles.MainPath = IO.Path.GetFullPath(Application.StartupPath)
            Classes.CLS_Process.PathFiles.DownloadFullFolderName = IO.Path.Combine(Classes.CLS_Process.PathFiles.MainPath, "_VersionesMinetra", "Downloads") & IO.Path.DirectorySeparatorChar
            Classes.CLS_Process.PathFiles.DownloadFullFileName = $"{Classes.CLS_Process.PathFiles.DownloadFullFolderName}{SatelliteName}.zip"
            Classes.CLS_Process.PathFiles.BackupFullFolderName = IO.Path.Combine(Classes.CLS_Process.PathFiles.MainPath, "_VersionesMinetra", "VersionAnterior", $"BackUp_{SatelliteName}{oldVersion}")
            Classes.CLS_Process.PathFiles.BackupFullFileName = IO.Path.Combine(Classes.CLS_Process.PathFiles.MainPath, "_VersionesMinetra", "VersionAnterior", $"BackUp_{SatelliteName}{oldVersion}.zip")

            'Inizializamos el hilo secundario
            Me.CallBack = New PROCNASA.BackgroundTask.CLS_BackgroundCallBack
            ' This handler receives every FireEvent raised from the background thread.
            AddHandler CallBack.GralCallBack, AddressOf CallBack_GralCallBack
            'Inicializamos el control
            Me.LoadingSplash = New PROCNASA.Controls.CTRL_LoadingSplash(Me, PROCNASA.Controls.CTRL_LoadingSplash.eLoadingType.Bar, DevExpress.Utils.HorzAlignment.Default)

        Catch ex As Exception
            MessageBox.Show($"xCNC280010_Load:{ex.Message}", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the welcome page starts the checks on a background thread; CheckConnection chains
    ''' the other three through Finally blocks and ends with FINISVERIFY, which picks the next page.
    ''' </summary>
    Private Sub WelcomeWizardPage1_PageCommit(sender As Object, e As EventArgs) Handles WelcomeWizardPage1.PageCommit
        Try

            Me.InstallWizardControl.NextText = "Actualizar"
            Me.InstallWizardControl.FinishText = "Finalizar"

            ' Set before background work starts, since the chained steps also write to DevExpress
            ' grid rows directly from the worker thread.
            DevExpress.Data.CurrencyDataController.DisableThreadingProblemsDetection = True
            CallBack.RunMethod(New Threading.Thread(Sub() CheckConnection()))

        Catch ex As Exception
            MessageBox.Show($"WelcomeWizardPage1_PageCommit: {ex.Message}", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Committing the verify page starts the full update on the background thread; IsProcessing is
    ''' set first so that a Cancel click during the run asks for confirmation instead of closing.
    ''' </summary>
    Private Sub VerifyWizardPage_PageCommit(sender As Object, e As EventArgs) Handles VerifyWizardPage.PageCommit
        Try
            IsProcessing = True
            InstallWizardControl.NextText = "Siguiente"
            DevExpress.Data.CurrencyDataController.DisableThreadingProblemsDetection = True
            CallBack.RunMethod(New Threading.Thread(Sub() Me.FindSatellite(True)))

        Catch ex As Exception

        End Try
    End Sub

    Private Sub BoletinSimpleButton_Click(sender As Object, e As EventArgs) Handles BoletinSimpleButton.Click
        Try
            ' bEnableEvents doubles as a reentry guard: a second click while the first is being
            ' handled is ignored, and Finally always turns it back on.
            If Me.bEnableEvents Then
                Me.bEnableEvents = False
                If Not String.IsNullOrEmpty(InstalacionInfo.URLBoletin) Then
                    Process.Start(InstalacionInfo.URLBoletin)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show($"BoletinSimpleButton_Click: {ex.Message}", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            Me.bEnableEvents = True
        End Try
    End Sub

    Private Sub VerifySimpleButton_Click(sender As Object, e As EventArgs) Handles VerifySimpleButton.Click
        Try
            ' Unlike the welcome-page path, this reruns the four checks on the UI thread, so the
            ' form is busy until all of them finish.
            CheckConnection()
        Catch ex As Exception
            MessageBox.Show($"VerifySimpleButton_Click: {ex.Message}", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub VersionesSimpleButton_Click(sender As Object, e As EventArgs) Handles VersionesSimpleButton.Click
        Try
            ' Shows xCNC290010 modally with the satellite name and both versions; Using disposes
            ' it once the dialog closes.
            Using xCNC290010 As New xCNC290010
                xCNC290010.SatelliteName = SatelliteName
                xCNC290010.OldVersion = oldVersion
                xCNC290010.NewVersion = SatelliteVersion
                xCNC290010.ShowDialog()
            End Using
        Catch ex As Exception
            MessageBox.Show($"VersionesSimpleButton_Click: {ex.Message}", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub InstallWizardControl_CancelClick(sender As Object, e As ComponentModel.CancelEventArgs) Handles InstallWizardControl.CancelClick
        Try

            ' The wizard is never allowed to close by itself. When idle the form is closed
            ' directly. During processing, Yes only sets isCancelled, so the current step finishes
            ' and the next cancel check triggers ReverseStep, which closes the form.
            e.Cancel = True
            If IsProcessing = True Then
                Dim Text = "El proceso de instalación está en curso, esta seguro que desea cancelarlo." & vbCrLf & "Terminado el paso actual se revertira los cambios y a continuación se cerrará el asistente."
                If MessageBox.Show(Text, "Confirmacion de cancelacion.", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                    Me.isCancelled = True
                End If
            Else
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show($"InstallWizardControl_CancelClick: {ex.Message}", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    Private Sub WelcomeLabelControl_HyperlinkClick(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles WelcomeLabelControl.HyperlinkClick
        Try
            ' Opens the link target from the welcome text with the shell; failures are ignored.
            Process.Start(e.Link)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub InstallWizardPage_PageValidating(sender As Object, e As DevExpress.XtraWizard.WizardPageValidatingEventArgs) Handles InstallWizardPage.PageValidating
        Try
            ' Leaving the install page forbids cancelling on the completion page. On failure, the
            ' completion text becomes a cancelled or incomplete header for the satellite followed
            ' by each line returned by ReadLogFile.
            CompletionWizardPage1.AllowCancel = False
            If Not Result Then
                Dim Text As String = String.Empty
                If isCancelled Then
                    Text = "<size=12>Actualización cancelada.<br><size=8>El proceso de actualización de {0}, fue interrumpido por el usuario <br>a continuación se muestra un resumen de las acciones realizadas."
                Else
                    Text = "<size=12>Actualización incompleta.<br><size=8>El proceso de actualización de {0}, no se pudo completar correctamente <br>a continuación se muestra un resumen de las acciones realizadas.  "
                End If

                CompletationLabelControl.Text = String.Format(Text, SatelliteName) + vbCrLf + String.Join(vbCrLf, Classes.CLS_Process.ReadLogFile())
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region
#Region "Metodos Generales"

    Private Sub CallBack_GralCallBack(sender As Object, e As PROCNASA.BackgroundTask.CLS_BackgroundResponse)
        Try

            ' Dispatches background notifications by their StepCustom tag. BEGIN disables events,
            ' the REFRESH tags rebind a grid and move its focus, ERROR shows the message and hides
            ' the splash, and FINISVERIFY picks the page that follows the checks. Unknown tags are
            ' ignored.
            Select Case e.Response.StepCustom
                Case "BEGIN"
                    Me.bEnableEvents = False

                Case "REFRESHVIEW"
                    RefreshView(e.Response.IntValue, e.Response.Obj)

                Case "REFRESHVERIFYVIEW"
                    RefreshVerifyView(e.Response.IntValue, e.Response.Obj)

                Case "ERROR"
                    Me.bEnableEvents = True
                    Me.LoadingSplash.Hide()
                    MessageBox.Show(e.Response.MssgGral, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Case "FINISVERIFY"
                    Me.bEnableEvents = True
                    Me.SkipVerifyPage(e.Response.BoolValue)

                Case "FINISHED"
                    Me.bEnableEvents = True
                    ' Next opens on the install page whether or not the run succeeded;
                    ' PageValidating then builds the summary from Result.
                    Me.InstallWizardPage.AllowNext = True
                    Me.LoadingSplash.Hide()

                Case Else

            End Select


        Catch ex As Exception
            MessageBox.Show($"CallBack_GralCallBack: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' First of four checks run in a fixed order. Each one calls the next from its Finally, so
    ''' every check runs and reports even when an earlier one fails or throws. Each sets its verify
    ''' row to Completed or Error and folds its result into verifyOK.
    ''' </summary>
    Private Sub CheckConnection()
        Try
            CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "BEGIN"})
            ProcessClass = New Classes.CLS_Process
            ProcessClass.FillDefaultStepsVerify()
            ' The first step has no previous one, so 0 is cast to VerifySteps for that argument.
            ProcessClass.ChangeStepVerify(CType(0, Classes.CLS_Process.VerifySteps), Classes.CLS_Process.VerifySteps.PermissionFolder, Classes.CLS_Process.VerifySteps.Connection, "Revisando conexión.")

            ' IntValue is the 1-based row to focus, and the table itself travels in Obj; the
            ' connection check is row 1.
            Me.CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "REFRESHVERIFYVIEW", .IntValue = 1, .Obj = Classes.CLS_Process.VerifyTable})
            Dim MssgV As String = String.Empty
            Dim StatusVerify As Boolean = Classes.CLS_ProductsProcess.IsConectedToInternet()
            MssgV = IIf(StatusVerify, "OK", "El equipo no esta conectado a internet. Favor de verificar su conexion y que esta tenga acceso a internet.")
            ' The connection check assigns verifyOK outright, discarding any result from an
            ' earlier run; the later checks only AND into it.
            verifyOK = StatusVerify
            ' IIf evaluates both branches and returns Object, which is converted back to
            ' StatusStepType for the call.
            Me.ProcessClass.ChangeVerifyStatusStep(Classes.CLS_Process.VerifySteps.Connection, IIf(StatusVerify, Classes.CLS_Process.StatusStepType._Completed, Classes.CLS_Process.StatusStepType._Error), MssgV)

        Catch ex As Exception
            Me.ProcessClass.ChangeVerifyStatusStep(Classes.CLS_Process.VerifySteps.Connection, Classes.CLS_Process.StatusStepType._Error, $"No se pudo validar el requerimiento: [{ex.Message}]")
        Finally
            ' Runs from Finally so the permission check happens even after an exception here.
            DiskPermission()
        End Try
    End Sub


    Private Sub DiskPermission()
        Try
            Me.ProcessClass.ChangeStepVerify(Classes.CLS_Process.VerifySteps.Connection, Classes.CLS_Process.VerifySteps.PermissionFolder, Classes.CLS_Process.VerifySteps.PermissionFolder, "Revisando permiso a la carpeta.")
            Me.CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "REFRESHVERIFYVIEW", .IntValue = 2, .Obj = Classes.CLS_Process.VerifyTable})

            Dim StatusVerify As Boolean = False
            Dim MssgV As String = String.Empty
            Try
                ' The check passes when the access rules of the main path can be read; any
                ' exception from GetAccessControl counts as a failure instead of aborting the
                ' check.
                Dim Check = IO.Directory.GetAccessControl(Classes.CLS_Process.PathFiles.MainPath)
                StatusVerify = True
            Catch ex As Exception
                StatusVerify = False
            End Try

            MssgV = IIf(StatusVerify, "OK", "No se tiene permisos de escritura en la ruta principal de instalación.")
            ' IIf(verifyOK, StatusVerify, verifyOK) is a logical AND: once any check has failed,
            ' verifyOK stays False.
            verifyOK = IIf(verifyOK, StatusVerify, verifyOK)
            Me.ProcessClass.ChangeVerifyStatusStep(Classes.CLS_Process.VerifySteps.PermissionFolder, IIf(StatusVerify, Classes.CLS_Process.StatusStepType._Completed, Classes.CLS_Process.StatusStepType._Error), MssgV)

        Catch ex As Exception
            Me.ProcessClass.ChangeVerifyStatusStep(Classes.CLS_Process.VerifySteps.PermissionFolder, Classes.CLS_Process.StatusStepType._Error, $"No se pudo validar el requerimiento: [{ex.Message}]")
        Finally
            DiskSpace()
        End Try
    End Sub

    Private Sub DiskSpace()
        Try
            Me.ProcessClass.ChangeStepVerify(Classes.CLS_Process.VerifySteps.PermissionFolder, Classes.CLS_Process.VerifySteps.PermissionFolder, Classes.CLS_Process.VerifySteps.AvaliableSpace, "Revisando cantidad de espacio disponible.")
            Me.CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "REFRESHVERIFYVIEW", .IntValue = 3, .Obj = Classes.CLS_Process.VerifyTable})

            Dim DbSize As Integer = Classes.CLS_ProductsProcess.CheckSizeDB()
            ' The drive is taken from the first character of MainPath, so this expects a path that
            ' starts with a drive letter.
            Dim letteDrives As String = Classes.CLS_Process.PathFiles.MainPath.Substring(0, 1)
            Dim myDriveInfo As New IO.DriveInfo(letteDrives)
            Dim StatusVerify As Boolean = False
            Dim MssgV As String = String.Empty
            ' When the drive is not ready, StatusVerify stays False and the step is marked Error.
            If myDriveInfo.IsReady Then
                Dim availableGigaBytes As Long
                ' 1073741824 is 2^30, the number of bytes in a gigabyte. CLng rounds to nearest
                ' with ties to even, so 1.4 GB free gives 1 and fails the > 1 test, while 1.6 GB
                ' gives 2 and passes.
                availableGigaBytes = CLng(myDriveInfo.AvailableFreeSpace / 1073741824)
                If availableGigaBytes > 1 Then
                    StatusVerify = True
                Else
                    MssgV = "El equipo no cuenta con la memoria necesaria. Se recomienda tener al menos 1Gb disponible para un correcto funcionamiento."
                End If
                ' A shortfall against the database size fails the check only when the database is
                ' local; for a remote server it only replaces the message and leaves the status
                ' from above. Example: 5 GB free with DbSize 8 fails on a local database but stays
                ' Completed for a remote one.
                If availableGigaBytes < DbSize Then
                    If Classes.CLS_ProductsProcess.IsLocalDB() Then
                        StatusVerify = False
                        MssgV = $"El equipo no cuenta con la memoria necesaria para el respaldo de bd. Espacio requerido {DbSize}Gb aprox."
                    Else
                        MssgV = $"Considere tener al menos {DbSize}Gb de espacio diponible en el servidor de BD para los respaldos"
                    End If
                End If
            End If
            verifyOK = IIf(verifyOK, StatusVerify, verifyOK)
            Me.ProcessClass.ChangeVerifyStatusStep(Classes.CLS_Process.VerifySteps.AvaliableSpace, IIf(StatusVerify, Classes.CLS_Process.StatusStepType._Completed, Classes.CLS_Process.StatusStepType._Error), IIf(MssgV = String.Empty, "OK", MssgV))
        Catch ex As Exception
            Me.ProcessClass.ChangeVerifyStatusStep(Classes.CLS_Process.VerifySteps.AvaliableSpace, Classes.CLS_Process.StatusStepType._Error, $"No se pudo validar el requerimiento: [{ex.Message}]")
        Finally
            BackupPermission()
        End Try
    End Sub


    Private Sub BackupPermission()
        Try
            Me.ProcessClass.ChangeStepVerify(Classes.CLS_Process.VerifySteps.AvaliableSpace, Classes.CLS_Process.VerifySteps.PermissionFolder, Classes.CLS_Process.VerifySteps.BackupPermission, "Revisando permisivo de respaldo de BD.")
            Me.CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "REFRESHVERIFYVIEW", .IntValue = 4, .Obj = Classes.CLS_Process.VerifyTable})

            Dim StatusVerify As Boolean = False
            Dim MssgV As String = String.Empty
            ' The result comes straight from HasBackupPermission; a False still lets the chain
            ' finish and only lowers verifyOK.
            StatusVerify = Classes.CLS_ProductsProcess.HasBackupPermission()
            MssgV = IIf(StatusVerify, "OK", "El usuario actual no tiene permisos para respaldar la Base de datos. Poder realizar un respaldo permite la restauracion del sitema en caso de un error.")
            verifyOK = IIf(verifyOK, StatusVerify, verifyOK)
            Me.ProcessClass.ChangeVerifyStatusStep(Classes.CLS_Process.VerifySteps.BackupPermission, IIf(StatusVerify, Classes.CLS_Process.StatusStepType._Completed, Classes.CLS_Process.StatusStepType._Error), MssgV)

        Catch ex As Exception
            Me.ProcessClass.ChangeVerifyStatusStep(Classes.CLS_Process.VerifySteps.BackupPermission, Classes.CLS_Process.StatusStepType._Error, $"No se pudo validar el requerimiento: [{ex.Message}]")
        Finally
            ' Sent after all four checks have reported, so the verify page's Next opens only at
            ' the end.
            Me.CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "REFRESHVERIFYVIEW", .IntValue = 99, .Obj = Classes.CLS_Process.VerifyTable}) 'Actualizando indice del Grid

            ' Sent last; a True value makes SkipVerifyPage jump straight to the install page.
            Me.CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "FINISVERIFY", .BoolValue = verifyOK})

        End Try
    End Sub

    ''' <summary>
    ''' Page 2 follows the verify page. When all checks passed the verify page is skipped; otherwise
    ''' the user stays on page 1 to read the failures.
    ''' </summary>
    Private Sub SkipVerifyPage(SkipPage As Boolean)
        If SkipPage Then
            Me.InstallWizardControl.SelectedPageIndex = 2
        Else
            Me.InstallWizardControl.SelectedPageIndex = 1
        End If

    End Sub

    'Iniciemos el proceso de Instalacion
    'Primer paso buscar en internet la nueva version disponible
    Private Sub FindSatellite(CompleteInstall As Boolean)
        Try
            ' Load calls this with CompleteInstall False to fill the welcome text; the verify page
            ' calls it with True to run the whole update. Without internet the form closes,
            ' through BeginInvoke when running off the UI thread, because a form is closed from
            ' its own thread.
            If Not Classes.CLS_ProductsProcess.IsConectedToInternet() Then
                MessageBox.Show("No se ha establecido conexión con www.actualizaciones.example", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                If Me.InvokeRequired Then Me.BeginInvoke(Sub() Me.Close()) Else Me.Close()
                Exit Sub
            End If

            ' The image collection goes to CLS_Process before a new instance fills the default
            ' update steps.
            Classes.CLS_Process.StatusImageCollection = StatusImageCollection
            ProcessClass = New Classes.CLS_Process
            ProcessClass.FillDefaultStepsUpdate()
            ' Only the full run fires events, because the Load call happens before CallBack
            ' exists.
            If CompleteInstall Then Me.CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "REFRESHVIEW", .IntValue = 1, .Obj = Classes.CLS_Process.ProcessTable})

            ' Each call queries again for the download URL, bulletin, rules and file list of this
            ' satellite and version, so the update uses the answer current at that moment.
            InstalacionInfo = Classes.CLS_ProductsProcess.GetURLBySatelliteVersion(SatelliteName, SatelliteVersion)
            Rules = InstalacionInfo.Reglas

            Classes.CLS_Process.SatelliteInfo = New Classes.CLS_SatelliteInfo
            With Classes.CLS_Process.SatelliteInfo
                .Satellite = InstalacionInfo.Producto
                .Version = InstalacionInfo.Version
                .URL = InstalacionInfo.URLDescarga
            End With
            ' A log file name left set from an earlier run is cleared before this run starts.
            If Not String.IsNullOrEmpty(Classes.CLS_Process.PathFiles._LogFullFileName) Then Classes.CLS_Process.PathFiles._LogFullFileName = String.Empty
            ' BoletinText is read only by the welcome-text format in Load, so setting it matters
            ' only on the first call.
            If Not String.IsNullOrEmpty(InstalacionInfo.Boletin) Then BoletinText = $"Boletin: {vbCrLf}{InstalacionInfo.Boletin}"
            If Not String.IsNullOrEmpty(InstalacionInfo.URLBoletin) Then BoletinSimpleButton.Visible = True
            'Fin
            ProcessClass.SetProgressToStep(Classes.CLS_Process.StepType.SearchSatellite, 100)
            ProcessClass.SetMessageToStep(Classes.CLS_Process.StepType.SearchSatellite, "Busqueda Finalizada")
            ' The search step is marked finished before the URL check, so a missing URL still
            ' shows the step at 100 and then aborts through the Catch.
            If String.IsNullOrEmpty(Classes.CLS_Process.SatelliteInfo.URL) Then Throw New Exception("No se pudo recuperar la descarga.")
            If CompleteInstall = True Then Call DownloadVersion()

        Catch ex As Exception
            ' When called from Load the form is not shown yet, so closing is deferred to the Shown
            ' event; the wrapped exception then reaches the caller's handler.
            AddHandler Me.Shown, Sub() Me.Close()
            Throw New Exception($"FindSatellite: {ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' Signals the end of an asynchronous download to DownloadVersion, which waits on it from the
    ''' background thread while the UI stays free; Download sets it and records the outcome in
    ''' downloadFailed.
    ''' </summary>
    Dim completeEvent As New System.Threading.ManualResetEventSlim(False)
    Dim downloadFailed As Boolean = False

    Sub DownloadVersion()
        Try
            ' Only the first attempt advances the step; retries only rewrite the message in row 1,
            ' the download row.
            If NumIntentos = 1 Then
                ProcessClass.ChangeStep(Classes.CLS_Process.StepType.SearchSatellite, Classes.CLS_Process.StatusStepType._Completed, Classes.CLS_Process.StepType.DownloadSatellite, "Descargando...")
            Else
                Classes.CLS_Process.ProcessTable.Rows(1)("Mensaje") = $"Reintento {NumIntentos} ..."
            End If
            Me.CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "REFRESHVIEW", .IntValue = 2, .Obj = Classes.CLS_Process.ProcessTable})

            If Not IO.Directory.Exists(Classes.CLS_Process.PathFiles.DownloadFullFolderName) Then
                IO.Directory.CreateDirectory(Classes.CLS_Process.PathFiles.DownloadFullFolderName)
            End If
            ' Reset before each attempt so that a Set left from an earlier attempt cannot release
            ' Wait early.
            completeEvent.Reset()
            downloadFailed = False
            ' A non-empty zip left from an earlier run is reused without downloading, which is why
            ' DeleteDownloadedFiles keeps the zip on revert; an empty one is deleted and fetched
            ' again.
            If IO.File.Exists(Classes.CLS_Process.PathFiles.DownloadFullFileName) AndAlso New IO.FileInfo(Classes.CLS_Process.PathFiles.DownloadFullFileName).Length > 0 Then
                ProcessClass.SetProgressToStep(Classes.CLS_Process.StepType.DownloadSatellite, 100)
                ProcessClass.SetMessageToStep(Classes.CLS_Process.StepType.DownloadSatellite, "Descarga Finalizada")

                ProcessGridView.SetRowCellValue(1, ProcesoGridColumn, 100)
                completeEvent.Set()
            Else
                If IO.File.Exists(Classes.CLS_Process.PathFiles.DownloadFullFileName) Then
                    IO.File.Delete(Classes.CLS_Process.PathFiles.DownloadFullFileName)
                End If
                myWebClient = New System.Net.WebClient()
                AddHandler myWebClient.DownloadProgressChanged, AddressOf Downloading
                AddHandler myWebClient.DownloadFileCompleted, AddressOf Download
                myWebClient.Credentials = New System.Net.NetworkCredential("<DOWNLOAD_USER>", "<DOWNLOAD_PASSWORD>")
                ' DownloadFileAsync returns at once; progress arrives in Downloading and
                ' completion in Download.
                myWebClient.DownloadFileAsync(New Uri(Classes.CLS_Process.SatelliteInfo.URL), Classes.CLS_Process.PathFiles.DownloadFullFileName)

                completeEvent.Wait()
                If downloadFailed Then Throw New Exception("La descarga no se completó correctamente.")
            End If

            Me.Downloaded()


        Catch ex As Exception
            ' Any failure, including the downloadFailed check above, goes to tryReDownload, which
            ' calls DownloadVersion again, so retries nest as recursive calls rather than running
            ' in a loop.
            Call tryReDownload()
        End Try
    End Sub

    Sub Download(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)
        ' An error and a cancellation both count as failure; the flag is written before Set so the
        ' waiting thread reads the final value.
        downloadFailed = (e.Error IsNot Nothing OrElse e.Cancelled)
        completeEvent.Set()
    End Sub

    Private Sub tryReDownload()
        Try
            ' With NumIntentos at 1 to 4 this deletes any partial zip, resets row 1 to 0 and tries
            ' again; at 5 it stops, clears IsProcessing and allows Cancel so the user can leave
            ' the wizard.
            If NumIntentos < 5 Then
                NumIntentos += 1
                If IO.File.Exists(Classes.CLS_Process.PathFiles.DownloadFullFileName) Then
                    IO.File.Delete(Classes.CLS_Process.PathFiles.DownloadFullFileName)
                End If

                ProcessClass.SetProgressToStep(Classes.CLS_Process.StepType.DownloadSatellite, 0)
                ProcessClass.ChangeStatusStep(Classes.CLS_Process.StepType.DownloadSatellite, Classes.CLS_Process.StatusStepType._Processing)

                ProcessGridView.SetRowCellValue(1, ProcesoGridColumn, 0)
                Application.DoEvents()

                Me.DownloadVersion()
            Else
                Me.IsProcessing = False
                InstallWizardPage.AllowCancel = True
                ProcessClass.InterruptStep(Classes.CLS_Process.StepType.DownloadSatellite, "[Error en la descarga...]")
                MessageBox.Show("El Proceso de descarga no se pudo completar correctamente, por favor vuelva a internarlo más tarde.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If


        Catch ex As Exception

            Me.IsProcessing = False
            ProcessClass.InterruptStep(Classes.CLS_Process.StepType.DownloadSatellite, $"[Error en la descarga...] {ex.Message}")
            Classes.CLS_Process.WriteOnLog($"[{Date.Now.ToLocalTime}] Proceso Interrumpido. Error:{ex.Message}")
            Me.CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgGral = $"El Proceso de descarga no se pudo completar correctamente: {ex.Message}"})
        End Try
    End Sub

    Sub Downloading(sender As Object, e As System.Net.DownloadProgressChangedEventArgs)
        Try
            ' The download was started from the background thread, so the grid update is posted to
            ' the UI thread with BeginInvoke; exceptions are ignored and never stop the download.
            Me.BeginInvoke(Sub()
                               ProcessGridView.SetRowCellValue(1, ProcesoGridColumn, e.ProgressPercentage)
                               Application.DoEvents()
                           End Sub)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reached after either a reused zip or a finished download. It rechecks that the zip exists
    ''' and is non-empty before going on, and retries otherwise.
    ''' </summary>
    Sub Downloaded()

        ProcessClass.SetProgressToStep(Classes.CLS_Process.StepType.DownloadSatellite, 100)
        ProcessClass.SetMessageToStep(Classes.CLS_Process.StepType.DownloadSatellite, "Descarga Finalizada")

        Me.CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "REFRESHVIEW", .IntValue = 2, .Obj = Classes.CLS_Process.ProcessTable})
        If IO.File.Exists(Classes.CLS_Process.PathFiles.DownloadFullFileName) AndAlso New IO.FileInfo(Classes.CLS_Process.PathFiles.DownloadFullFileName).Length > 0 Then
            Call KillProcess()
        Else
            Call tryReDownload()
        End If
    End Sub

    Private Sub KillProcess()
        Try
            ' This stage records its progress under StepType.UnzipSatellite and grid row 2. The
            ' StepType labels are reused for the backup-phase stages, while the later stages use
            ' StepTypeUpdate values cast to StepType.
            ProcessClass.ChangeStep(Classes.CLS_Process.StepType.DownloadSatellite, Classes.CLS_Process.StatusStepType._Completed, Classes.CLS_Process.StepType.UnzipSatellite, String.Empty)
            Me.CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "REFRESHVIEW", .IntValue = 3, .Obj = Classes.CLS_Process.ProcessTable})
            If Me.isCancelled Then Throw New Exception("Proceso cancelado por el usuario.")

            Dim myMsg As String = String.Empty
            ' Ans starts at Retry so that, when the satellite is not running, the code proceeds
            ' without asking; only a Cancel answer stops the update.
            Dim Ans As DialogResult = DialogResult.Retry
            Dim P As Process = GetRunningSatelite()
            If Not IsNothing(P) Then
                myMsg = $"Es necesario cerrar el programa de {SatelliteName}, No podrá  utilizar este satellite  hasta concluir la actualización.{Environment.NewLine}Presione Reintentar parara cerrar la aplicacion y continuar.{Environment.NewLine}Presione Cancelar para suspender la actualización"
            End If

            If Not String.IsNullOrEmpty(myMsg) Then
                Ans = MessageBox.Show(myMsg, "Confirmacion", MessageBoxButtons.RetryCancel, MessageBoxIcon.Question)
            End If

            If Not Ans = DialogResult.Retry Then
                Throw New Exception("Cancelado por Usuario")
            End If

            If Not IsNothing(P) Then
                ' WaitForExit follows Kill so the program's files are released before
                ' BackCurrentVersion moves them.
                P.Kill()
                P.WaitForExit()
            End If

            ProcessClass.SetProgressToStep(Classes.CLS_Process.StepType.UnzipSatellite, 100)
            ProcessClass.SetMessageToStep(Classes.CLS_Process.StepType.UnzipSatellite, "Procesos finalizados")
            ProcessGridView.SetRowCellValue(2, ProcesoGridColumn, 100)
            Application.DoEvents()

            Call BackCurrentVersion()

        Catch ex As Exception
            ProcessClass.InterruptStep(Classes.CLS_Process.StepType.UnzipSatellite, $"Proceso interrumpido. Error: {ex.Message}")
            ' Nothing in MainPath has changed yet, so this revert only deletes extracted download
            ' files.
            ReverseStep(Classes.CLS_Process.StepTypeUpdate.KillProcess)

            Classes.CLS_Process.WriteOnLog($"[{Date.Now.ToLocalTime}] Proceso Interrumpido. Error:{ex.Message}")
            Me.CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "REFRESHVIEW", .IntValue = 3, .Obj = Classes.CLS_Process.ProcessTable})
        End Try
    End Sub


    ''' <summary>
    ''' Returns the first process with the satellite's name whose executable is
    ''' MainPath\&lt;name&gt;.exe, so copies running from other folders are ignored; it returns
    ''' Nothing when none match.
    ''' </summary>
    Private Function GetRunningSatelite() As Process
        Try
            Dim P As Process = Nothing
            Dim myProcess As Process() = Process.GetProcessesByName(SatelliteName, Environment.MachineName)
            Try
                ' Length is used as a Boolean, so any non-zero count enters the loop.
                If myProcess.Length Then
                    For j = 1 To myProcess.Length
                        ' All entries share the same process name, so building the expected path
                        ' from entry 0 gives the same path for every entry. Reading MainModule can
                        ' throw for a process this user cannot inspect, and such an error
                        ' propagates.
                        If IO.Path.GetFullPath(myProcess(j - 1).MainModule.FileName) = IO.Path.GetFullPath(IO.Path.Combine(Classes.CLS_Process.PathFiles.MainPath, $"{myProcess(0).ProcessName}.exe")) Then
                            P = myProcess(j - 1)
                            Exit For
                        End If
                    Next
                End If

            Catch ex As Exception
                Throw
            End Try

            GetRunningSatelite = P
        Catch ex As Exception
            ' The message is shown here and the error rethrown, so KillProcess still reverts.
            MessageBox.Show($"GetRunningSatelite:{ex.Message}")
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Only files at the top level of MainPath that the DLL list registers for this satellite are
    ''' backed up; unregistered files are left where they are.
    ''' </summary>
    Private Sub BackCurrentVersion()
        Try
            ProcessClass.ChangeStep(Classes.CLS_Process.StepType.UnzipSatellite, Classes.CLS_Process.StatusStepType._Completed, Classes.CLS_Process.StepType.MoveFiles, "Respaldando")
            Me.CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "REFRESHVIEW", .IntValue = 4, .Obj = Classes.CLS_Process.ProcessTable})
            If Me.isCancelled Then Throw New Exception("Proceso cancelado por el usuario.")

            If Not IO.Directory.Exists(Classes.CLS_Process.PathFiles.BackupFullFolderName) Then
                IO.Directory.CreateDirectory(Classes.CLS_Process.PathFiles.BackupFullFolderName)
            End If

            Dim info As New IO.DirectoryInfo(Classes.CLS_Process.PathFiles.MainPath)
            Dim fileInfo As IO.FileInfo() = info.GetFiles()

            Dim PInfo = Classes.CLS_ProductsDLL.LoadXML()

            If PInfo Is Nothing Then Throw New Exception("Archivo de dependencia de DLL vacio.")

            Dim FilesToMove As New List(Of IO.FileInfo)
            Dim FilesToCopy As New List(Of IO.FileInfo)
            For Each file As IO.FileInfo In fileInfo
                ' A file registered to this satellite and to no other satellite is moved to the
                ' backup. A file also registered to another satellite is copied instead, so that
                ' satellite keeps its copy in MainPath.
                Dim ObjectDllSatelite = PInfo.Find(Function(x) (x.NameSatelite = Me.SatelliteName) AndAlso (x.NameDll = file.Name))
                If Not (ObjectDllSatelite Is Nothing) Then
                    Dim otheSat = PInfo.Find(Function(x) (x.NameSatelite <> Me.SatelliteName) AndAlso (x.NameDll = file.Name))
                    If otheSat Is Nothing Then 'El archivo no hace parte de otro satelite
                        FilesToMove.Add(file)
                    Else
                        FilesToCopy.Add(file)
                    End If
                End If
            Next

            ' Example: 3 files to move and 1 to copy give 4, so each file adds 25 and progress
            ' shows 25, 50, 75, 100. With no files, 1 keeps the division valid and both loops do
            ' nothing.
            Dim totalF = If((FilesToMove.Count > 0) Or (FilesToCopy.Count > 0), FilesToMove.Count + FilesToCopy.Count, 1) 'Para no dividir entre cero.
            Dim PercentBar As Double = 100 / totalF 'Porcentaje de cada barra de avance.
            Dim totalBar As Double = 0
            For Each file As IO.FileInfo In FilesToMove
                MoveFileToDirectory(file.FullName, Classes.CLS_Process.PathFiles.BackupFullFolderName)
                'Agregamos el archivo a la lista de archivos anteriores
                Me.listOldFiles.Add(file.Name)
                totalBar += PercentBar
                ' Int32.Parse receives the rounded Double as text through implicit conversion; for
                ' example, 33.33 rounds to 33.
                ProcessClass.SetProgressToStep(Classes.CLS_Process.StepType.MoveFiles, Int32.Parse(Math.Round(totalBar)))
                ProcessGridView.SetRowCellValue(3, ProcesoGridColumn, Int32.Parse(Math.Round(totalBar)))
                Application.DoEvents()
            Next

            For Each file As IO.FileInfo In FilesToCopy
                CopyFileToDirectory(file.FullName, Classes.CLS_Process.PathFiles.BackupFullFolderName)
                ' Copied files are listed too, so a revert can put the backup back if the new
                ' version replaced them.
                Me.listOldFiles.Add(file.Name)
                totalBar += PercentBar
                ProcessClass.SetProgressToStep(Classes.CLS_Process.StepType.MoveFiles, Int32.Parse(Math.Round(totalBar)))
                ProcessGridView.SetRowCellValue(3, ProcesoGridColumn, Int32.Parse(Math.Round(totalBar)))
                Application.DoEvents()
            Next

            ProcessClass.SetProgressToStep(Classes.CLS_Process.StepType.MoveFiles, 100)
            ProcessClass.SetMessageToStep(Classes.CLS_Process.StepType.MoveFiles, "Respaldando archivos actuales")
            ProcessGridView.SetRowCellValue(3, ProcesoGridColumn, 100)
            Application.DoEvents()

            Call CompressBackupFiles()

        Catch ex As Exception
            ProcessClass.InterruptStep(Classes.CLS_Process.StepType.MoveFiles, $"Proceso interrumpido. Error: {ex.Message}")
            ReverseStep(Classes.CLS_Process.StepTypeUpdate.BackupFiles)
            Me.CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "REFRESHVIEW", .IntValue = 4, .Obj = Classes.CLS_Process.ProcessTable})
        End Try

    End Sub

    ''' <summary>
    ''' Copies a file into a folder, replacing any file of the same name. Nothing happens when the
    ''' source is missing, the folder name is empty, or the source and destination are the same path
    ''' (compared case-insensitively).
    ''' </summary>
    Private Sub CopyFileToDirectory(FileName As String, _Directory As String)
        If (Not String.IsNullOrEmpty(_Directory)) And (IO.File.Exists(FileName)) Then
            Dim FileInfo As New IO.FileInfo(FileName)

            If Not IO.Directory.Exists(_Directory) Then
                IO.Directory.CreateDirectory(_Directory)
            End If

            Dim DestinationFile As String = IO.Path.Combine(_Directory, FileInfo.Name)

            If String.Compare(FileName, DestinationFile, True) = 0 Then
                Exit Sub
            Else
                If IO.File.Exists(DestinationFile) Then
                    IO.File.Delete(DestinationFile)
                End If
                IO.File.Copy(FileName, DestinationFile)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the file was moved. An existing destination is deleted first only if
    ''' its name is in listOldFiles; otherwise the move is skipped and False is returned. A missing
    ''' source, an empty folder name or identical paths leave the Function's default False.
    ''' </summary>
    Private Function MoveFileToDirectory(FileName As String, _Directory As String) As Boolean
        If (Not String.IsNullOrEmpty(_Directory)) And (IO.File.Exists(FileName)) Then
            Dim FileInfo = New IO.FileInfo(FileName)

            If Not IO.Directory.Exists(_Directory) Then
                IO.Directory.CreateDirectory(_Directory)
            End If

            Dim DestinationFile As String = IO.Path.Combine(_Directory, FileInfo.Name)

            If String.Compare(FileName, DestinationFile, True) = 0 Then
            Else
                ' In MoveFiles this lets a new file replace a current one that was copied to the
                ' backup, while a MainPath file with a name not listed there is kept and the new
                ' copy stays in the download folder.
                If IO.File.Exists(DestinationFile) AndAlso listOldFiles.Contains(FileInfo.Name) Then IO.File.Delete(DestinationFile)
                If Not IO.File.Exists(DestinationFile) Then
                    IO.File.Move(FileName, DestinationFile)
                    Return True
                Else
                    Return False
                End If
            End If
        End If
    End Function

    Private Sub CompressBackupFiles()
        Try
            ' BackupFullFileName is a shared field, so a rename here also points unZipBackup at
            ' the timestamped zip.
            ProcessClass.ChangeStep(Classes.CLS_Process.StepType.MoveFiles, Classes.CLS_Process.StatusStepType._Completed, Classes.CLS_Process.StepType.CHK, "Comprimiendo Archivo")
            Me.CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "REFRESHVIEW", .IntValue = 5, .Obj = Classes.CLS_Process.ProcessTable})
            If Me.isCancelled Then Throw New Exception("Proceso cancelado por el usuario.")


            If IO.File.Exists(Classes.CLS_Process.PathFiles.BackupFullFileName) Then
                ' An existing zip with the same name gets a _yyMMdd_hhmm suffix (hh is the 12-hour
                ' clock) inserted before .zip, so earlier backups are kept.
                Classes.CLS_Process.PathFiles.BackupFullFileName = $"{Classes.CLS_Process.PathFiles.BackupFullFileName.Replace(".zip", "")}_{Date.Now.ToString("yyMMdd_hhmm")}.zip"
            End If

            ' If the suffixed name also exists, both the zip and the folder deletion are skipped,
            ' and the files stay in the backup folder.
            If Not IO.File.Exists(Classes.CLS_Process.PathFiles.BackupFullFileName) Then
                Using zip As New Ionic.Zip.ZipFile
                    AddHandler zip.SaveProgress, AddressOf ZipProgress
                    ' Agrega un directorio a un archivo zip y lo guarda asu
                    ' ruta dada
                    zip.AddDirectory(Classes.CLS_Process.PathFiles.BackupFullFolderName)
                    zip.Save(Classes.CLS_Process.PathFiles.BackupFullFileName)
                End Using
                Dim Directory As New IO.DirectoryInfo(Classes.CLS_Process.PathFiles.BackupFullFolderName)
                ' Once zipped, the folder is deleted; unZipBackup recreates it from the zip when
                ' reverting.
                Directory.Delete(True)
            End If
            ProcessClass.SetProgressToStep(Classes.CLS_Process.StepType.CHK, 100)
            ProcessClass.SetMessageToStep(Classes.CLS_Process.StepType.CHK, "Comprimiendo archivos actual")
            ProcessGridView.SetRowCellValue(4, ProcesoGridColumn, 100)
            Application.DoEvents()

            Call BackupDB()

        Catch ex As Exception
            Classes.CLS_Process.WriteOnLog($"[{Date.Now.ToLocalTime}] Proceso Interrumpido. Error:{ex.Message}")
            ProcessClass.InterruptStep(Classes.CLS_Process.StepType.CHK, $"Proceso interrumpido. Error: {ex.Message}")
            ' If saving failed, the folder still holds the files, so this revert moves them back
            ' from there without unzipping.
            ReverseStep(Classes.CLS_Process.StepTypeUpdate.CompressFiles)
            Me.CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "REFRESHVIEW", .IntValue = 2, .Obj = Classes.CLS_Process.ProcessTable})
        End Try
    End Sub

    Private Sub ZipProgress(sender As Object, e As Ionic.Zip.SaveProgressEventArgs)

        If e.EventType = Ionic.Zip.ZipProgressEventType.Saving_AfterWriteEntry Then
            ' Example: after 3 of 8 entries are saved, 37.5 rounds (ties to even) to 38.
            Dim myProcent As Double = (e.EntriesSaved * 100) / e.EntriesTotal
            ProcessClass.SetProgressToStep(Classes.CLS_Process.StepType.CHK, Int32.Parse(Math.Round(myProcent)))
            ProcessGridView.SetRowCellValue(4, ProcesoGridColumn, Int32.Parse(Math.Round(myProcent)))
            Application.DoEvents()
        End If

    End Sub

    Public Sub BackupDB()
        Try
            ' Runs under the StepType.DeleteZip label and grid row 5. The database is backed up
            ' only when no rule has Accion 3, the project databases pass the connection test and
            ' BackupCanBeDone agrees; otherwise the step still completes and moves on.
            ProcessClass.ChangeStep(Classes.CLS_Process.StepType.CHK, Classes.CLS_Process.StatusStepType._Completed, Classes.CLS_Process.StepType.DeleteZip, "Respaldando BD...")
            Me.CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "REFRESHVIEW", .IntValue = 6, .Obj = Classes.CLS_Process.ProcessTable})
            If Me.isCancelled Then Throw New Exception("Proceso cancelado por el usuario.")

            'Respaldo de BD.
            Dim ProjectBusinessLayer As New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project
            If Not (Me.ProyectInfo Is Nothing) Then
                Dim BackupDBOK As Boolean = True
                If (Not (Rules Is Nothing)) AndAlso (Rules.Any(Function(x) x.Accion = 3)) Then BackupDBOK = False 'Si la regla indica respaldo, aquí ya respaldamos.
                If BackupDBOK Then
                    'Verificación de conexion
                    Try
                        ProcessClass.SetMessageToStep(Classes.CLS_Process.StepType.DeleteZip, "Verificando la conectividad con el proyecto.")
                        ProjectBusinessLayer.VerifyConnectionToProjectDatabases(Me.ProyectInfo)
                    Catch ex As Exception
                        Throw New Exception("No fue posible realizar la conexion a las bases de datos de este proyecto, por lo que por el momento no es posible respaldarlo")
                    End Try
                    ' The project's connection strings go into the global CONFIG, which
                    ' BackupProject then receives.
                    PROCNASA.GLOBAL.CONFIG = ProjectBusinessLayer.GetConnectionStringsObject(Me.ProyectInfo)
                    If ProjectBusinessLayer.BackupCanBeDone(Me.ProyectInfo.PasswordServer, Me.ProyectInfo.PasswordUser, Me.ProyectInfo.PasswordPassword, Me.ProyectInfo.EbookDatabase, Me.ProyectInfo.PasswordDatabase, Me.ProyectInfo.EstuderDatabase) Then
                        ProcessClass.SetMessageToStep(Classes.CLS_Process.StepType.DeleteZip, "Respaldando el proyecto...")
                        'Respaldamos el proyecto.
                        ProjectBusinessLayer.BackupProject(PROCNASA.GLOBAL.CONFIG)
                    End If
                End If

            Else
                Throw New Exception("ProjectInfo Vacio.")
            End If

            ProcessClass.SetProgressToStep(Classes.CLS_Process.StepType.DeleteZip, 100)
            ProcessGridView.SetRowCellValue(5, ProcesoGridColumn, 100)
            ProcessClass.SetMessageToStep(Classes.CLS_Process.StepType.DeleteZip, "Proyecto respaldado correctamente.")
            Application.DoEvents()

            Call unZipFile()

        Catch ex As Exception
            Classes.CLS_Process.WriteOnLog($"[{Date.Now.ToLocalTime}] Proceso Interrumpido. Error:{ex.Message}")

            ProcessClass.InterruptStep(Classes.CLS_Process.StepType.DeleteZip, $"Proceso interrumpido. Error: {ex.Message}")
            Me.CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "REFRESHVIEW", .IntValue = 6, .Obj = Classes.CLS_Process.ProcessTable})
            ' Reverting from here also restores the file backup from its zip, because the folder
            ' was deleted after compression.
            ReverseStep(Classes.CLS_Process.StepTypeUpdate.BackupDB)
        End Try
    End Sub


    Public Sub unZipFile()
        Try
            ' StepTypeUpdate values are cast to StepType so the same ProcessClass methods serve
            ' the later stages; this stage is grid row 6.
            ProcessClass.ChangeStep(Classes.CLS_Process.StepType.DeleteZip, Classes.CLS_Process.StatusStepType._Completed, CType(Classes.CLS_Process.StepTypeUpdate.UnzipSatellite, Classes.CLS_Process.StepType), "Descomprimiendo...")
            Me.CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "REFRESHVIEW", .IntValue = 7, .Obj = Classes.CLS_Process.ProcessTable})
            If Me.isCancelled Then Throw New Exception("Proceso cancelado por el usuario.")

            Dim sourceFolderName = Classes.CLS_Process.PathFiles.DownloadFullFolderName
            Dim sourceFileName = Classes.CLS_Process.PathFiles.DownloadFullFileName

            If Not IO.Directory.Exists(sourceFolderName) Then Throw New Exception("No existe la carpeta de descarga.")
            If Not IO.File.Exists(sourceFileName) Then Throw New Exception("No se encontro el zip descargado.")

            If IO.Directory.Exists(sourceFolderName) And IO.File.Exists(sourceFileName) Then
                Using zip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(sourceFileName)
                    AddHandler zip.ExtractProgress, AddressOf ExtractProgress
                    ' Extracts into the download folder itself and overwrites older extracted
                    ' files, so MoveFiles can take every file except the zip from there.
                    Call zip.ExtractAll(sourceFolderName, Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
                    zip.Dispose()
                End Using
            End If

            ProcessClass.SetProgressToStep(CType(Classes.CLS_Process.StepTypeUpdate.UnzipSatellite, Classes.CLS_Process.StepType), 100)
            ProcessGridView.SetRowCellValue(6, ProcesoGridColumn, 100)
            ProcessClass.SetMessageToStep(CType(Classes.CLS_Process.StepTypeUpdate.UnzipSatellite, Classes.CLS_Process.StepType), "Archivos Descomprimidos")
            Application.DoEvents()
            Call MoveFiles()
        Catch ex As Exception
            ProcessClass.InterruptStep(CType(Classes.CLS_Process.StepTypeUpdate.UnzipSatellite, Classes.CLS_Process.StepType), $"Proceso interrumpido. Error: {ex.Message}")
            InstallWizardPage.AllowCancel = True
            Me.CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "REFRESHVIEW", .IntValue = 7, .Obj = Classes.CLS_Process.ProcessTable})
            Application.DoEvents()
            ReverseStep(Classes.CLS_Process.StepTypeUpdate.UnzipSatellite)
        End Try

    End Sub

    Private Sub ExtractProgress(sender As Object, e As Ionic.Zip.ExtractProgressEventArgs)
        If e.EventType = Ionic.Zip.ZipProgressEventType.Extracting_BeforeExtractEntry Then
            ' Same formula as ZipProgress: 2 of 5 entries give 40.
            Dim myProcent As Double = (e.EntriesExtracted * 100) / e.EntriesTotal
            ProcessClass.SetProgressToStep(CType(Classes.CLS_Process.StepTypeUpdate.UnzipSatellite, Classes.CLS_Process.StepType), CInt(Math.Round(myProcent)))
            ProcessGridView.SetRowCellValue(6, ProcesoGridColumn, Math.Round(myProcent))
            Application.DoEvents()
        End If
    End Sub

    Public Sub MoveFiles()
        Try
            ProcessClass.ChangeStep(CType(Classes.CLS_Process.StepTypeUpdate.UnzipSatellite, Classes.CLS_Process.StepType), Classes.CLS_Process.StatusStepType._Completed, CType(Classes.CLS_Process.StepTypeUpdate.MoveFiles, Classes.CLS_Process.StepType), "Moviendo archivos...")
            Me.CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "REFRESHVIEW", .IntValue = 8, .Obj = Classes.CLS_Process.ProcessTable})
            If Me.isCancelled Then Throw New Exception("Proceso cancelado por el usuario.")

            ' Only top-level files are moved; subfolders extracted from the zip stay in the
            ' download folder until DeleteZip removes them.
            Dim info As New IO.DirectoryInfo(Classes.CLS_Process.PathFiles.DownloadFullFolderName)
            Dim fileInfo As IO.FileInfo() = info.GetFiles()

            Dim PercentBar As Double = 100 / If(fileInfo.Count > 0, fileInfo.Count, 1) 'Porcentaje de cada barra de avance.
            Dim totalBar As Double = 0

            For Each file As IO.FileInfo In fileInfo 'REFERENCIA LAS DLLs
                If file.Name <> $"{SatelliteName}.zip" Then
                    ' Only files that were actually moved are recorded, so a revert never removes
                    ' a MainPath file that was not replaced.
                    If MoveFileToDirectory(file.FullName, Classes.CLS_Process.PathFiles.MainPath) Then listFiles.Add(file.Name)
                    totalBar += PercentBar
                End If
            Next

            ProcessClass.SetProgressToStep(CType(Classes.CLS_Process.StepTypeUpdate.MoveFiles, Classes.CLS_Process.StepType), 100)
            ProcessClass.SetMessageToStep(CType(Classes.CLS_Process.StepTypeUpdate.MoveFiles, Classes.CLS_Process.StepType), "Movimiento Finalizado")
            ProcessGridView.SetRowCellValue(7, ProcesoGridColumn, 100)
            Application.DoEvents()

            Call ExecuteCHK()

        Catch ex As Exception
            Me.CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "REFRESHVIEW", .IntValue = 8, .Obj = Classes.CLS_Process.ProcessTable})
            ProcessClass.InterruptStep(CType(Classes.CLS_Process.StepTypeUpdate.MoveFiles, Classes.CLS_Process.StepType), $"Proceso interrumpido. Error: {ex.Message}")
            ReverseStep(Classes.CLS_Process.StepTypeUpdate.MoveFiles)
        End Try
    End Sub
    Public Sub ExecuteCHK()

        Try
            If Not IsReversing Then
                ProcessClass.ChangeStep(CType(Classes.CLS_Process.StepTypeUpdate.MoveFiles, Classes.CLS_Process.StepType), Classes.CLS_Process.StatusStepType._Completed, CType(Classes.CLS_Process.StepTypeUpdate.CHK, Classes.CLS_Process.StepType), String.Empty)
            Else
                ProcessClass.SetStepAsCurrent(CType(Classes.CLS_Process.StepTypeUpdate.CHK, Classes.CLS_Process.StepType))
            End If
            Me.CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "REFRESHVIEW", .IntValue = 9, .Obj = Classes.CLS_Process.ProcessTable})
            If Me.isCancelled Then Throw New Exception("Proceso cancelado por el usuario.")

            Dim myProcess As New ProcessStartInfo
            ' At least one Accion 2 rule is required, and every such rule runs in order.
            If (Rules Is Nothing) OrElse (Not (Rules.Any(Function(x) x.Accion = 2))) Then Throw New Exception("No se especifico el chk a correr en la informacion de la actualzacion.")
            For Each Rule As ProductsService.CLS_ReglaInfo In Rules
                If (Rule.Accion = 2) Then
                    ' Parametros starts with the program name: for "Tool.exe -a &USR", NameChk is
                    ' "Tool.exe" and the rest becomes the arguments. Without ".exe", IndexOf gives
                    ' -1 and NameChk is the first three characters.
                    Dim NameChk As String = Rule.Parametros.Substring(0, Rule.Parametros.IndexOf(".exe") + 4)
                    ' CHK_NET.exe is not started; the project databases are verified in-process
                    ' instead, repeating while the check fails and the user answers Yes.
                    If NameChk.Equals("CHK_NET.exe") Then
                        Dim projectBusinessLayer As New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project
                        Dim errorMessage As String = ""
                        Do
                            Try
                                ' Any exception leaves Result unchanged, and its message is shown
                                ' in the retry prompt.
                                Me.Result = projectBusinessLayer.VerifyProjectDatabases(ProyectInfo)
                            Catch ex As Exception
                                errorMessage = ex.Message
                            End Try
                            If Not Result Then
                                If MessageBox.Show($"El proceso de verificación no se completó, ¿Desea volver a intentar desde el paso en el que se interrumpió?{vbCrLf}{vbCrLf}El Error: {errorMessage}", "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                Else
                                    Exit Do
                                End If
                            Else
                                Exit Do
                            End If
                        Loop
                    Else
                        ' &USR and &PSS in the arguments are replaced by the logged-in user's
                        ' login and password when present, and by the defaults below otherwise.
                        Dim ParamAux As String = Rule.Parametros.Replace(NameChk, "").Trim
                        'ReemPlazoAplicacions
                        Dim User As String = "LORVAVEX"
                        Dim Pss As String = "XXXX"
                        If PROCNASA.GLOBAL.gUsuario IsNot Nothing Then
                            If PROCNASA.GLOBAL.gUsuario.Login IsNot Nothing Then User = PROCNASA.GLOBAL.gUsuario.Login
                            If PROCNASA.GLOBAL.gUsuario.Password IsNot Nothing Then Pss = PROCNASA.GLOBAL.gUsuario.Password
                        End If
                        ParamAux = ParamAux.Replace("&USR", User)
                        ParamAux = ParamAux.Replace("&PSS", Pss)
                        Dim myNPro As New Process
                        ' Disposing the Process object releases only its handle; the started
                        ' program keeps running.
                        Using myNPro
                            Dim FullFilePath As IO.FileInfo = New IO.FileInfo(IO.Path.Combine(Classes.CLS_Process.PathFiles.MainPath, NameChk))
                            myProcess.FileName = FullFilePath.FullName
                            myProcess.WorkingDirectory = FullFilePath.DirectoryName
                            myProcess.Arguments = ParamAux

                            myNPro.StartInfo = myProcess
                            myNPro.StartInfo.UseShellExecute = False
                            myNPro.StartInfo.RedirectStandardOutput = True
                            myNPro.Start()
                        End Using


                        ' The program talks back over a single-instance, message-mode pipe named
                        ' ConnectionServer. WaitForConnection blocks the background thread until a
                        ' client connects, and messages are then read until the client
                        ' disconnects.
                        Using NewPipe = New System.IO.Pipes.NamedPipeServerStream("ConnectionServer", IO.Pipes.PipeDirection.InOut, 1, IO.Pipes.PipeTransmissionMode.Message)
                            NewPipe.WaitForConnection()

                            Dim xPreTest = String.Empty
                            ' New Byte(1024) has 1025 bytes in VB. After each read the buffer is
                            ' replaced with a zeroed one so bytes from a longer earlier message do
                            ' not remain, and the leftover null characters are stripped before
                            ' handling.
                            Dim buffer = New Byte(1024) {}
                            Do
                                Do
                                    ' Lea del programa
                                    NewPipe.Read(buffer, 0, buffer.Length)
                                    xPreTest = System.Text.Encoding.UTF8.GetString(buffer)
                                    buffer = New Byte(buffer.Length - 1) {}
                                Loop Until NewPipe.IsMessageComplete
                                Dim myText = xPreTest.Replace(vbNullChar, "")
                                ' An [ERROR] message throws from here, which leaves the loops and
                                ' reverts the update through the Catch.
                                Call MessageClientProduc(myText)
                            Loop Until NewPipe.IsConnected = False
                        End Using
                    End If
                End If
            Next

            ProcessClass.SetProgressToStep(CType(Classes.CLS_Process.StepTypeUpdate.CHK, Classes.CLS_Process.StepType), 100)
            ProcessGridView.SetRowCellValue(8, ProcesoGridColumn, 100)
            ProcessClass.SetMessageToStep(CType(Classes.CLS_Process.StepTypeUpdate.CHK, Classes.CLS_Process.StepType), "Actualización Finalizada")
            Application.DoEvents()

            Call DeleteZip()

        Catch ex As Exception
            InstallWizardPage.AllowCancel = True
            ProcessClass.InterruptStep(CType(Classes.CLS_Process.StepTypeUpdate.CHK, Classes.CLS_Process.StepType), $"Proceso interrumpido. Error: {ex.Message}")
            Me.CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "REFRESHVIEW", .IntValue = 9, .Obj = Classes.CLS_Process.ProcessTable})
            ' The MoveFiles and CHK cases of ReverseStep run the same calls.
            ReverseStep(Classes.CLS_Process.StepTypeUpdate.MoveFiles)
        End Try
    End Sub

    ''' <summary>
    ''' Handles one pipe message. "[PROGRESS] n" sets row 8 to n, and values above 100 also change
    ''' the step message. "[ERROR] text" shows a notice and throws with that text. A non-numeric
    ''' progress value also throws, and any other message is ignored.
    ''' </summary>
    Private Sub MessageClientProduc(Message As String)
        Try
            If Message.Contains("[PROGRESS]") Then
                Dim myProgress = Int32.Parse(Message.Replace("[PROGRESS]", "").Trim())
                ProcessGridView.SetRowCellValue(8, ProcesoGridColumn, myProgress)
                If myProgress > 100 Then
                    ProcessClass.SetMessageToStep(CType(Classes.CLS_Process.StepTypeUpdate.CHK, Classes.CLS_Process.StepType), "Espere un momento")
                End If
                Application.DoEvents()
            ElseIf Message.Contains("[ERROR]") Then
                MessageBox.Show($"El proceso de verificación de [{SatelliteName}] no terminó correctamente.", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Throw New Exception(Message.Replace("[ERROR]", "").Trim())

            End If
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

    End Sub

    Public Sub DeleteZip()
        Try
            ' Empties the download folder, zip included, then rewrites the DLL list. Result
            ' becomes True only when all of that succeeds, and FINISHED is sent in every case so
            ' Next opens.
            ProcessClass.ChangeStep(CType(Classes.CLS_Process.StepTypeUpdate.CHK, Classes.CLS_Process.StepType), Classes.CLS_Process.StatusStepType._Completed, CType(Classes.CLS_Process.StepTypeUpdate.DeleteZip, Classes.CLS_Process.StepType), "Eliminando archivo Zip...")
            Me.CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "REFRESHVIEW", .IntValue = 10, .Obj = Classes.CLS_Process.ProcessTable})

            ' Delete the file if it exists.
            If IO.Directory.Exists(Classes.CLS_Process.PathFiles.DownloadFullFolderName) Then
                Dim Directory As New IO.DirectoryInfo(Classes.CLS_Process.PathFiles.DownloadFullFolderName)

                Dim Files As IO.FileInfo() = Directory.GetFiles()
                Dim SubDirectory As IO.DirectoryInfo() = Directory.GetDirectories()
                For Each File In Files
                    IO.File.Delete(File.FullName)
                Next

                For Each SubFolder In SubDirectory
                    IO.Directory.Delete(SubFolder.FullName, True)
                Next

                ' A value of 1 marks the cleanup as started before AddListDLL runs.
                ProcessClass.SetProgressToStep(CType(Classes.CLS_Process.StepTypeUpdate.DeleteZip, Classes.CLS_Process.StepType), 1)
                ProcessGridView.SetRowCellValue(9, ProcesoGridColumn, 1)
                Application.DoEvents()
            End If

            ' A failure here skips Result = True, so the completion page shows the incomplete
            ' summary even though the files are already in place.
            Call AddListDLL()

            ProcessClass.SetProgressToStep(CType(Classes.CLS_Process.StepTypeUpdate.DeleteZip, Classes.CLS_Process.StepType), 100)
            ProcessGridView.SetRowCellValue(9, ProcesoGridColumn, 100)
            ProcessClass.SetMessageToStep(CType(Classes.CLS_Process.StepTypeUpdate.DeleteZip, Classes.CLS_Process.StepType), "Eliminación Finalizada")
            ProcessClass.ChangeStatusStep(CType(Classes.CLS_Process.StepTypeUpdate.DeleteZip, Classes.CLS_Process.StepType), Classes.CLS_Process.StatusStepType._Completed)
            Application.DoEvents()

            Me.Result = True
            Me.CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "REFRESHVIEW", .IntValue = 10, .Obj = Classes.CLS_Process.ProcessTable})

        Catch ex As Exception
            ProcessClass.InterruptStep(CType(Classes.CLS_Process.StepTypeUpdate.DeleteZip, Classes.CLS_Process.StepType), $"Proceso interrumpido. Error: {ex.Message}")
            Classes.CLS_Process.WriteOnLog($"[{Date.Now.ToLocalTime}] Proceso interrumpido. Error: {ex.Message}")
        Finally
            CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED"})
        End Try
    End Sub

    ''' <summary>
    ''' Replaces this satellite's entries in the DLL list with one entry per file the server listed
    ''' for the new version; when no files are listed, the entries are only removed.
    ''' BackCurrentVersion reads this list on the next update to decide which files to move or copy.
    ''' </summary>
    Private Sub AddListDLL()
        Try
            Dim PInfo = Classes.CLS_ProductsDLL.LoadXML()
            'primero eliminamos a los products
            PInfo.RemoveAll(Function(x) x.NameSatelite = Me.SatelliteName)

            If (Not (InstalacionInfo.Archivos Is Nothing)) AndAlso (InstalacionInfo.Archivos.Length > 0) Then
                For Each FI As ProductsService.CLS_ArchivoInfo In InstalacionInfo.Archivos
                    Dim Sat As New Classes.CLS_ProductsDLL.SateliteInfo
                    With Sat
                        .NameSatelite = InstalacionInfo.Producto
                        .VersionSatelite = InstalacionInfo.Version
                        .NameDll = FI.Nombre
                        .VersionDll = FI.Version
                    End With
                    PInfo.Add(Sat)
                Next
            End If
            Classes.CLS_ProductsDLL.SaveXML(PInfo)
        Catch ex As Exception
            Throw New Exception($"AddListDLL: {ex.Message}")
        End Try
    End Sub

    Private Sub ReverseStep(paso As Classes.CLS_Process.StepTypeUpdate)
        ' Each later stage adds actions to those of the stages before it. The order matters: new
        ' files leave MainPath first, then the backup is unzipped, and only then are old files
        ' moved back, because ReturnBackupDLLtoOrigin skips any name already present in MainPath.
        IsProcessing = False
        Select Case paso
            Case Classes.CLS_Process.StepTypeUpdate.KillProcess
                Call DeleteDownloadedFiles()
            Case Classes.CLS_Process.StepTypeUpdate.BackupFiles
                Call DeleteDownloadedFiles()
            Case Classes.CLS_Process.StepTypeUpdate.CompressFiles
                Call DeleteDownloadedFiles()
                Call ReturnBackupDLLtoOrigin(listOldFiles)
            Case Classes.CLS_Process.StepTypeUpdate.BackupDB
                Call DeleteDownloadedFiles()
                Call unZipBackup()
                Call ReturnBackupDLLtoOrigin(listOldFiles)
            Case Classes.CLS_Process.StepTypeUpdate.UnzipSatellite
                Call DeleteDownloadedFiles()
                Call unZipBackup()
                Call ReturnBackupDLLtoOrigin(listOldFiles)
            Case Classes.CLS_Process.StepTypeUpdate.MoveFiles
                Call ReturnToFolderDownloadedFiles(listFiles)
                Call DeleteDownloadedFiles()
                Call unZipBackup()
                Call ReturnBackupDLLtoOrigin(listOldFiles)
            Case Classes.CLS_Process.StepTypeUpdate.CHK
                Call ReturnToFolderDownloadedFiles(listFiles)
                Call DeleteDownloadedFiles()
                Call unZipBackup()
                Call ReturnBackupDLLtoOrigin(listOldFiles)
        End Select

        ' A user cancel ends here by closing the form; otherwise Next opens so the completion page
        ' can show the summary.
        If isCancelled Then Me.Close()
        Me.InstallWizardPage.AllowNext = True
    End Sub

    ''' <summary>
    ''' The satellite zip is kept so a later run can reuse it instead of downloading again; errors
    ''' are ignored.
    ''' </summary>
    Public Sub DeleteDownloadedFiles()
        Try
            If IO.Directory.Exists(Classes.CLS_Process.PathFiles.DownloadFullFolderName) Then
                Dim Directory As New IO.DirectoryInfo(Classes.CLS_Process.PathFiles.DownloadFullFolderName)
                Dim Files As IO.FileInfo() = Directory.GetFiles()
                For Each File In Files
                    If File.Name <> $"{SatelliteName}.zip" Then
                        IO.File.Delete(File.FullName)
                    End If
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    Sub ReturnToFolderDownloadedFiles(listFiles As List(Of String))
        Dim SourceFile As String
        Dim TargetFile As String
        For Each FileItems In listFiles
            SourceFile = IO.Path.Combine(Classes.CLS_Process.PathFiles.MainPath, FileItems)
            ' DownloadFullFolderName ends with a separator (set in Load), so plain concatenation
            ' gives a valid path; files already gone from MainPath are skipped.
            TargetFile = Classes.CLS_Process.PathFiles.DownloadFullFolderName & FileItems
            If IO.File.Exists(SourceFile) Then
                IO.File.Move(SourceFile, TargetFile)
            End If
        Next

        ProcessClass.SetMessageToStep(CType(Classes.CLS_Process.StepTypeUpdate.MoveFiles, Classes.CLS_Process.StepType), "[Revertido]")
    End Sub

    Sub ReturnBackupDLLtoOrigin(listFiles As List(Of String))
        Dim SourceFile As String
        Dim TargetFile As String
        For Each FileItems In listFiles
            TargetFile = IO.Path.Combine(Classes.CLS_Process.PathFiles.MainPath, FileItems)
            SourceFile = IO.Path.Combine(Classes.CLS_Process.PathFiles.BackupFullFolderName, FileItems)
            ' A backup file goes back only when MainPath has no file of that name, which is why
            ' new files must be removed first.
            If IO.File.Exists(SourceFile) AndAlso Not IO.File.Exists(TargetFile) Then
                IO.File.Move(SourceFile, TargetFile)
            End If
        Next

        ProcessClass.SetMessageToStep(Classes.CLS_Process.StepType.MoveFiles, "[Revertido]")
    End Sub

    Private Sub unZipBackup()
        Try
            ' Recreates the backup folder from BackupFullFileName, which CompressBackupFiles may
            ' have renamed with a timestamp. A missing zip is logged and reported through an ERROR
            ' event, and the revert continues.
            Dim sourceFolderName As String = Classes.CLS_Process.PathFiles.BackupFullFolderName
            Dim sourceFileName As String = Classes.CLS_Process.PathFiles.BackupFullFileName

            If Not IO.Directory.Exists(sourceFolderName) Then IO.Directory.CreateDirectory(sourceFolderName)
            If Not IO.File.Exists(sourceFileName) Then Throw New Exception("No se encontro el zip descargado.")

            If IO.Directory.Exists(sourceFolderName) And IO.File.Exists(sourceFileName) Then
                Using zip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(sourceFileName)
                    Call zip.ExtractAll(sourceFolderName, Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
                    zip.Dispose()
                End Using
            End If
            ProcessClass.SetMessageToStep(Classes.CLS_Process.StepType.CHK, "[Revertido]")
        Catch ex As Exception
            Classes.CLS_Process.WriteOnLog($"[{Date.Now.ToLocalTime}] No se pudo restaurar el respaldo. Error:{ex.Message}")
            ProcessClass.InterruptStep(Classes.CLS_Process.StepType.CHK, $"No se pudo restaurar el respaldo. Error: {ex.Message}")
            Me.CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgGral = $"No se pudo restaurar el respaldo ({Classes.CLS_Process.PathFiles.BackupFullFileName}). La instalación puede quedar incompleta. Error: {ex.Message}"})

        End Try
    End Sub

    Private Sub RefreshView(paso As Integer, ProcessTable As DataTable)
        Try
            ProcessGridControl.DataSource = ProcessTable
            ' paso is the 1-based stage number, so the focused row is paso - 1; isFinishedUpdate
            ' decides whether Next opens and Cancel is locked.
            ProcessGridView.FocusedRowHandle = paso - 1
            If ProcessClass.isFinishedUpdate(paso) Then
                InstallWizardPage.AllowNext = True
                InstallWizardPage.AllowCancel = False
            Else
                InstallWizardPage.AllowNext = False

            End If
            Application.DoEvents()
        Catch ex As Exception
            Throw New Exception($"RefreshView: {ex.Message}")
        End Try
    End Sub

    Private Sub RefreshVerifyView(paso As Integer, ProcessTable As DataTable)
        Try
            Me.VerifyGridControl.DataSource = ProcessTable
            If paso <> 99 Then 'Indice fantasma
                ' Any row other than the final sentinel keeps Next disabled while the checks run.
                Me.VerifyGridView.FocusedRowHandle = paso - 1
                Me.VerifyWizardPage.AllowNext = False
            Else
                Me.VerifyWizardPage.AllowNext = True
            End If
            Application.DoEvents()
        Catch ex As Exception
            Throw New Exception($"RefreshVerifyView: {ex.Message}")
        End Try
    End Sub

    Private Sub InstallWizardControl_SelectedPageChanging(sender As Object, e As DevExpress.XtraWizard.WizardPageChangingEventArgs) Handles InstallWizardControl.SelectedPageChanging
        Try
            ' Entering page 2 after a failed verification asks for confirmation, and answering No
            ' keeps the current page; a passed verification reaches page 2 without a prompt.
            If e.Page.Equals(Me.InstallWizardControl.Pages(2)) Then
                If Not verifyOK Then
                    If MessageBox.Show("La verificacion no termino correctamente. ¿Desea continuar apesar de ello?", "Informacion", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then
                        e.Cancel = True
                    End If

                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region
End Class
