Imports System.IO.Pipes

Module Chk

    Sub Main(ByVal Args As String())
        ' The arguments, joined by spaces, are written next to the executable so a test can read
        ' how it was started, e.g. "admin secreta CHK".
        IO.File.WriteAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "chk.args"), String.Join(" ", Args))
        Using Pipe As New NamedPipeClientStream(".", "ConnectionServer", PipeDirection.InOut)
            Try
                ' Waits up to 2000 ms for the pipe server. Without one it ends quietly, with only
                ' the arguments file written.
                Pipe.Connect(2000)
            Catch ex As TimeoutException
                Return
            End Try
            Pipe.ReadMode = PipeTransmissionMode.Message
            ' Sends two progress messages, 50 then 100, each as one UTF-8 write.
            For Each Progress As Integer In {50, 100}
                Dim Message As Byte() = Text.Encoding.UTF8.GetBytes($"[PROGRESS] {Progress}")
                Pipe.Write(Message, 0, Message.Length)
            Next
        End Using
    End Sub

End Module
