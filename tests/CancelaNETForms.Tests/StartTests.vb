<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' CancelaNET's start as a menu row calls it (CancelaNET &amp;USR &amp;PASS &lt;code&gt;): the user signs in against the
''' users of the database stand-in, and the code opens its screen (the list of screens without one).
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub UserOfTheCommandLineSignsInAndWithoutCodeGetsTheListOfScreens()
        Using Screen As Form = CancelaNETStart.Start({"admin", "admin"})
            Assert.IsType(Of CancelaNETScreensForm)(Screen)
            Assert.Equal("admin", LORVAVEX.PROCNASA.GLOBAL.gUsuario.Login)
            Assert.True(LORVAVEX.PROCNASA.GLOBAL.gUsuario.ID > 0)
        End Using
    End Sub

    <Fact>
    Public Sub WrongPasswordStopsTheStart()
        Assert.Throws(Of Exception)(Function() CancelaNETStart.Start({"admin", "wrong", "A"}))
    End Sub

End Class
