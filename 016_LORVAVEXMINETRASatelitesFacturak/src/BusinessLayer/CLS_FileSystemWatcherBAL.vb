Namespace BusinessLayer

    ''' <summary>Vigila una carpeta y avisa de cada archivo que se crea en ella, y de los errores de la vigilancia.</summary>
    Public Class CLS_FileSystemWatcherBAL

        Public Event FileCreated(ByVal e As IO.FileSystemEventArgs)
        Public Event FileWatchError(ByVal message As String)

        Private WithEvents Watcher As IO.FileSystemWatcher

        ''' <summary>La carpeta que se vigila.</summary>
        Public Property FolderToMonitor As String

        ''' <summary>Comienza a vigilar la carpeta (deja la vigilancia anterior).</summary>
        Public Sub StartWatch()
            Me.StopWatch()
            Try
                Me.Watcher = New IO.FileSystemWatcher(Me.FolderToMonitor) With {.IncludeSubdirectories = False, .NotifyFilter = IO.NotifyFilters.FileName}
                Me.Watcher.EnableRaisingEvents = True
            Catch ex As Exception
                Me.Watcher = Nothing
                RaiseEvent FileWatchError(ex.Message)
            End Try
        End Sub

        ''' <summary>Deja de vigilar la carpeta.</summary>
        Public Sub StopWatch()
            If Me.Watcher Is Nothing Then Return
            Me.Watcher.EnableRaisingEvents = False
            Me.Watcher.Dispose()
            Me.Watcher = Nothing
        End Sub

        Private Sub Watcher_Created(ByVal sender As Object, ByVal e As IO.FileSystemEventArgs) Handles Watcher.Created
            RaiseEvent FileCreated(e)
        End Sub

        Private Sub Watcher_Error(ByVal sender As Object, ByVal e As IO.ErrorEventArgs) Handles Watcher.Error
            RaiseEvent FileWatchError(e.GetException().Message)
        End Sub

    End Class

End Namespace
