Imports DevExpress.XtraBars

' The screens are built on one thread at a time: Mono's WinForms is not safe to drive from parallel tests.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The ribbon base form through a first-commit screen (xFEP170010's designer): its controls land
''' in the base's client panel and ribbon, and the status bar shows its name and the program message.
''' </summary>
Public Class RibbonFormTests

    <Fact>
    Public Sub ScreenLoadsIntoTheBaseFormAndShowsItsMessage()
        Using Screen As New xFEP170010()
            Screen.Show()
            Application.DoEvents()
            Assert.True(Screen.Controls.OfType(Of DevExpress.XtraBars.Ribbon.RibbonControl)().Single().Pages.Count > 0)
            Assert.True(Screen.Controls("ClientPanel").Controls.Count > 0)
            Assert.Equal("xFEP170010", StatusCaption(Screen, "FormNameBarStaticItem"))
            Screen.SetProgramMessage("Validando Recepción ... Espere por favor.")
            Assert.Equal("Validando Recepción ... Espere por favor.", StatusCaption(Screen, "ProgramMessageBarStaticItem"))
            Screen.SetProgramMessage(String.Empty)
            Assert.Equal(String.Empty, StatusCaption(Screen, "ProgramMessageBarStaticItem"))
        End Using
    End Sub

    Private Shared Function StatusCaption(ByVal Screen As Form, ByVal Item As String) As String
        Dim Field = GetType(LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm).GetField("_" & Item, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return DirectCast(Field.GetValue(Screen), BarStaticItem).Caption
    End Function

End Class
