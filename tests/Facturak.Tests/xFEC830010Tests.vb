''' <summary>The print rule parameters (xFEC830010) as the start opens it.</summary>
Public Class xFEC830010Tests

    ''' <summary>F59: a rule without its format name isn't saved; "Grabar formato" says what is missing and the screen stays open.</summary>
    <Fact>
    Public Sub RuleWithoutNameIsNotSaved()
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC830010"})
            Screen.Show()
            CType(xFoliosTests.Part(Screen, "btn_Save"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.Contains("Error al grabar el registro. Error: No ha especificado el nombre del formato, por favor verifique", Answers.Texts)
            Assert.False(Screen.IsDisposed)
        End Using
    End Sub

End Class
