Imports System.Text.RegularExpressions

Partial Public Class CTRL_MultiCompany

    ''' <summary>The saved groups and projects are read before the control loads (LoadConfig).</summary>
    Public Sub New()
        InitializeComponent()
        LoadConfig()
    End Sub

    ''' <summary>The groups and projects as the user left them are saved when the control's window closes.</summary>
    Private Sub SaveOnClose(ByVal sender As Object, ByVal e As EventArgs) Handles Me.HandleDestroyed
        SaveConfig()
    End Sub

    ''' <summary>RFC del SAT: 3 letras (persona moral) o 4 (persona física), fecha AAMMDD y homoclave de 3 caracteres.</summary>
    Private Shared Function IsRFCValid(ByVal Rfc As String) As Boolean
        Return Regex.IsMatch(Rfc.Trim.ToUpperInvariant, "^[A-ZÑ&]{3,4}[0-9]{6}[A-Z0-9]{3}$")
    End Function

End Class
