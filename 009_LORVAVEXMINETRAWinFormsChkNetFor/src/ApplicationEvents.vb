Imports LORVAVEX.PROCNASA
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer

Namespace My

    ''' <summary>
    ''' Start of CHK_NET: CHK_NET &lt;user&gt; &lt;password&gt; &lt;wizard&gt; &lt;satellite&gt; &lt;version&gt; [installed version],
    ''' wizard xCNC270010 (install) or xCNC280010 (update). Reads the configuration, signs the user in and opens the wizard.
    ''' </summary>
    Partial Friend Class MyApplication

        ''' <summary>
        ''' The main form is chosen here from the command line, and setting e.Cancel ends the
        ''' application before any form opens.
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            ' The list is padded to six entries so that missing trailing arguments read as empty
            ' strings instead of failing on index. For example, "CHK_NET usr pw xCNC270010 sat
            ' 1.0" has five arguments, so Args(5) becomes empty.
            Dim Args As New List(Of String)(e.CommandLine)
            While Args.Count < 6
                Args.Add(String.Empty)
            End While
            ' The configuration must be read before the login and before CONFIG.ProjectCode is
            ' used below.
            CONFIG.Read()
            gUsuario.Login = Args(0)
            gUsuario.Password = Args(1)
            If Not Funciones.login_(gUsuario) Then
                e.Cancel = True
                Return
            End If
            Dim Project = (New CLS_Project).GetProjectFromSys(CONFIG.ProjectCode)
            ' The comparison ignores case, so "xcnc280010" opens the update wizard; any other
            ' value cancels startup after the message.
            Select Case Args(2).ToUpperInvariant()
                Case "XCNC270010"
                    MainForm = New xCNC270010 With {.SatelliteName = Args(3), .SatelliteVersion = Args(4), .ProyectName = Project}
                Case "XCNC280010"
                    ' Only the update wizard receives the installed version, Args(5).
                    MainForm = New xCNC280010 With {.SatelliteName = Args(3), .SatelliteVersion = Args(4), .oldVersion = Args(5), .ProyectInfo = Project}
                Case Else
                    MessageBox.Show($"Opción no válida: {Args(2)}. Use xCNC270010 (instalar) o xCNC280010 (actualizar).", "CHK_NET", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    e.Cancel = True
            End Select
        End Sub

    End Class

End Namespace
