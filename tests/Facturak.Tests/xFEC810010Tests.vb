''' <summary>The mass invoices of customer accounts through an Excel sheet (xFEC810010).</summary>
Public Class xFEC810010Tests

    ''' <summary>F16: the wizard opens with its catalogues and won't pass its parameters page until the series, branch, currency and accounts are chosen (the sheet is then edited in Excel, which isn't had here).</summary>
    <Fact>
    Public Sub ParametersPageWontPassWithoutItsChoices()
        Using Screen As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC810010"}), Answers As New xFEC840011Tests.ScreenAnswers()
            Screen.Show()
            Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
            Dim Wizard = CType(xFoliosTests.Part(Screen, "wizardControl1"), DevExpress.XtraWizard.WizardControl)
            Assert.True(Wizard.SetNextPage())
            Assert.Same(xFoliosTests.Part(Screen, "wizardPage1"), Wizard.SelectedPage)
            Assert.False(Wizard.SetNextPage())
            Assert.Single(Answers.Texts)
            Assert.Same(xFoliosTests.Part(Screen, "wizardPage1"), Wizard.SelectedPage)
        End Using
    End Sub

End Class
