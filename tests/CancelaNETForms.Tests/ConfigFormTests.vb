Imports System.IO
Imports System.Reflection

''' <summary>
''' Code A, the general configuration (CancelacionConfigForm): what is saved goes to CancelacionConfig&lt;ProjectId&gt;.xml
''' and the screen opened again shows it; without a valid administrator e-mail nothing is saved.
''' </summary>
Public Class ConfigFormTests
    Implements IDisposable

    ''' <summary>
    ''' A unique folder per test instance, so CancelacionConfig7.xml never survives from one test
    ''' into another.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "CancelaNETTests" & Guid.NewGuid().ToString("N"))
    Private ReadOnly PreviousFolder As String = Environment.CurrentDirectory

    Public Sub New()
        Directory.CreateDirectory(Folder)
        Environment.CurrentDirectory = Folder
        ' ProjectCode is forced to 7 after Read has loaded the configuration. That fixes the file
        ' name these tests check at CancelacionConfig7.xml.
        LORVAVEX.PROCNASA.GLOBAL.CONFIG.Read()
        LORVAVEX.PROCNASA.GLOBAL.CONFIG.ProjectCode = 7
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = PreviousFolder
        Directory.Delete(Folder, True)
    End Sub

    <Fact>
    Public Sub SavedConfigurationIsReadBackFromTheProjectFile()
        ' The answerer is created before the screen, so boxes shown while the screen opens are
        ' caught too. DoEvents after Show lets the load handlers run before any value is typed.
        Using Answers As New MessageAnswers(), Screen As Form = CancelaNETStart.OpenScreen("A", "")
            Screen.Show()
            Application.DoEvents()
            Control(Screen, "AdminEmailTextEdit").Text = "admin@example.com"
            Control(Screen, "TimeIntervalSpinEdit").Value = 9D
            Control(Screen, "AutomaticEnabledCheckEdit").Checked = False
            Control(Screen, "GuardarBarButtonItem").PerformClick()
            Application.DoEvents()
            ' This text only appears when the save passed validation, which needs the well-formed
            ' administrator address typed above.
            Assert.Contains("Configuración guardada correctamente", Answers.Texts)
        End Using
        Assert.True(File.Exists(Path.Combine(Folder, "CancelacionConfig7.xml")))

        ' A new screen must read the file back. ShowsText also checks that the spin edit actually
        ' paints its 9, not merely that it holds it.
        Using Answers As New MessageAnswers(), Screen As Form = CancelaNETStart.OpenScreen("A", "")
            Screen.Show()
            Application.DoEvents()
            Assert.Equal("admin@example.com", Control(Screen, "AdminEmailTextEdit").Text)
            Assert.Equal(9D, Control(Screen, "TimeIntervalSpinEdit").Value)
            Assert.True(ShowsText(Control(Screen, "TimeIntervalSpinEdit")))
            Assert.False(Control(Screen, "AutomaticEnabledCheckEdit").Checked)
            Screen.Close()
        End Using
    End Sub

    <Fact>
    Public Sub WrongAdministratorEmailIsNotSaved()
        Using Answers As New MessageAnswers(), Screen As Form = CancelaNETStart.OpenScreen("A", "")
            Screen.Show()
            Application.DoEvents()
            ' The file is read before any edit, so the later comparison proves the refused click
            ' left it exactly as it was.
            Dim Before As String = File.ReadAllText(Path.Combine(Folder, "CancelacionConfig7.xml"))
            Control(Screen, "AdminEmailTextEdit").Text = "admin-example.com"
            Control(Screen, "TimeIntervalSpinEdit").Value = 9D
            Control(Screen, "GuardarBarButtonItem").PerformClick()
            Application.DoEvents()
            Assert.Contains(Answers.Texts, Function(x) x.StartsWith("El correo del administrador no es correcto"))
            Assert.Equal(Before, File.ReadAllText(Path.Combine(Folder, "CancelacionConfig7.xml")))
            ' A refused save keeps the screen open so the user can correct the address.
            Assert.True(Screen.Visible)
            Screen.Close()
        End Using
    End Sub

    <Fact>
    Public Sub EachCompanyIsConfiguredOnceByRfcAndProject()
        Using Answers As New MessageAnswers(), Screen As Form = CancelaNETStart.OpenScreen("A", "")
            Screen.Show()
            ' The projects page is selected before adding a project.
            Control(Screen, "XtraTabControl1").SelectedTabPage = Control(Screen, "XtraTabPage2")
            Application.DoEvents()
            AddProject(Screen, "AAA010101AAA", 1)
            ' The grid property is cast to Control and its single DataGridView child is taken. The
            ' new-row placeholder is excluded from the count.
            Dim Shown = CType(Control(Screen, "ProjectsGridControl"), Control).Controls.OfType(Of DataGridView)().Single()
            Assert.Equal(1, Shown.Rows.Cast(Of DataGridViewRow)().Count(Function(x) Not x.IsNewRow))
            ' The same RFC under another project, then another RFC under the same project id: each
            ' is refused with its own message, so only the first pair remains.
            AddProject(Screen, "AAA010101AAA", 2)
            Assert.Contains("La empresa [AAA010101AAA] ya está en uso", Answers.Texts)
            AddProject(Screen, "BBB010101BBB", 1)
            Assert.Contains("El IdProyecto [1] ya está en uso", Answers.Texts)
            Control(Screen, "AdminEmailTextEdit").Text = "admin@example.com"
            Control(Screen, "GuardarBarButtonItem").PerformClick()
            Application.DoEvents()
        End Using
        ' The file is loaded back to show what was actually saved: one project, AAA010101AAA with
        ' id 1.
        Dim Saved = New LORVAVEX.MINETRA.Satelites.CancelaNET.EntityObjects.CLS_CancelacionConfig_Info().LoadOrSaveFromFile("CancelacionConfig7.xml")
        Assert.Equal({"AAA010101AAA"}, Saved.ProjectsConfig.Select(Function(x) x.RFC))
        Assert.Equal(1, Saved.ProjectsConfig(0).ProjectId)
    End Sub

    ''' <summary>
    ''' Opens the add dialog, fills the RFC and project id, and confirms. DoEvents lets the grid
    ''' update and any refusal box appear before the caller checks.
    ''' </summary>
    Private Shared Sub AddProject(ByVal Screen As Form, ByVal RFC As String, ByVal ProjectId As Integer)
        Control(Screen, "AddProjectSimpleButton").PerformClick()
        Control(Screen, "RFCTextEdit").Text = RFC
        Control(Screen, "IdProjectLookUpEdit").EditValue = ProjectId
        Control(Screen, "OkSimpleButton").PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Whether the screen shows dark text in the left half of the editor, inside its border (what a user reads of its value).</summary>
    Private Shared Function ShowsText(ByVal Editor As Control) As Boolean
        ' Refresh repaints before the capture, because CopyFromScreen reads real screen pixels;
        ' the form must be visible and uncovered. The area is the left half inset by 3 pixels: a
        ' 120x20 editor gives a 57x14 rectangle at (3,3).
        Editor.FindForm().Refresh()
        Dim Area As Drawing.Rectangle = Editor.RectangleToScreen(New Drawing.Rectangle(3, 3, Editor.Width \ 2 - 3, Editor.Height - 6))
        Using Shot As New Drawing.Bitmap(Area.Width, Area.Height), Canvas As Drawing.Graphics = Drawing.Graphics.FromImage(Shot)
            Canvas.CopyFromScreen(Area.Location, Drawing.Point.Empty, Area.Size)
            ' True as soon as any captured pixel has brightness below 0.4. False only if the whole
            ' area is light.
            Return Enumerable.Range(0, Area.Width).Any(Function(x) Enumerable.Range(0, Area.Height).Any(Function(y) Shot.GetPixel(x, y).GetBrightness() < 0.4F))
        End Using
    End Function

    ''' <summary>
    ''' Reads a designer control through its property: Visual Basic exposes WithEvents fields as
    ''' properties. An unknown name makes GetProperty return Nothing, so GetValue throws. Returning
    ''' Object leaves callers on late binding.
    ''' </summary>
    Private Shared Function Control(ByVal Screen As Form, ByVal Name As String) As Object
        Return Screen.GetType().GetProperty(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(Screen)
    End Function

End Class

''' <summary>Answers each message box shown while it lives, keeping its text.</summary>
Friend NotInheritable Class MessageAnswers
    Implements IDisposable

    ''' <summary>
    ''' Message texts in the order the boxes were seen, shared with the tests that read them after
    ''' an action.
    ''' </summary>
    Public ReadOnly Texts As New List(Of String)
    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread only while messages are pumped. That happens in
    ''' the tests' DoEvents calls and inside a modal box's own message loop.
    ''' </summary>
    Private WithEvents Ticker As New Timer With {.Interval = 100, .Enabled = True}

    Private Sub Ticker_Tick(sender As Object, e As EventArgs) Handles Ticker.Tick
        ' Boxes are recognised by the type name MessageBoxForm, and their text is read from the
        ' private field msgbox_text. ToList copies the matches first, because closing a box
        ' changes OpenForms during the loop.
        For Each Box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType().Name = "MessageBoxForm").ToList()
            Texts.Add(CStr(Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box)))
            ' DialogResult is set before Close, so whoever showed the box receives OK.
            Box.DialogResult = DialogResult.OK
            Box.Close()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposing the timer stops further ticks, so boxes shown after the Using block are no
        ' longer answered.
        Ticker.Dispose()
    End Sub
End Class
