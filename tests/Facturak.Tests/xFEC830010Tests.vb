''' <summary>The cancellation reason dialog (xFEC830010).</summary>
Public Class xFEC830010Tests

    ''' <summary>F39: cancelling by substitution, the dialog hands back the substitution UUID typed and refuses one that is not a UUID.</summary>
    <Fact>
    Public Sub SubstitutionHandsBackTheUuidTypedAndRefusesAMalformedOne()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Sustituto As String = Guid.NewGuid().ToString().ToUpperInvariant()
        Using Screen As New Forms.xFEC830010 With {.OnlyBySustitution = True}, Answers As New xFEC840011Tests.ScreenAnswers()
            Screen.Show()
            Dim Uuid = CType(xFoliosTests.Part(Screen, "TextEdit2"), Control)
            Uuid.Text = "NO-ES-UUID"
            CType(xFoliosTests.Part(Screen, "CMDSustitucion"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.Contains("Tipo de Caracteres Incorrectos", Answers.Texts.Single())
            Assert.Null(Screen.UUID)
            Uuid.Text = Sustituto
            CType(xFoliosTests.Part(Screen, "CMDSustitucion"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.Equal(Sustituto, Screen.UUID)
            Assert.Equal("02", Screen.MotivoCancelacion)
        End Using
    End Sub

End Class
