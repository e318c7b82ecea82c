''' <summary>The generation's validation rules (xFEC1150010), kept in ValidacionesInternas.xml.</summary>
Public Class xFEC1150010Tests

    ''' <summary>The rules "PDF required" and "store key" checked and saved are what the next load reads.</summary>
    <Fact>
    Public Sub SavedRuleIsReadBack()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Saved As Boolean = Not xFEC1150010.LoadValidationRules().UseRulePdfNH
        Using Screen As Form = FacturakStart.OpenScreen("xFEC1150010"), Answers As New xFEC840011Tests.ScreenAnswers()
            Screen.Show()
            CType(xFoliosTests.Part(Screen, "_CE_PdfNH"), DevExpress.XtraEditors.CheckEdit).Checked = Saved
            CType(xFoliosTests.Part(Screen, "_CE_ClaveT"), DevExpress.XtraEditors.CheckEdit).Checked = Saved
            CType(xFoliosTests.Part(Screen, "_B_Genera"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.Single(Answers.Texts)
        End Using
        Assert.Equal(Saved, xFEC1150010.LoadValidationRules().UseRulePdfNH)
        Assert.Equal(Saved, xFEC1150010.LoadValidationRules().UseRuleClaveT)
    End Sub

End Class
