Namespace LORVAVEX.PROCNASA.BusinessLayer

    ''' <summary>
    ''' The program's log: a text file beside the program (&lt;program&gt;.log).
    ''' </summary>
    Public Class CLS_EventLog

        Private Shared ReadOnly Property LogFileName As String
            Get
                Dim Program As System.Reflection.Assembly = If(System.Reflection.Assembly.GetEntryAssembly(), System.Reflection.Assembly.GetExecutingAssembly())
                Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Program.GetName().Name & ".log")
            End Get
        End Property

        ''' <summary>
        ''' Writes the entry with its source, type and log name; False when it can't be written.
        ''' </summary>
        Public Shared Function WriteToEventLog(ByVal Entry As String, ByVal AppName As String, ByVal EventType As EventLogEntryType, ByVal LogName As String) As Boolean
            Try
                AppendToLogFile(String.Format("{0} [{1}] {2}: {3}", EventType, LogName, AppName, Entry))
                Return True
            Catch
                Return False
            End Try
        End Function

        Public Shared Sub AppendToLogFile(ByVal Message As String)
            SyncLock GetType(CLS_EventLog)
                IO.File.AppendAllText(LogFileName, String.Format("{0:yyyy-MM-dd HH:mm:ss} {1}{2}", Now, Message, Environment.NewLine))
            End SyncLock
        End Sub

    End Class

End Namespace
