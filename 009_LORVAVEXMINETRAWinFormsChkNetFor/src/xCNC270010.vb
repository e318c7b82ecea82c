Imports System.IO
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes
Imports LORVAVEX.MINETRA.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.ProductsService
Imports System.Net
Imports Ionic.Zip
Imports LORVAVEX.PROCNASA.BackgroundTask
Imports LORVAVEX.PROCNASA.Controls
Imports LORVAVEX.PROCNASA.LOGs
Imports System.Threading
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports System.IO.Pipes

''' <summary>
''' Runs a setup wizard that checks the machine, then downloads, extracts, places and runs a
''' satellite package named by SatelliteName and SatelliteVersion. Two chains do the work, and each
''' step calls the next one at its end. Verification runs CheckConnection, DiskPermission,
''' DiskSpace, then BackupPermission. Installation runs FindSatellite, DownloadVersion, unZipFile,
''' MoveFiles, ExecuteCHK, then DeleteZipAndUnUsedFiles. Each chain starts on a Thread handed to
''' CallBack.RunMethod and reports to the form by firing CLS_BackgroundResponseInfo events, which
''' CallBack_GralCallBack routes by their StepCustom tag. Progress lives in the shared CLS_Process
''' tables and paths, while fields such as verifyOK, Result, NumIntentos, listFiles and IsProcessing
''' carry state between the steps and the wizard page handlers.
''' </summary>
Public Class xCNC270010
    Public Property SatelliteName As String
    Public Property SatelliteVersion As String
    Public Property ProyectName As CLS_ProjectInfo
    Private ProcessClass As CLS_Process
    Private myWebClient As WebClient
    Private IsReversing As Boolean = False
    ''' <summary>
    ''' Names of the files and folders that MoveFiles placed in MainPath; the reverse steps use this
    ''' list to move them back when a later step fails.
    ''' </summary>
    Private listFiles As New List(Of String)
    ''' <summary>
    ''' Attempt counter starting at 1. The download and unzip retry paths share it, so together they
    ''' get five attempts in all.
    ''' </summary>
    Private NumIntentos As Integer = 1
    ''' <summary>
    ''' Set True by the final delete step and by a successful CHK_NET verification, and set False
    ''' when a dependency is missing. InstallWizardPage_PageValidating shows a failure summary while
    ''' it is False.
    ''' </summary>
    Public Result As Boolean
    Private InstalacionInfo As CLS_InstalacionInfo
    Private Rules As CLS_ReglaInfo()
    ''' <summary>
    ''' True from the start of the install chain until ReverseStep clears it; it decides whether
    ''' Cancel asks for confirmation or just closes the form.
    ''' </summary>
    Dim IsProcessing As Boolean = False
    ''' <summary>
    ''' Chooses the cancelled summary text instead of the incomplete one on the install page.
    ''' </summary>
    Dim isCancelled As Boolean = False
    ''' <summary>
    ''' Combined result of the four verification checks; each check after the first can only lower
    ''' it.
    ''' </summary>
    Dim verifyOK As Boolean = False
    Private CallBack As CLS_BackgroundCallBack
    Private LoadingSplash As CTRL_LoadingSplash
    ''' <summary>
    ''' Signalled by the Download handler so that DownloadVersion can block until the asynchronous
    ''' download ends.
    ''' </summary>
    Private completeEvent As New ManualResetEventSlim(False)
    ''' <summary>
    ''' Written by Download before the event is set and read by DownloadVersion after the wait
    ''' returns.
    ''' </summary>
    Private downloadFailed As Boolean = False

#Region " Verify Methods"


    ''' <summary>
    ''' First check of the verification chain. Each check calls the next from its Finally block, so
    ''' all four checks run and report even when an earlier one throws. A fresh CLS_Process is built
    ''' here, so pressing the verify button again starts from the default step list.
    ''' </summary>
    Private Sub CheckConnection()
        Try
            ProcessClass = New CLS_Process
            CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "BEGIN"})
            'fill default VerifySteps
            ProcessClass.FillDefaultStepsVerify()

            ProcessClass.ChangeStepVerify(Nothing, CLS_Process.VerifySteps.PermissionFolder, CLS_Process.VerifySteps.Connection, "Revisando conexión.")

            ' IntValue is the 1-based step number; RefreshVerifyView focuses grid row IntValue -
            ' 1.
            CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "REFRESHVERIFYVIEW", .IntValue = 1, .Obj = CLS_Process.VerifyTable})

            Dim PathSatellite As String = String.Empty
            Dim StatusVerify As Boolean = CLS_ProductsProcess.IsConectedToInternet()
            PathSatellite = IIf(StatusVerify, "OK", "El equipo no esta conectado a internet. Favor de verificar su conexion y que esta tenga acceso a internet.")
            ' verifyOK starts each run from this result; the later checks can only turn it from
            ' True to False.
            verifyOK = StatusVerify
            ProcessClass.ChangeVerifyStatusStep(CLS_Process.VerifySteps.Connection, IIf(StatusVerify, CLS_Process.StatusStepType._Completed, CLS_Process.StatusStepType._Error), PathSatellite)

        Catch ex As Exception
            ProcessClass.ChangeVerifyStatusStep(CLS_Process.VerifySteps.Connection, CLS_Process.StatusStepType._Error, $"No se pudo validar el requerimiento: [{ex.Message}]")
        Finally
            DiskPermission()
        End Try
    End Sub
    ''' <summary>
    ''' Counts the folder as accessible when reading its access control list succeeds. Any exception
    ''' from GetAccessControl, for example on a missing path, counts as no access.
    ''' </summary>
    Private Sub DiskPermission()
        Try
            ProcessClass.ChangeStepVerify(CLS_Process.VerifySteps.Connection, CLS_Process.VerifySteps.PermissionFolder, CLS_Process.VerifySteps.PermissionFolder, "Revisando permiso a la carpeta.")

            CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "REFRESHVERIFYVIEW", .IntValue = 2, .Obj = CLS_Process.VerifyTable})

            Dim _TieneAcceso As Boolean = False
            Try
                Dim access = Directory.GetAccessControl(CLS_Process.PathFiles.MainPath)
                _TieneAcceso = True
            Catch ex As Exception
                _TieneAcceso = False
            End Try

            Dim strMessage As String = IIf(_TieneAcceso, "OK", "No se tiene permisos de escritura en la ruta principal de instalación.")
            ' IIf(verifyOK, x, verifyOK) works as verifyOK And x. For example, True then False
            ' gives False, and a later True leaves it False.
            verifyOK = IIf(verifyOK, _TieneAcceso, verifyOK)
            ProcessClass.ChangeVerifyStatusStep(CLS_Process.VerifySteps.PermissionFolder, IIf(_TieneAcceso, CLS_Process.StatusStepType._Completed, CLS_Process.StatusStepType._Error), strMessage)

        Catch ex As Exception
            ProcessClass.ChangeVerifyStatusStep(CLS_Process.VerifySteps.PermissionFolder, CLS_Process.StatusStepType._Error, $"No se pudo validar el requerimiento: [{ex.Message}]")
        Finally
            DiskSpace()
        End Try
    End Sub

    Private Sub DiskSpace()
        Try
            ProcessClass.ChangeStepVerify(CLS_Process.VerifySteps.PermissionFolder, CLS_Process.VerifySteps.PermissionFolder, CLS_Process.VerifySteps.AvaliableSpace, "Revisando cantidad de espacio disponible.")

            CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "REFRESHVERIFYVIEW", .IntValue = 3, .Obj = CLS_Process.VerifyTable})

            Dim DBSizeRequired As Integer = CLS_ProductsProcess.CheckSizeDB()
            ' The drive is taken from the first character of MainPath, so a path such as C:\App
            ' gives drive C.
            Dim Drive As IO.DriveInfo = New IO.DriveInfo(CLS_Process.PathFiles.MainPath.Substring(0, 1))
            Dim StatusDriveSpace As Boolean = False
            Dim Strmessage As String = String.Empty

            If Drive.IsReady Then
                ' Dividing by 1073741824 (2^30) turns bytes into gibibytes. The Double result is
                ' rounded to the nearest whole number when assigned to Long, so 1.6 GiB free
                ' becomes 2 and passes the check below, while 1.4 GiB becomes 1 and fails it.
                Dim Espacio As Long = Drive.AvailableFreeSpace / 1073741824
                If Espacio > 1 Then StatusDriveSpace = True Else Strmessage = "El equipo no cuenta con la memoria necesaria. Se recomienda tener al menos 1Gb disponible para un correcto funcionamiento."
                ' When the estimated database size is larger than the free space, the check fails
                ' only for a local database. For a remote server only the advice text is set and
                ' StatusDriveSpace keeps its earlier value, so the step can show Completed with
                ' this advice as its message.
                If Espacio < DBSizeRequired Then
                    If CLS_ProductsProcess.IsLocalDB Then
                        StatusDriveSpace = False
                        Strmessage = $"El equipo no cuenta con la memoria necesaria para el respaldo de bd. Espacio requerido {DBSizeRequired}Gb aprox."
                    Else
                        Strmessage = $"Considere tener al menos {DBSizeRequired}Gb de espacio diponible en el servidor de BD para los respaldos"
                    End If
                End If

            End If

            verifyOK = IIf(verifyOK, StatusDriveSpace, verifyOK)
            ProcessClass.ChangeVerifyStatusStep(CLS_Process.VerifySteps.AvaliableSpace, IIf(StatusDriveSpace, CLS_Process.StatusStepType._Completed, CLS_Process.StatusStepType._Error), IIf(Strmessage = String.Empty, "OK", Strmessage))

        Catch ex As Exception
            ProcessClass.ChangeVerifyStatusStep(CLS_Process.VerifySteps.AvaliableSpace, CLS_Process.StatusStepType._Error, $"No se pudo validar el requerimiento: [{ex.Message}]")
        Finally
            BackupPermission()
        End Try
    End Sub
    ''' <summary>
    ''' Last verification check. Its Finally always sends step 99, which RefreshVerifyView treats as
    ''' the end marker and uses to enable Next. It then sends FINISVERIFY with the combined
    ''' verifyOK, which makes the handler jump to the install page when True or stay on the verify
    ''' page when False.
    ''' </summary>
    Private Sub BackupPermission()
        Try
            ProcessClass.ChangeStepVerify(CLS_Process.VerifySteps.AvaliableSpace, CLS_Process.VerifySteps.PermissionFolder, CLS_Process.VerifySteps.BackupPermission, "Revisando permisivo de respaldo de BD.")

            'Actualizar la vista
            CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "REFRESHVERIFYVIEW", .IntValue = 4, .Obj = CLS_Process.VerifyTable})

            Dim Strmessage As String = String.Empty
            Dim HasPermisson As Boolean = CLS_ProductsProcess.HasBackupPermission()

            Strmessage = IIf(HasPermisson, "OK", "El usuario actual no tiene permisos para respaldar la Base de datos. Poder realizar un respaldo permite la restauracion del sitema en caso de un error.")
            verifyOK = IIf(verifyOK, HasPermisson, verifyOK)

            ProcessClass.ChangeVerifyStatusStep(CLS_Process.VerifySteps.BackupPermission, IIf(HasPermisson, CLS_Process.StatusStepType._Completed, CLS_Process.StatusStepType._Error), Strmessage)

        Catch ex As Exception
            ProcessClass.ChangeVerifyStatusStep(CLS_Process.VerifySteps.BackupPermission, CLS_Process.StatusStepType._Error, $"No se pudo validar el requerimiento: [{ex.Message}]")
        Finally
            CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "REFRESHVERIFYVIEW", .IntValue = 99, .Obj = CLS_Process.VerifyTable})
            CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "FINISVERIFY", .BoolValue = verifyOK})
        End Try
    End Sub
#End Region

#Region "Search Satellite"

    ''' <summary>
    ''' Entry point of the install chain. Every later step runs nested inside this call, so the
    ''' Finally sends FINISHED only after the whole chain has returned, whether it succeeded or not.
    ''' Any exception that escapes the chain, including a missing dependency or a missing URL,
    ''' becomes one ERROR event.
    ''' </summary>
    Private Sub FindSatellite()
        Try
            CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "BEGIN"})
            ProcessClass = New CLS_Process
            'fill default steps
            ProcessClass.FillDefaultSteps()
            'find satellite
            ProcessClass.ChangeStep(CLS_Process.StepType.SearchSatellite, CLS_Process.StatusStepType._Processing, CLS_Process.StepType.SearchSatellite, "Buscando Satellite")

            CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "REFRESHVIEW", .IntValue = 1, .Obj = CLS_Process.ProcessTable})

            ' SatelliteInfo is shared state on CLS_Process; DownloadVersion reads the URL from it.
            CLS_Process.SatelliteInfo = New Classes.CLS_SatelliteInfo


            ' The download URL, version, rules and file list all come from one lookup by name and
            ' version.
            InstalacionInfo = CLS_ProductsProcess.GetURLBySatelliteVersion(SatelliteName, SatelliteVersion)

            With CLS_Process.SatelliteInfo
                .Satellite = InstalacionInfo.Producto
                .Version = InstalacionInfo.Version
                .URL = InstalacionInfo.URLDescarga
            End With
            ' Clears any log file name left over from an earlier run.
            If Not String.IsNullOrEmpty(CLS_Process.PathFiles._LogFullFileName) Then CLS_Process.PathFiles._LogFullFileName = String.Empty

            ' Rules drive two later steps: entries with Accion 1 are prerequisites checked next,
            ' and entries with Accion 2 name the programs that ExecuteCHK runs.
            Rules = InstalacionInfo.Reglas

            ProcessClass.SetProgressToStep(CLS_Process.StepType.SearchSatellite, 100)
            ProcessClass.SetMessageToStep(CLS_Process.StepType.SearchSatellite, "Busqueda Finalizada")

            ' Runs before the download, so a missing prerequisite stops the install before
            ' anything is fetched.
            CheckRulesDependencia()

            If Not String.IsNullOrEmpty(CLS_Process.SatelliteInfo.URL) Then
                'Start Download Version
                DownloadVersion()
            Else
                ProcessClass.InterruptStep(CLS_Process.StepType.SearchSatellite, "[Error al obtener url...]")
                Throw New Exception("No se pudo recuperar el link de descarga.")
            End If
        Catch ex As Exception
            CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "ERROR", .MssgGral = $"{ex.Message}"})
        Finally
            CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "FINISHED"})
        End Try
    End Sub

    ''' <summary>
    ''' Each rule with Accion = 1 names a ProgramCode that must already appear among the satellites
    ''' returned by CLS_SatelliteBAL.GetSatellites; the trimmed Parametros must match exactly. The
    ''' first missing one shows a message, sets Result to False, closes the form and throws. The
    ''' Catch rewraps the text with a method prefix, and FindSatellite reports it as an ERROR event.
    ''' When Rules is Nothing or has no Accion 1 entry, the lookup is skipped.
    ''' </summary>
    Sub CheckRulesDependencia()
        Try
            If (Rules IsNot Nothing AndAlso Rules.Any(Function(x) x.Accion = 1)) Then
                'Consultar Satellites para validar
                Dim objBAL As New CLS_SatelliteBAL()
                Dim lstSatellites As List(Of CoreFoundation.CHK_NET.EntityObjects.CLS_SatelliteInfo) = objBAL.GetSatellites()
                Dim bExistSatelite As Boolean = False

                'Obtener reglas con accion (1) es decir Requerimientos
                For i = 0 To Rules.Length - 1
                    ' Rules with empty Parametros are ignored, even when their Accion is 1.
                    If (Rules(i).Accion = 1 AndAlso Not String.IsNullOrEmpty(Rules(i).Parametros)) Then
                        If (lstSatellites.Find(Function(x) x.ProgramCode = Rules(i).Parametros.Trim) Is Nothing) Then

                            'Mostrar y detener 
                            Dim msg As String = $"{vbCrLf}Para poder instalar {SatelliteName}, primero necesita tener instalado {Rules(i).Parametros.Trim}.{vbCrLf}A continuacion se cerrara el asistente."
                            MessageBox.Show(msg, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)

                            Result = False
                            Me.Close()
                            Throw New Exception(msg)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            Throw New Exception($"CheckRulesDependencia: {ex.Message}")
        End Try
    End Sub
#End Region

#Region "Download Methods"

    ''' <summary>
    ''' Fetches the package zip into DownloadFullFileName, or reuses a non-empty zip already there.
    ''' DownloadFileAsync returns at once, so this thread blocks on completeEvent until the Download
    ''' handler records the outcome, then goes on to Downloaded or tryReDownload. Only WebException
    ''' is caught here; any other exception propagates to FindSatellite.
    ''' </summary>
    Sub DownloadVersion()
        Try
            If Not canContinue(CLS_Process.StepType.SearchSatellite) Then Exit Sub

            ' NumIntentos is 1 on the first attempt. Retries only rewrite the message in row 1 of
            ' ProcessTable, the download row, for example "Reintento 3 ..." on the third attempt.
            If NumIntentos = 1 Then
                ProcessClass.ChangeStep(CLS_Process.StepType.SearchSatellite, CLS_Process.StatusStepType._Completed, CLS_Process.StepType.DownloadSatellite, "Descargando...")
            Else
                CLS_Process.ProcessTable.Rows(1)("Mensaje") = $"Reintento {NumIntentos} ..."
            End If

            ' IntValue 2 is the download step; RefreshView focuses grid row 1.
            CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "REFRESHVIEW", .IntValue = 2, .Obj = CLS_Process.ProcessTable})
            'DownLoad SatelliteVersion

            If Not Directory.Exists(CLS_Process.PathFiles.DownloadFullFolderName) Then
                Directory.CreateDirectory(CLS_Process.PathFiles.DownloadFullFolderName)
            End If


            ' Deletes the top-level files other than SatelliteName.zip so that extraction starts
            ' from the archive alone; subfolders stay. Passing False leaves the unzip step message
            ' untouched.
            DeleteDownloadedFiles(False)

            ' A non-empty zip kept from an earlier run is used as it is. tryReDownload deletes the
            ' zip before retrying, so every retry downloads the file again.
            If (File.Exists(CLS_Process.PathFiles.DownloadFullFileName) AndAlso New IO.FileInfo(CLS_Process.PathFiles.DownloadFullFileName).Length > 0) Then
                ProcessClass.SetProgressToStep(CLS_Process.StepType.DownloadSatellite, 100)
                ProcessClass.SetMessageToStep(CLS_Process.StepType.DownloadSatellite, "Descarga Finalizada")
                ProcessGridView.SetRowCellValue(1, ProcesoGridColumn, 100)
                unZipFile()
            Else
                ' A zero-length zip is removed before the new download starts.
                If File.Exists(CLS_Process.PathFiles.DownloadFullFileName) Then
                    File.Delete(CLS_Process.PathFiles.DownloadFullFileName)
                End If
                Using myWebClient = New WebClient
                    AddHandler myWebClient.DownloadFileCompleted, AddressOf Download
                    AddHandler myWebClient.DownloadProgressChanged, AddressOf Downloading

                    myWebClient.Credentials = New System.Net.NetworkCredential("usuario_descarga", "<PASSWORD>")

                    ' The event is reset before the start, so the Wait below blocks until this
                    ' attempt's Download callback sets it.
                    completeEvent.Reset()
                    myWebClient.DownloadFileAsync(New Uri(CLS_Process.SatelliteInfo.URL), CLS_Process.PathFiles.DownloadFullFileName)
                End Using

                ' Wait for for completion event.
                completeEvent.Wait()
                ' downloadFailed covers both an error and a cancellation reported by the
                ' asynchronous download.
                If downloadFailed Then tryReDownload() Else Downloaded()
            End If

        Catch ex As WebException
            tryReDownload()
        End Try
    End Sub


    ''' <summary>
    ''' Completion handler for DownloadFileAsync. It only records whether the transfer failed or was
    ''' cancelled, then releases the thread waiting in DownloadVersion, which does the follow-up
    ''' work.
    ''' </summary>
    Public Sub Download(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)
        downloadFailed = (e.Error IsNot Nothing OrElse e.Cancelled)
        completeEvent.Set()
    End Sub


    ''' <summary>
    ''' Allows five attempts in all. NumIntentos starts at 1 and is raised before each retry, so
    ''' failures at counts 1 to 4 retry with counts 2 to 5, and a failure at count 5 gives up. Each
    ''' retry calls DownloadVersion again, so the call depth grows by one per retry. Giving up
    ''' enables Cancel, marks the download step interrupted and fires ERROR.
    ''' </summary>
    Private Sub tryReDownload()
        Try
            If NumIntentos < 5 Then
                NumIntentos += 1
                'remove actually zip
                If File.Exists(CLS_Process.PathFiles.DownloadFullFileName) Then
                    File.Delete(CLS_Process.PathFiles.DownloadFullFileName)
                End If
                'Return 0 progress to download step
                ProcessClass.SetProgressToStep(CLS_Process.StepType.DownloadSatellite, 0)
                ProcessClass.ChangeStatusStep(CLS_Process.StepType.DownloadSatellite, CLS_Process.StatusStepType._Processing)

                ' Grid row 1 is the download step; its bar is reset to 0 for the new attempt.
                ProcessGridView.SetRowCellValue(1, ProcesoGridColumn, 0)
                DownloadVersion()
            Else
                InstallWizardPage.AllowCancel = True
                ProcessClass.InterruptStep(CLS_Process.StepType.DownloadSatellite, "[Error en la descarga...]")
                CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "ERROR", .MssgGral = $"El Proceso de descarga no se pudo completar correctamente, por favor vuelva a internarlo más tarde."})
            End If
        Catch ex As Exception
            InstallWizardPage.AllowCancel = True
            ProcessClass.InterruptStep(CLS_Process.StepType.DownloadSatellite, $"[Error en la descarga...] {ex.Message}")
            CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "ERROR", .MssgGral = $"El Proceso de descarga no se pudo completar correctamente: {ex.Message}"})
        End Try
    End Sub


#End Region

#Region "Unzip Step"

    ''' <summary>
    ''' Extracts the zip into the download folder itself, silently overwriting files of the same
    ''' name, then calls MoveFiles. The Catch handles any failure that reaches it, including a
    ''' missing folder, a missing zip or a zero-length zip. While NumIntentos is below 5 it
    ''' downloads again, treating a bad archive as a bad download; at 5 it reports the error and
    ''' reverses the unzip step.
    ''' </summary>
    Sub unZipFile()
        Try
            If Not canContinue(CLS_Process.StepType.DownloadSatellite) Then Exit Sub

            ProcessClass.ChangeStep(CLS_Process.StepType.DownloadSatellite, CLS_Process.StatusStepType._Completed, CLS_Process.StepType.UnzipSatellite, "Descomprimiendo...")

            CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "REFRESHVIEW", .IntValue = 3, .Obj = CLS_Process.ProcessTable})

            'Define global archive and folder
            Dim folderzip As String = CLS_Process.PathFiles.DownloadFullFolderName
            Dim filezip As String = CLS_Process.PathFiles.DownloadFullFileName
            If Not Directory.Exists(folderzip) Then Throw New Exception("No existe la carpeta de descarga.")
            If Not File.Exists(filezip) Then Throw New Exception("No se encontro el zip descargado.")
            ' Throwing here sends a zero-length file down the same retry path as an unreadable
            ' archive.
            If (New IO.FileInfo(CLS_Process.PathFiles.DownloadFullFileName).Length = 0) Then Throw New Exception("Archivo zip no valido.")

            If (Directory.Exists(folderzip) And File.Exists(filezip)) Then
                Using zip As ZipFile = ZipFile.Read(filezip)
                    ' ExtractProgress updates grid row 2 after each entry.
                    AddHandler zip.ExtractProgress, AddressOf ExtractProgress
                    zip.ExtractAll(folderzip, ExtractExistingFileAction.OverwriteSilently)
                    zip.Dispose()
                End Using
            End If

            ProcessClass.SetProgressToStep(CLS_Process.StepType.UnzipSatellite, 100)

            ProcessGridView.SetRowCellValue(2, ProcesoGridColumn, 100)
            ProcessClass.SetMessageToStep(CLS_Process.StepType.UnzipSatellite, "Descomprension Finalizada")

            MoveFiles()

        Catch ex As Exception
            ' Uses the same counter as the download retries, so download and unzip failures
            ' together are limited to five attempts.
            If NumIntentos < 5 Then
                ProcessClass.InterruptStep(CLS_Process.StepType.UnzipSatellite, "[Zip no valido...]")
                ProcessClass.SetProgressToStep(CLS_Process.StepType.UnzipSatellite, 0)
                CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "REFRESHVIEW", .IntValue = 3, .Obj = CLS_Process.ProcessTable})
                tryReDownload()
            Else
                InstallWizardPage.AllowCancel = True
                CLS_Process.ProcessTable.Rows(2)("Mensaje") = "[Error al descomprimir...]"
                CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "REFRESHVIEW", .IntValue = 3, .Obj = CLS_Process.ProcessTable})
                ' ReverseStep for UnzipSatellite deletes the extracted files but keeps the zip.
                ReverseStep(CLS_Process.StepType.UnzipSatellite)
                CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "ERROR", .MssgGral = $"El Proceso de descomprecion no se pudo completar correctamente, favor de contactar con soporte tecnico."})
            End If
        End Try
    End Sub

#End Region

#Region "Move Step"

    ''' <summary>
    ''' Moves every top-level file except the zip, then every subfolder, from the download folder
    ''' into MainPath. Only items that were actually moved are added to listFiles, the sole record
    ''' the reverse steps use to move them back. Items whose destination already exists are neither
    ''' moved nor recorded. On any error the moved items are returned and Cancel is enabled; the
    ''' chain stops here without rethrowing.
    ''' </summary>
    Sub MoveFiles()
        Try
            If Not canContinue(CLS_Process.StepType.UnzipSatellite) Then Exit Sub

            ProcessClass.ChangeStep(CLS_Process.StepType.UnzipSatellite, CLS_Process.StatusStepType._Completed, CLS_Process.StepType.MoveFiles, "Moviendo archivos...")

            CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "REFRESHVIEW", .IntValue = 4, .Obj = CLS_Process.ProcessTable})

            Dim sUpdateDirectory As New DirectoryInfo(CLS_Process.PathFiles.DownloadFullFolderName)
            Dim sFiles As FileInfo() = sUpdateDirectory.GetFiles()
            For Each sFile As FileInfo In sFiles
                ' The zip is matched by the name SatelliteName.zip, the same name the Load handler
                ' uses to build DownloadFullFileName.
                If sFile.Name <> (SatelliteName & ".zip") Then
                    If MoveFileToDirectory(sFile.FullName, CLS_Process.PathFiles.MainPath) Then
                        listFiles.Add(sFile.Name)
                    End If
                End If
            Next


            ' Subfolders are moved whole, so their contents need no separate tracking.
            Dim sDirectories As DirectoryInfo() = sUpdateDirectory.GetDirectories()
            For Each sDirectory As DirectoryInfo In sDirectories
                If MoveFileToDirectory(sDirectory.FullName, CLS_Process.PathFiles.MainPath) Then
                    listFiles.Add(sDirectory.Name)
                End If
            Next

            ProcessClass.SetProgressToStep(CLS_Process.StepType.MoveFiles, 100)
            ProcessClass.SetMessageToStep(CLS_Process.StepType.MoveFiles, "Movimiento Finalizado")

            ProcessGridView.SetRowCellValue(3, ProcesoGridColumn, 100)
            CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "REFRESHVIEW", .IntValue = 4, .Obj = CLS_Process.ProcessTable})
            ExecuteCHK()

        Catch ex As Exception
            'Actualizar la vista
            ProcessClass.InterruptStep(CLS_Process.StepType.MoveFiles, $"Proceso interrumpido. Error: {ex.Message}. El movimiento se reveritirá.")
            CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "REFRESHVIEW", .IntValue = 4, .Obj = CLS_Process.ProcessTable})
            ReturnToFolderDownloadedFiles(listFiles)
            InstallWizardPage.AllowCancel = True
        End Try
    End Sub
    ''' <summary>
    ''' Moves one file or one folder into _Directory under its own name, and returns True only when
    ''' the move happened. It returns False when _Directory is empty, when FileName does not exist,
    ''' when the destination equals FileName ignoring case, or when something of that name already
    ''' exists at the destination. sourceFile holds the destination path.
    ''' </summary>
    Private Function MoveFileToDirectory(FileName As String, _Directory As String) As Boolean
        Dim fileMoved As Boolean

        ' Files are tried first; a path that names a folder falls through to the ElseIf.
        If (Not String.IsNullOrEmpty(_Directory) And File.Exists(FileName)) Then
            Dim FileDestination As FileInfo = New FileInfo(FileName)
            If Not Directory.Exists(_Directory) Then Directory.CreateDirectory(_Directory)

            Dim sourceFile As String = Path.Combine(_Directory, FileDestination.Name)

            ' The comparison ignores case, so C:\App\a.dll and c:\app\A.DLL count as the same path
            ' and nothing is moved.
            If String.Compare(FileName, sourceFile, True) <> 0 Then
                If (Not File.Exists(sourceFile)) Then
                    File.Move(FileName, sourceFile)
                    fileMoved = True
                Else
                    fileMoved = False
                End If
            End If
        ElseIf (Not String.IsNullOrEmpty(_Directory) And Directory.Exists(FileName)) Then
            Dim FileDestination As DirectoryInfo = New DirectoryInfo(FileName)
            If Not Directory.Exists(_Directory) Then Directory.CreateDirectory(_Directory)

            Dim sourceFile As String = Path.Combine(_Directory, FileDestination.Name)

            If String.Compare(FileName, sourceFile, True) <> 0 Then
                If (Not Directory.Exists(sourceFile)) Then
                    Directory.Move(FileName, sourceFile)
                    fileMoved = True
                Else
                    fileMoved = False
                End If
            End If
        End If

        Return fileMoved

    End Function

#End Region

#Region "Execute CHK"
    ''' <summary>
    ''' Runs every rule with Accion = 2 in order, and throws when there is none. Parametros holds an
    ''' executable name followed by arguments. CHK_NET.exe is handled in process by
    ''' CLS_Project.VerifyProjectDatabases; any other program is started from MainPath and reports
    ''' back over a named pipe. After all rules run, the package's file list is recorded and the
    ''' delete step follows. Any exception interrupts the step, moves the moved items back and
    ''' deletes the files in the download folder except the zip.
    ''' </summary>
    Sub ExecuteCHK()
        Try
            If Not canContinue(CLS_Process.StepType.MoveFiles) Then Exit Sub

            If Not IsReversing Then
                ProcessClass.ChangeStep(CLS_Process.StepType.MoveFiles, CLS_Process.StatusStepType._Completed, CLS_Process.StepType.CHK, "")
            End If

            If IsReversing Then
                ProcessClass.SetStepAsCurrent(CLS_Process.StepType.CHK)
            End If

            CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "REFRESHVIEW", .IntValue = 5, .Obj = CLS_Process.ProcessTable})

            Dim procStartInfo As New ProcessStartInfo()

            If (Rules Is Nothing OrElse Not Rules.Any(Function(x) x.Accion = 2)) Then Throw New Exception("No se especifico el chk a correr en la informacion de la actualzacion.")


            For Each sRules In Rules
                If (sRules.Accion = 2) Then
                    ' The program path ends after the first ".exe". For "Tool.exe /db &USR",
                    ' PathChk is "Tool.exe" and the arguments become "/db &USR" before
                    ' substitution.
                    Dim PathChk As String = sRules.Parametros.Substring(0, sRules.Parametros.IndexOf(".exe") + 4)
                    Dim ArgumentsChk As String
                    If PathChk.Equals("CHK_NET.exe") Then
                        Dim _Chknet As New CLS_Project
                        Dim msgError As String = ""
                        ' Repeats the verification until it succeeds or the user answers No. An
                        ' exception skips the assignment to Result, and its text is shown in the
                        ' question. Answering No ends the loop with Result still False, and the
                        ' remaining rules and steps still run.
                        Do
                            Try
                                Result = _Chknet.VerifyProjectDatabases(ProyectName)
                            Catch ex As Exception
                                msgError = ex.Message
                            End Try
                            If Not Result Then
                                If MessageBox.Show($"El proceso de verificación no se completó, ¿Desea volver a intentar desde el paso en el que se interrumpió?{vbNewLine}{vbNewLine}El Error: {msgError}", "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                                Else
                                    Exit Do
                                End If
                            End If
                        Loop Until Result
                    Else
                        ' The arguments are what is left after the program path is removed. The
                        ' placeholders &USR and &PSS are replaced with the gUsuario login and
                        ' password when those are set, and with the defaults above otherwise.
                        ArgumentsChk = sRules.Parametros.Replace(PathChk, "").Trim
                        Dim UserName As String = "LORVAVEX"
                        Dim UserPass As String = "XXXX"
                        If Not gUsuario Is Nothing Then
                            If Not gUsuario.Login Is Nothing Then UserName = gUsuario.Login
                            If Not gUsuario.Password Is Nothing Then UserPass = gUsuario.Password
                        End If
                        ArgumentsChk = ArgumentsChk.Replace("&USR", UserName)
                        ArgumentsChk = ArgumentsChk.Replace("&PSS", UserPass)

                        ' Disposing the Process object releases only the handle; the started
                        ' program keeps running and talks back through the pipe.
                        Dim pipedserver As Process = New Process()
                        Using pipedserver
                            Dim fileUtilPath = New FileInfo(IO.Path.Combine(CLS_Process.PathFiles.MainPath, PathChk))
                            procStartInfo.FileName = fileUtilPath.FullName
                            procStartInfo.WorkingDirectory = fileUtilPath.DirectoryName
                            procStartInfo.Arguments = ArgumentsChk
                            pipedserver.StartInfo = procStartInfo
                            pipedserver.StartInfo.UseShellExecute = False
                            pipedserver.StartInfo.RedirectStandardOutput = True
                            pipedserver.Start()
                        End Using

                        ' Opens a single-instance, message-mode pipe named ConnectionServer and
                        ' blocks until the started program connects. This thread stays in the loop
                        ' until the client disconnects, passing each message to
                        ' MessageClientProduc. An [ERROR] message throws from there and ends the
                        ' step.
                        Using loggingChannel As NamedPipeServerStream = New NamedPipeServerStream("ConnectionServer", PipeDirection.InOut, 1, PipeTransmissionMode.Message)
                            loggingChannel.WaitForConnection()
                            Dim reply As String = String.Empty
                            ' New Byte(1024) gives 1025 bytes, because VB array bounds are upper
                            ' indexes.
                            Dim messageBuffer = New Byte(1024) {}
                            Do
                                Do
                                    loggingChannel.Read(messageBuffer, 0, messageBuffer.Length)
                                    reply = System.Text.Encoding.UTF8.GetString(messageBuffer)
                                    ' ReDim without Preserve and with the same upper bound gives a
                                    ' fresh zeroed buffer, so a shorter next message carries no
                                    ' bytes left from a longer one.
                                    ReDim messageBuffer(messageBuffer.Length - 1)
                                Loop While Not loggingChannel.IsMessageComplete
                                ' Unused buffer bytes decode as null characters and are stripped
                                ' before the message is parsed.
                                Dim remplazar = reply.Replace(vbNullChar, "")
                                MessageClientProduc(remplazar)
                            Loop While loggingChannel.IsConnected
                        End Using
                    End If
                End If
            Next

            'Save Backup Files
            CLS_ProductsDLL.AddFiles(SatelliteName, SatelliteVersion, InstalacionInfo.Archivos)
            ' Grid row 4 is the CHK step, which is step 5 in IntValue numbering.
            ProcessClass.SetProgressToStep(CLS_Process.StepType.CHK, 100)

            ProcessGridView.SetRowCellValue(4, ProcesoGridColumn, 100)
            ProcessClass.SetMessageToStep(CLS_Process.StepType.CHK, "Actualización Finalizada")
            CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "REFRESHVIEW", .IntValue = 5, .Obj = CLS_Process.ProcessTable})
            DeleteZipAndUnUsedFiles()
        Catch ex As Exception
            ProcessClass.InterruptStep(CLS_Process.StepType.CHK, $"Proceso interrumpido. Error: {ex.Message}")
            'Actualizar la vista
            CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "REFRESHVIEW", .IntValue = 5, .Obj = CLS_Process.ProcessTable})
            ReverseStep(CLS_Process.StepType.CHK)
        End Try
    End Sub

    ''' <summary>
    ''' Interprets one pipe message. "[PROGRESS] 42" sets the CHK row's bar to 42, and a value above
    ''' 100 also changes the step text to a wait message. "[ERROR] text" shows a notice and throws
    ''' with that text. That exception, like a non-numeric progress value failing Integer.Parse, is
    ''' rethrown as a new exception and ends ExecuteCHK through its Catch. Any other message is
    ''' ignored.
    ''' </summary>
    Private Sub MessageClientProduc(ByVal Message As String)
        Try
            If (Message.Contains("[PROGRESS]")) Then
                Dim CurProgress As Integer = Integer.Parse(Message.Replace("[PROGRESS]", "").Trim)
                ProcessGridView.SetRowCellValue(4, ProcesoGridColumn, CurProgress)

                If CurProgress > 100 Then
                    ProcessClass.SetMessageToStep(CLS_Process.StepType.CHK, "Espere un momento")
                End If
                System.Windows.Forms.Application.DoEvents()
            ElseIf Message.Contains("[ERROR]") Then
                System.Windows.Forms.MessageBox.Show($"El proceso de verificación de [{SatelliteName}] no terminó correctamente.", "Informacion", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                Throw New Exception(Message.Replace("[ERROR]", "").Trim)
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

#End Region

#Region "Delete Step"

    ''' <summary>
    ''' Last install step. It empties the download folder, including the zip and any items MoveFiles
    ''' did not move, marks the step complete and sets Result to True. A failure here is only
    ''' written to the log, leaving Result as it was.
    ''' </summary>
    Sub DeleteZipAndUnUsedFiles()
        Try
            If Not canContinue(CLS_Process.StepType.CHK) Then Exit Sub

            ProcessClass.ChangeStep(CLS_Process.StepType.CHK, CLS_Process.StatusStepType._Completed, CLS_Process.StepType.DeleteZip, "Eliminando archivo Zip...")

            CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "REFRESHVIEW", .IntValue = 6, .Obj = CLS_Process.ProcessTable})

            If Directory.Exists(CLS_Process.PathFiles.DownloadFullFolderName) Then
                Dim dir As DirectoryInfo = New DirectoryInfo(CLS_Process.PathFiles.DownloadFullFolderName)
                Dim files() As IO.FileInfo = dir.GetFiles
                Dim dirs() As IO.DirectoryInfo = dir.GetDirectories

                For Each sFile As FileInfo In files
                    File.Delete(sFile.FullName)
                Next

                For Each directI As DirectoryInfo In dirs
                    IO.Directory.Delete(directI.FullName, True)
                Next

                ' Progress goes to 1 once the deletions are done, then to 100 below.
                ProcessClass.SetProgressToStep(CLS_Process.StepType.DeleteZip, 1)
                ProcessGridView.SetRowCellValue(5, ProcesoGridColumn, 1)
                System.Windows.Forms.Application.DoEvents()
            End If
            ProcessClass.SetProgressToStep(CLS_Process.StepType.DeleteZip, 100)
            ProcessGridView.SetRowCellValue(5, ProcesoGridColumn, 100)
            ProcessClass.SetMessageToStep(CLS_Process.StepType.DeleteZip, "Eliminación Finalizada")
            ProcessClass.ChangeStatusStep(CLS_Process.StepType.DeleteZip, CLS_Process.StatusStepType._Completed)

            System.Windows.Forms.Application.DoEvents()
            'Actualizar la vista
            CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "REFRESHVIEW", .IntValue = 7, .Obj = CLS_Process.ProcessTable})
            Result = True

        Catch ex As Exception
            CLS_Process.WriteOnLog($"[{DateTime.Now.ToLocalTime}] Proceso interrumpido. Error: {ex.Message}")
            CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "REFRESHVIEW", .IntValue = 6, .Obj = CLS_Process.ProcessTable})
        End Try
    End Sub
#End Region


#Region "Reverse Step"
    ''' <summary>
    ''' Undoes the finished steps up to paso. After unzip, only the extracted files are deleted.
    ''' After a move or a check run, the moved items are returned first, then the files are deleted,
    ''' keeping the zip. IsProcessing is cleared so a later Cancel click closes the form, and Next
    ''' is enabled so the summary page can be reached. Any other step value does nothing beyond
    ''' that.
    ''' </summary>
    Private Sub ReverseStep(ByVal paso As CLS_Process.StepType)

        IsProcessing = False

        Select Case paso
            Case CLS_Process.StepType.UnzipSatellite
                DeleteDownloadedFiles()
            Case CLS_Process.StepType.MoveFiles
                ReturnToFolderDownloadedFiles(listFiles)
                DeleteDownloadedFiles()
            Case CLS_Process.StepType.CHK
                ReturnToFolderDownloadedFiles(listFiles)
                DeleteDownloadedFiles()
            Case Else

        End Select
        InstallWizardPage.AllowNext = True
    End Sub

    ''' <summary>
    ''' Moves each name recorded by MoveFiles from MainPath back into the download folder, as a file
    ''' or as a folder, and ignores names no longer present. The destination is built by plain
    ''' concatenation, which works because DownloadFullFolderName ends with a separator; for example
    ''' ...\Downloads\ plus app.dll.
    ''' </summary>
    Public Sub ReturnToFolderDownloadedFiles(listFiles As List(Of String))
        For Each sFile As String In listFiles
            Dim fileOriginPath As String = IO.Path.Combine(CLS_Process.PathFiles.MainPath, sFile)
            Dim fileDestiniPath As String = CLS_Process.PathFiles.DownloadFullFolderName & sFile
            If File.Exists(fileOriginPath) Then
                File.Move(fileOriginPath, fileDestiniPath)
            Else
                If Directory.Exists(fileOriginPath) Then
                    Directory.Move(fileOriginPath, fileDestiniPath)
                End If
            End If
        Next
        ProcessClass.SetMessageToStep(CLS_Process.StepType.MoveFiles, "[Revertido]")
    End Sub

    ''' <summary>
    ''' Deletes the top-level files in the download folder other than SatelliteName.zip and leaves
    ''' subfolders. The first delete that fails ends the loop, and its exception is swallowed.
    ''' showmessage False, as passed before a download, leaves the unzip step text unchanged.
    ''' </summary>
    Public Sub DeleteDownloadedFiles(Optional showmessage As Boolean = True)
        Try
            If Directory.Exists(CLS_Process.PathFiles.DownloadFullFolderName) Then
                Dim dir = New DirectoryInfo(CLS_Process.PathFiles.DownloadFullFolderName)
                Dim filesDir As IO.FileInfo() = dir.GetFiles()

                For Each foundFile As FileInfo In filesDir
                    If foundFile.Name <> (SatelliteName & ".zip") Then
                        File.Delete(foundFile.FullName)
                    End If
                Next

            End If
            If showmessage Then
                ProcessClass.SetMessageToStep(CLS_Process.StepType.UnzipSatellite, "[Revertido]")
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Refresh View"
    ''' <summary>
    ''' Rebinds the process grid to the table and focuses row paso - 1, so IntValue 1 focuses the
    ''' search row. Next is enabled and Cancel disabled only when CLS_Process.isFinished reports the
    ''' step as finished.
    ''' </summary>
    Private Sub RefreshView(ByVal paso As Integer, ByVal processTable As DataTable)
        Try
            ProcessGridControl.DataSource = processTable
            ProcessGridView.FocusedRowHandle = paso - 1
            If ProcessClass.isFinished(paso) Then
                InstallWizardPage.AllowNext = True
                InstallWizardPage.AllowCancel = False
            Else
                InstallWizardPage.AllowNext = False
            End If
            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception
            Throw New Exception($"RefreshView: {ex.Message}")
        End Try
    End Sub
    ''' <summary>
    ''' paso 99 is the end marker sent by BackupPermission: it enables Next without moving the
    ''' focus. Any other value focuses row paso - 1 and keeps Next disabled while the checks run.
    ''' </summary>
    Private Sub RefreshVerifyView(ByVal paso As Integer, ByVal verifyTable As DataTable)
        Try
            VerifyGridControl.DataSource = verifyTable
            If paso = 99 Then
                VerifyWizardPage.AllowNext = True
            Else
                VerifyGridView.FocusedRowHandle = paso - 1
                VerifyWizardPage.AllowNext = False
            End If
            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception
            Throw New Exception($"RefreshVerifyView: {ex.Message}")
        End Try
    End Sub

#End Region

#Region "Aux Methods"
    Private Function canContinue(ByVal LastStep As CLS_Process.StepType) As Boolean
        Try
            Return True
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Page index 2 is the install page and 1 is the verify page. A passed verification jumps
    ''' straight to install, and a failed one keeps the user on the verify results.
    ''' </summary>
    Private Sub SkipVerifyPage(SkipPage As Boolean)
        If SkipPage Then
            InstallWizardControl.SelectedPageIndex = 2
        Else
            InstallWizardControl.SelectedPageIndex = 1
        End If
    End Sub
#End Region

#Region "GUI"

    ''' <summary>
    ''' Sets up the shared paths before anything runs. MainPath is the application folder, downloads
    ''' go to _VersionesMinetra\Downloads under it with a trailing separator, and the zip is named
    ''' after SatelliteName. When the name or the version is empty, the exception is shown in a
    ''' message box and the rest of the setup is skipped.
    ''' </summary>
    Private Sub xCNC270010_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.FormNameBarStaticItem.Caption = MyBase.Name

            'Local Inicializations
            InstallWizardControl.NextText = "Instalar"
            ' The label texts are format strings whose {0} is filled with SatelliteName.
            WelcomeLabelControl.Text = String.Format(WelcomeLabelControl.Text, SatelliteName)
            CompletationLabelControl.Text = String.Format(CompletationLabelControl.Text, SatelliteName)
            'Define Main path
            CLS_Process.PathFiles.MainPath = Path.GetFullPath((Application.StartupPath))
            CLS_Process.PathFiles.DownloadFullFolderName = IO.Path.Combine(CLS_Process.PathFiles.MainPath, "_VersionesMinetra", "Downloads") & IO.Path.DirectorySeparatorChar
            CLS_Process.PathFiles.DownloadFullFileName = $"{CLS_Process.PathFiles.DownloadFullFolderName}{SatelliteName}.zip"

            If String.IsNullOrEmpty(SatelliteName) OrElse String.IsNullOrEmpty(SatelliteVersion) Then Throw New Exception("No se recibieron el satelite y version a instalar.")

            CallBack = New CLS_BackgroundCallBack
            AddHandler CallBack.GralCallBack, AddressOf CallBack_GralCallBack

            LoadingSplash = New CTRL_LoadingSplash(Me, CTRL_LoadingSplash.eLoadingType.Default, DevExpress.Utils.HorzAlignment.Default)

        Catch ex As Exception
            MessageBox.Show(String.Format("xCNC270010_Load: {0}", ex.Message), "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub


    ''' <summary>
    ''' Leaving the welcome page starts the verification chain on a new Thread handed to
    ''' CallBack.RunMethod, after DevExpress threading problem detection is turned off.
    ''' </summary>
    Private Sub WelcomeWizardPage1_PageCommit(ByVal sender As Object, ByVal e As System.EventArgs) Handles WelcomeWizardPage1.PageCommit
        Try
            CLS_Process.StatusImageCollection = StatusImageCollection
            InstallWizardControl.NextText = "Instalar"
            InstallWizardControl.FinishText = "Finalizar"

            DevExpress.Data.CurrencyDataController.DisableThreadingProblemsDetection = True
            CallBack.RunMethod(New Thread(Sub() CheckConnection()))

        Catch ex As Exception
            InstallWizardPage.AllowCancel = True
            MessageBox.Show(String.Format("WelcomeWizardPage1_PageCommit: {0}", ex.Message), "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

#Region " DownLoad and UnZip FIle"

    ''' <summary>
    ''' Progress may arrive on any thread the WebClient uses. BeginInvoke queues the update of grid
    ''' row 1, the download row, to the form's thread without waiting.
    ''' </summary>
    Sub Downloading(ByVal sender As Object, ByVal e As DownloadProgressChangedEventArgs)
        Try
            Me.BeginInvoke(Sub()
                               ProcessGridView.SetRowCellValue(1, ProcesoGridColumn, e.ProgressPercentage)
                               System.Windows.Forms.Application.DoEvents()
                           End Sub)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Called on the DownloadVersion thread after a wait that reported no failure. A missing or
    ''' zero-length file still counts as a failed attempt and is retried.
    ''' </summary>
    Sub Downloaded()
        'Avanzar la barra de proceso
        ProcessClass.SetProgressToStep(CLS_Process.StepType.DownloadSatellite, 100)
        ProcessClass.SetMessageToStep(CLS_Process.StepType.DownloadSatellite, "Descarga Finalizada")
        'Actualizar la vista
        CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "REFRESHVIEW", .IntValue = 2, .Obj = CLS_Process.ProcessTable})

        If (File.Exists(CLS_Process.PathFiles.DownloadFullFileName) AndAlso New IO.FileInfo(CLS_Process.PathFiles.DownloadFullFileName).Length > 0) Then
            unZipFile()
        Else
            tryReDownload()
        End If
    End Sub

    ''' <summary>
    ''' Only the event raised after each entry counts. The percentage is entries done over total: 5
    ''' of 8 entries gives 62.5, stored as is on the step and shown as 62 in the grid, because
    ''' Math.Round rounds halves to the even number.
    ''' </summary>
    Private Sub ExtractProgress(ByVal sender As Object, ByVal e As ExtractProgressEventArgs)
        If (e.EventType = ZipProgressEventType.Extracting_AfterExtractEntry) Then
            Dim porcentaje As Double = (e.EntriesExtracted * 100) / e.EntriesTotal
            ProcessClass.SetProgressToStep(CLS_Process.StepType.UnzipSatellite, porcentaje)
            ProcessGridView.SetRowCellValue(2, ProcesoGridColumn, Math.Round(porcentaje))
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub
#End Region

    Private Sub CompletionWizardPage1_PageCommit(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompletionWizardPage1.PageCommit
    End Sub

    ''' <summary>
    ''' Setting e.Cancel = True stops the wizard's own cancel handling every time. While
    ''' IsProcessing is True, a confirmed cancel sets isCancelled, asks CallBack to abort and
    ''' disables Cancel; otherwise the form simply closes.
    ''' </summary>
    Private Sub InstallWizardControl_CancelClick(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles InstallWizardControl.CancelClick
        Try
            'Prevent wizard canceled
            e.Cancel = True
            If IsProcessing Then
                Dim msg As String = "El proceso de instalación está en curso, esta seguro que desea cancelarlo." & vbCrLf & "Terminado el paso actual se revertira los cambios y a continuación se cerrará el asistente."
                If MessageBox.Show(text:=msg, caption:="Confirmacion de cancelacion.", buttons:=MessageBoxButtons.YesNo, icon:=MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.Yes Then
                    isCancelled = True
                    CallBack.Abort()
                    InstallWizardPage.AllowCancel = False
                End If
            Else
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("InstallWizardControl_CancelClick: {0}", ex.Message), "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Only records the cancellation when an install is running; the close itself goes ahead.
    ''' </summary>
    Private Sub xCNC270010_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If IsProcessing Then
                isCancelled = True
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("xCNC270010_FormClosing: {0}", ex.Message), "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Reruns the whole verification chain; CheckConnection builds a new CLS_Process, so earlier
    ''' results are discarded.
    ''' </summary>
    Private Sub VerifySimpleButton_Click(sender As Object, e As EventArgs) Handles VerifySimpleButton.Click
        Try
            CallBack.RunMethod(New Thread(Sub() CheckConnection()))
        Catch ex As Exception
            MessageBox.Show(String.Format("VerifySimpleButton_Click: {0}", ex.Message), "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' IsProcessing is set before the install chain starts, so from here on Cancel and closing the
    ''' form count as cancelling a running install until ReverseStep clears it.
    ''' </summary>
    Private Sub VerifyWizardPage_PageCommit(sender As Object, e As EventArgs) Handles VerifyWizardPage.PageCommit
        Try
            IsProcessing = True
            InstallWizardControl.NextText = "Siguiente"

            DevExpress.Data.CurrencyDataController.DisableThreadingProblemsDetection = True
            CallBack.RunMethod(New Thread(Sub() FindSatellite()))
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Pages(2) is the install page. Entering it after a failed verification asks for confirmation,
    ''' and answering No cancels the page change.
    ''' </summary>
    Private Sub InstallWizardControl_SelectedPageChanging(sender As Object, e As DevExpress.XtraWizard.WizardPageChangingEventArgs) Handles InstallWizardControl.SelectedPageChanging
        Try
            If e.Page.Equals(InstallWizardControl.Pages(2)) Then 'Page Install
                If Not verifyOK Then
                    If MessageBox.Show("La verificacion no termino correctamente. ¿Desea continuar apesar de ello?", "Informacion", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.No Then
                        e.Cancel = True
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' When Result is False, the completion label is replaced by a summary, cancelled or incomplete
    ''' depending on isCancelled. The lines from CLS_Process.ReadLogFile follow it, joined by line
    ''' breaks. A successful run keeps the text set in the Load handler.
    ''' </summary>
    Private Sub InstallWizardPage_PageValidating(sender As Object, e As DevExpress.XtraWizard.WizardPageValidatingEventArgs) Handles InstallWizardPage.PageValidating
        Try
            Me.CompletionWizardPage1.AllowCancel = False

            If Not Result Then
                Dim Message As String = String.Empty
                If isCancelled Then
                    Message = "<size=12>Instalación cancelada.<br><size=8>El proceso de instalación de {0}, fue interrumpido por el usuario <br>a continuación se muestra un resumen de las acciones realizadas."
                Else
                    Message = "<size=12>Instalación incompleta.<br><size=8>El proceso de instalación de {0}, no se pudo completar correctamente <br>a continuación se muestra un resumen de las acciones realizadas.  "
                End If
                CompletationLabelControl.Text = String.Format(Message, SatelliteName) & vbCrLf & String.Join(vbCrLf, CLS_Process.ReadLogFile())
            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Receives every event fired by the background chains and routes it by StepCustom. REFRESHVIEW
    ''' and REFRESHVERIFYVIEW carry the step number in IntValue and the table in Obj. FINISVERIFY
    ''' carries the verification result in BoolValue, and ERROR carries its text in MssgGral.
    ''' Unknown tags are ignored.
    ''' </summary>
    Private Sub CallBack_GralCallBack(ByVal sender As Object, ByVal e As CLS_BackgroundResponse)
        Try
            Select Case e.Response.StepCustom
                Case "BEGIN"
                    bEnableEvents = False
                Case "REFRESHVIEW"
                    RefreshView(e.Response.IntValue, e.Response.Obj)
                Case "REFRESHVERIFYVIEW"
                    RefreshVerifyView(e.Response.IntValue, e.Response.Obj)
                Case "ERROR"
                    bEnableEvents = True
                    LoadingSplash.Hide()

                    MessageBox.Show(e.Response.MssgGral, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case "FINISVERIFY"
                    bEnableEvents = True
                    SkipVerifyPage(e.Response.BoolValue)
                Case "FINISHED"
                    bEnableEvents = True
                    InstallWizardPage.AllowNext = True

                    LoadingSplash.Hide()
                Case Else
            End Select
        Catch ex As Exception
            MessageBox.Show(String.Format("CallBack_GralCallBack: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

End Class
