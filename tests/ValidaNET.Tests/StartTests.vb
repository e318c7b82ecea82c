Imports System.Collections.ObjectModel
Imports Microsoft.VisualBasic.ApplicationServices

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' ValidaNET &lt;user&gt; &lt;password&gt; &lt;code&gt;: without a code MainForm opens; a code runs only for a user that
''' signs in, and only a code of the program runs.
''' </summary>
Public Class StartTests

    Private Shared Function Args(ParamArray Values As String()) As StartupEventArgs
        Return New StartupEventArgs(New ReadOnlyCollection(Of String)(Values))
    End Function

    <Fact>
    Public Sub WithoutCodeMainFormOpensWithTheConfigurationRead()
        Assert.True(ValidaNETStart.Start(Args("admin", "admin")))
        Assert.Contains("efact_ebook", LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
        ' MainForm signs in on opening: the user the start signed in, with no login dialog.
        Using Main As New MainForm()
            Main.Show()
            Assert.Equal("admin", LORVAVEX.PROCNASA.GLOBAL.gUsuario.Login)
            Assert.True(LORVAVEX.PROCNASA.GLOBAL.gUsuario.ID > 0)
        End Using
    End Sub

    <Fact>
    Public Sub WrongPasswordOrUnknownCodeStopsTheStart()
        Assert.Throws(Of Exception)(Function() ValidaNETStart.Start(Args("admin", "wrong", "DJ")))
        Assert.Throws(Of Exception)(Function() ValidaNETStart.Start(Args("admin", "wrong")))
        Dim ex = Assert.Throws(Of Exception)(Function() ValidaNETStart.Start(Args("admin", "admin", "ZZZ")))
        Assert.Contains("ZZZ", ex.Message)
        Assert.Equal("admin", LORVAVEX.PROCNASA.GLOBAL.gUsuario.Login)
    End Sub

End Class
