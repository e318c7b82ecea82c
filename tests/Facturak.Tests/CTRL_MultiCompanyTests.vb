Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects

''' <summary>The project groups of the multi-company configuration (CTRL_MultiCompany) as the start opens it.</summary>
Public Class CTRL_MultiCompanyTests

    ''' <summary>
    ''' A group named in the combo is added on its button and saved when the window closes; opened again, the control
    ''' lists it and refuses the same name a second time.
    ''' </summary>
    <Fact>
    Public Sub AddedGroupIsSavedAndListedAgain()
        Dim Group As String = "Grupo " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim Open = Function() FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:CTRL_MultiCompany"})
        Using Answers As New xFoliosTests.Answers
            Using Screen As Form = Open()
                Dim Control = CType(Screen.Controls(0), CTRL_MultiCompany)
                Screen.Show()
                xFoliosTests.Part(Control, "CheckEditAll").Checked = True
                xFoliosTests.Part(Control, "ComboBoxEdit1").Text = Group
                xFoliosTests.Part(Control, "SimpleButton1").PerformClick()
                Assert.Contains("El grupo fue agregado con el nombre " & Group, Answers.Texts)
                Screen.Close()
            End Using
            Assert.Contains(Group, CLS_MultiCompanyConfigInfo.LoadConfig().ProjectsGroupsList.Select(Function(g) g.GroupName))
            Using Screen As Form = Open()
                Dim Control = CType(Screen.Controls(0), CTRL_MultiCompany)
                Screen.Show()
                Assert.Contains(Group, CType(xFoliosTests.Part(Control, "ComboBoxEdit1"), DevExpress.XtraEditors.ComboBoxEdit).Properties.Items.Cast(Of Object)().Select(Function(i) CStr(i)))
                xFoliosTests.Part(Control, "CheckEditAll").Checked = True
                xFoliosTests.Part(Control, "ComboBoxEdit1").Text = Group
                xFoliosTests.Part(Control, "SimpleButton1").PerformClick()
                Assert.Contains(Answers.Texts, Function(t) t.StartsWith("Ya existe un grupo con el nombre " & Group))
            End Using
        End Using
    End Sub

End Class
