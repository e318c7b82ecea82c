Namespace Global.LORVAVEX.MINETRA.WinForms.Chk_Net.Classes

    ''' <summary>
    ''' The steps of an install or update wizard and of its requirement check: their tables (the wizards' grids),
    ''' the paths of the process and its log, the satellite found.
    ''' </summary>
    Public Class CLS_Process

        ''' <summary>Steps of the install; the update shows its own names on the same rows (StepTypeUpdate).</summary>
        Public Enum StepType
            ''' <summary>
            ''' Each value equals the ID of its row in FillDefaultSteps, and Row maps step n to row
            ''' index n - 1, so these values and that list of names must stay in the same order.
            ''' </summary>
            SearchSatellite = 1
            DownloadSatellite = 2
            UnzipSatellite = 3
            MoveFiles = 4
            CHK = 5
            DeleteZip = 6
        End Enum

        ''' <summary>
        ''' These values match the ten rows of FillDefaultStepsUpdate in the same 1-based way, and
        ''' isFinishedUpdate treats DeleteZip (10) as the last step.
        ''' </summary>
        Public Enum StepTypeUpdate
            SearchSatellite = 1
            DownloadSatellite = 2
            KillProcess = 3
            BackupFiles = 4
            CompressFiles = 5
            BackupDB = 6
            UnzipSatellite = 7
            MoveFiles = 8
            CHK = 9
            DeleteZip = 10
        End Enum

        ''' <summary>
        ''' These values index the four rows of FillDefaultStepsVerify, counting from 1.
        ''' </summary>
        Public Enum VerifySteps
            Connection = 1
            PermissionFolder = 2
            AvaliableSpace = 3
            BackupPermission = 4
        End Enum

        ''' <summary>The status of a step, also the index of its image in StatusImageCollection.</summary>
        Public Enum StatusStepType
            ''' <summary>
            ''' NewTable starts every row at _None, and IsFinishedAt tests rows for _Error and
            ''' _Completed by their integer value.
            ''' </summary>
            _None = 0
            _Processing = 1
            _Completed = 2
            _Error = 3
        End Enum

        ''' <summary>
        ''' These paths are shared by every caller. An empty MainPath stops all logging. Clearing
        ''' _LogFullFileName makes the next log write start a new file.
        ''' </summary>
        Public Class PathFiles
            Public Shared MainPath As String = String.Empty
            Public Shared DownloadFullFolderName As String = String.Empty
            Public Shared DownloadFullFileName As String = String.Empty
            Public Shared BackupFullFolderName As String = String.Empty
            Public Shared BackupFullFileName As String = String.Empty
            Public Shared _LogFullFileName As String = String.Empty
        End Class

        ''' <summary>
        ''' The tables and the satellite are Shared, so every CLS_Process instance reads and changes
        ''' the same rows, and each Fill call replaces the table that the grids show.
        ''' </summary>
        Public Shared Property ProcessTable As DataTable
        Public Shared Property VerifyTable As DataTable
        Public Shared Property SatelliteInfo As CLS_SatelliteInfo
        ''' <summary>
        ''' This collection must be set before the tables are filled; while it is Nothing, the
        ''' Estatus column holds Nothing.
        ''' </summary>
        Public Shared Property StatusImageCollection As DevExpress.Utils.ImageCollection

        Public Sub FillDefaultSteps()
            ' Six rows, with IDs 1 to 6, one for each StepType value.
            ProcessTable = NewTable({"Buscar satélite", "Descargar", "Descomprimir", "Mover archivos", "Verificar (CHK)", "Eliminar archivos descargados"})
        End Sub

        Public Sub FillDefaultStepsUpdate()
            ' This replaces ProcessTable with ten rows, IDs 1 to 10, so an install table and an
            ' update table never exist at the same time.
            ProcessTable = NewTable({"Buscar actualización", "Descargar", "Cerrar el satélite", "Respaldar archivos", "Comprimir respaldo", "Respaldar base de datos",
                                     "Descomprimir", "Mover archivos", "Verificar (CHK)", "Eliminar archivos descargados"})
        End Sub

        Public Sub FillDefaultStepsVerify()
            VerifyTable = NewTable({"Conexión a internet", "Permiso en la carpeta", "Espacio disponible", "Permiso de respaldo de BD"})
        End Sub

        ''' <summary>
        ''' Columns: ID counts from 1, Tarea holds the step name, Estatus holds the image shown,
        ''' Proceso holds the progress, Mensaje holds the last message, and Status holds the
        ''' StatusStepType number that the code compares. Estatus is only for display.
        ''' </summary>
        Private Shared Function NewTable(ByVal Tasks As String()) As DataTable
            Dim Table As New DataTable()
            Table.Columns.Add("ID", GetType(Integer))
            Table.Columns.Add("Tarea", GetType(String))
            Table.Columns.Add("Estatus", GetType(Object))
            Table.Columns.Add("Proceso", GetType(Integer))
            Table.Columns.Add("Mensaje", GetType(String))
            Table.Columns.Add("Status", GetType(Integer))
            For i As Integer = 0 To Tasks.Length - 1
                Table.Rows.Add(i + 1, Tasks(i), StatusImage(StatusStepType._None), 0, String.Empty, StatusStepType._None)
            Next
            Return Table
        End Function

        Private Shared Function StatusImage(ByVal Status As StatusStepType) As Object
            If StatusImageCollection Is Nothing Then Return Nothing
            ' Images are indexed by the enum's integer, so the collection needs images 0 to 3 in
            ' the order none, processing, completed, error.
            Return StatusImageCollection.Images(Status)
        End Function

        ''' <summary>Ends the last step with the status given (unless it already has its verdict) and starts the new one.</summary>
        Public Sub ChangeStep(ByVal LastStep As StepType, ByVal LastStatus As StatusStepType, ByVal NewStep As StepType, ByVal Message As String)
            ChangeRow(ProcessTable, LastStep, LastStatus, NewStep, Message)
        End Sub

        Public Sub ChangeStepVerify(ByVal LastStep As VerifySteps, ByVal LastStatus As StatusStepType, ByVal NewStep As VerifySteps, ByVal Message As String)
            ChangeRow(VerifyTable, LastStep, LastStatus, NewStep, Message)
        End Sub

        ''' <summary>
        ''' Example: ChangeStep(DownloadSatellite, _Completed, UnzipSatellite, "…") marks row 2
        ''' completed only if it is still processing, then marks row 3 processing and logs the
        ''' message. A LastStep outside the table, such as 0 for the first step, is skipped. NewStep
        ''' has no such guard and must name an existing row.
        ''' </summary>
        Private Shared Sub ChangeRow(ByVal Table As DataTable, ByVal LastStep As Integer, ByVal LastStatus As StatusStepType, ByVal NewStep As Integer, ByVal Message As String)
            Dim Last As DataRow = Row(Table, LastStep)
            If Last IsNot Nothing AndAlso CInt(Last("Status")) = StatusStepType._Processing Then SetStatus(Last, LastStatus)
            Dim NewRow As DataRow = Row(Table, NewStep)
            SetStatus(NewRow, StatusStepType._Processing)
            SetMessage(NewRow, Message)
        End Sub

        Private Shared Function Row(ByVal Table As DataTable, ByVal StepNumber As Integer) As DataRow
            ' This returns Nothing for a missing table or a step outside 1..Count; step 3 reads
            ' Rows(2).
            If Table Is Nothing OrElse StepNumber < 1 OrElse StepNumber > Table.Rows.Count Then Return Nothing
            Return Table.Rows(StepNumber - 1)
        End Function

        Private Shared Sub SetStatus(ByVal StepRow As DataRow, ByVal Status As StatusStepType)
            ' Status and its image are always written together, so the grid never shows a status
            ' that the code does not hold.
            StepRow("Status") = Status
            StepRow("Estatus") = StatusImage(Status)
        End Sub

        Private Shared Sub SetMessage(ByVal StepRow As DataRow, ByVal Message As String)
            StepRow("Mensaje") = Message
            ' Only non-empty messages reach the log, as "[local time] step name: message".
            If Not String.IsNullOrEmpty(Message) Then WriteOnLog($"[{Date.Now.ToLocalTime}] {StepRow("Tarea")}: {Message}")
        End Sub

        Public Sub ChangeStatusStep(ByVal StepNumber As StepType, ByVal Status As StatusStepType)
            SetStatus(Row(ProcessTable, StepNumber), Status)
        End Sub

        Public Sub ChangeVerifyStatusStep(ByVal StepNumber As VerifySteps, ByVal Status As StatusStepType, ByVal Message As String)
            Dim StepRow As DataRow = Row(VerifyTable, StepNumber)
            SetStatus(StepRow, Status)
            SetMessage(StepRow, Message)
        End Sub

        Public Sub SetProgressToStep(ByVal StepNumber As StepType, ByVal Progress As Integer)
            ' Proceso holds the progress value of the step that the grid shows.
            Row(ProcessTable, StepNumber)("Proceso") = Progress
        End Sub

        Public Sub SetMessageToStep(ByVal StepNumber As StepType, ByVal Message As String)
            SetMessage(Row(ProcessTable, StepNumber), Message)
        End Sub

        Public Sub SetStepAsCurrent(ByVal StepNumber As StepType)
            ' Only the status changes here; the row's message stays as it was.
            SetStatus(Row(ProcessTable, StepNumber), StatusStepType._Processing)
        End Sub

        ''' <summary>The step stops with an error and the message given.</summary>
        Public Sub InterruptStep(ByVal StepNumber As StepType, ByVal Message As String)
            Dim StepRow As DataRow = Row(ProcessTable, StepNumber)
            SetStatus(StepRow, StatusStepType._Error)
            SetMessage(StepRow, Message)
        End Sub

        ''' <summary>True once the install has gone past its last step or a step has stopped with an error.</summary>
        Public Function isFinished(ByVal StepNumber As Integer) As Boolean
            Return IsFinishedAt(StepNumber, StepType.DeleteZip)
        End Function

        Public Function isFinishedUpdate(ByVal StepNumber As Integer) As Boolean
            Return IsFinishedAt(StepNumber, StepTypeUpdate.DeleteZip)
        End Function

        ''' <summary>
        ''' Example for the install, where the last step is 6: step 7 returns True; at step 3 with
        ''' row 2 in error, it returns True; at step 6, it returns True only once row 6 is
        ''' _Completed, and False while it is still processing.
        ''' </summary>
        Private Shared Function IsFinishedAt(ByVal StepNumber As Integer, ByVal LastStep As Integer) As Boolean
            If StepNumber > LastStep Then Return True
            ' This reads every row of ProcessTable, so the table must have been filled first.
            Dim Statuses = ProcessTable.Rows.Cast(Of DataRow)().Select(Function(x) CInt(x("Status"))).ToList()
            Return Statuses.Contains(StatusStepType._Error) OrElse (StepNumber = LastStep AndAlso Statuses(LastStep - 1) = StatusStepType._Completed)
        End Function

        ''' <summary>Adds a line to the log of the process (a new file under the main path once the name has been cleared).</summary>
        ' The wizard's steps write and read the log from several threads.
        Private Shared ReadOnly LogLock As New Object()

        Public Shared Sub WriteOnLog(ByVal Text As String)
            ' The lock serializes writes with each other and with ReadLogFile, so the file is
            ' never opened for appending and reading at the same time.
            SyncLock LogLock
                WriteOnLogFile(Text)
            End SyncLock
        End Sub

        Private Shared Sub WriteOnLogFile(ByVal Text As String)
            If String.IsNullOrEmpty(PathFiles.MainPath) Then Return
            ' The first write after the name is cleared creates MainPath\_VersionesMinetra\Logs
            ' and a name stamped to the millisecond (yyyyMMdd_HHmmss_fff). Later writes append to
            ' that same file.
            If String.IsNullOrEmpty(PathFiles._LogFullFileName) Then
                Dim Folder As String = IO.Path.Combine(PathFiles.MainPath, "_VersionesMinetra", "Logs")
                IO.Directory.CreateDirectory(Folder)
                PathFiles._LogFullFileName = IO.Path.Combine(Folder, $"CHK_NET_{Date.Now:yyyyMMdd_HHmmss_fff}.log")
            End If
            ' AppendAllText creates the file on its first write and adds one line per call.
            IO.File.AppendAllText(PathFiles._LogFullFileName, Text & Environment.NewLine)
        End Sub

        Public Shared Function ReadLogFile() As String()
            SyncLock LogLock
                ' Before anything has been logged, the result is an empty array, not Nothing.
                If String.IsNullOrEmpty(PathFiles._LogFullFileName) OrElse Not IO.File.Exists(PathFiles._LogFullFileName) Then Return New String() {}
                Return IO.File.ReadAllLines(PathFiles._LogFullFileName)
            End SyncLock
        End Function

    End Class

    ''' <summary>The satellite that a wizard installs: its name, version and download address.</summary>
    Public Class CLS_SatelliteInfo
        Public Property Satellite As String
        Public Property Version As String
        Public Property URL As String
    End Class

End Namespace
