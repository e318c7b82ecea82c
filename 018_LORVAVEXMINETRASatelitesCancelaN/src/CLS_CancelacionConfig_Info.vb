Imports System.IO
Imports System.Xml.Serialization

Namespace Global.LORVAVEX.MINETRA.Satelites.CancelaNET.EntityObjects

    ''' <summary>
    ''' Settings of CancelaNET's cancellation monitor for one project: general values, daily hours, the projects
    ''' of each RFC and the mail account. Kept as XML in a file of the working folder (CancelacionConfig&lt;ProjectId&gt;.xml).
    ''' </summary>
    <XmlRoot("CancelacionConfig")>
    Public Class CLS_CancelacionConfig_Info

        ''' <summary>
        ''' Each member starts as an empty or default object, so a new file is written with every
        ''' section present, and XmlSerializer fills these same instances when it reads the file.
        ''' </summary>
        Public Property GeneralConfig As New CancelacionConfigGeneralConfig
        Public Property DailyHours As New List(Of CancelacionConfigDailyHours)
        Public Property ProjectsConfig As New List(Of CancelacionConfigProjectsConfig)
        Public Property EmailConfig As New CancelacionConfigEmailConfig

        ''' <summary>
        ''' The settings stored in the file; when there is no file yet, these settings, written to it.
        ''' </summary>
        Public Function LoadOrSaveFromFile(ByVal FileName As String) As CLS_CancelacionConfig_Info
            ' The path depends on the process's working folder when the call is made, not on the
            ' program's folder.
            Dim FilePath As String = Path.Combine(Environment.CurrentDirectory, FileName)
            ' With no file, the current values (the class defaults unless the caller changed them)
            ' are written out and this same instance is returned.
            If Not File.Exists(FilePath) Then
                SaveToFile(FileName)
                Return Me
            End If
            Using Reader As New StreamReader(FilePath)
                ' An existing file gives a new instance and leaves Me untouched; any element the
                ' file lacks keeps its constructor default, such as Port 25.
                Return CType(New XmlSerializer(GetType(CLS_CancelacionConfig_Info)).Deserialize(Reader), CLS_CancelacionConfig_Info)
            End Using
        End Function

        Public Function SaveToFile(ByVal FileName As String) As Boolean
            ' The False argument makes the writer overwrite the whole file; write errors propagate
            ' as exceptions, so the True result only means it finished.
            Using Writer As New StreamWriter(Path.Combine(Environment.CurrentDirectory, FileName), False)
                Call New XmlSerializer(GetType(CLS_CancelacionConfig_Info)).Serialize(Writer, Me)
            End Using
            Return True
        End Function

    End Class

    Public Class CancelacionConfigGeneralConfig
        Public Property TimeAttemp As Integer = 15
        Public Property Attemps As Integer = 3
        Public Property TimeInterval As Integer = 5
        Public Property AutomaticEnabled As Boolean = True
        ''' <summary>
        ''' MonitorearCancelaciones passes this to the customer-answers query only when
        ''' SearchForClientCancellation is True.
        ''' </summary>
        Public Property AfterHour As Integer
        ''' <summary>
        ''' Both search flags default to False, so a newly created file makes the monitor run
        ''' neither query.
        ''' </summary>
        Public Property SearchForSupplierCancellation As Boolean
        Public Property SearchForClientCancellation As Boolean
        ''' <summary>
        ''' When left blank, the monitor skips the mails to the responsables.
        ''' </summary>
        Public Property AdminEmail As String = String.Empty
        Public Property DataSource As String = String.Empty
        Public Property RejectPrevious As Integer
        Public Property TypeRejectPrevious As String = "Meses"
        Public Property RejectAfterHours As Integer
    End Class

    Public Class CancelacionConfigDailyHours
        Public Property Hour As Date
    End Class

    Public Class CancelacionConfigProjectsConfig
        ''' <summary>
        ''' The monitor uses RFC only to label its error messages, and ProjectId to pick the
        ''' connection.
        ''' </summary>
        Public Property RFC As String
        Public Property ProjectId As Integer
    End Class

    Public Class CancelacionConfigEmailConfig
        Public Property Server As String = String.Empty
        Public Property Port As Integer = 25
        Public Property EnableSSL As Boolean
        Public Property Login As String = String.Empty
        Public Property Password As String = String.Empty
    End Class

End Namespace
