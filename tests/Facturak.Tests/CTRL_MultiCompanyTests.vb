Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects

''' <summary>The project groups of the multi-company configuration (CTRL_MultiCompany) as the start opens it.</summary>
Public Class CTRL_MultiCompanyTests

    ''' <summary>F55: a group named in the combo is added on its button and kept by the control's SaveConfig.</summary>
    <Fact>
    Public Sub AddedGroupIsSavedWithTheConfiguration()
        Dim Group As String = "Grupo " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:CTRL_MultiCompany"})
            Dim Control = CType(Screen.Controls(0), CTRL_MultiCompany)
            Control.LoadConfig()
            Screen.Show()
            xFoliosTests.Part(Control, "CheckEditAll").Checked = True
            xFoliosTests.Part(Control, "ComboBoxEdit1").Text = Group
            xFoliosTests.Part(Control, "SimpleButton1").PerformClick()
            Control.SaveConfig()
            Assert.Contains("El grupo fue agregado con el nombre " & Group, Answers.Texts)
            Assert.Contains(Group, CLS_MultiCompanyConfigInfo.LoadConfig().ProjectsGroupsList.Select(Function(g) g.GroupName))
        End Using
    End Sub

End Class
