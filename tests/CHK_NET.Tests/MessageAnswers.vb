Imports System.Reflection

''' <summary>Answers Yes to each message box that a screen shows while this lives, keeping its text.</summary>
Friend NotInheritable Class MessageAnswers
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    ''' <summary>
    ''' A WinForms timer ticks on the UI thread every 100 ms, so it runs whenever the test pumps
    ''' messages or a modal box runs its own loop.
    ''' </summary>
    Private WithEvents Ticker As New Timer With {.Interval = 100, .Enabled = True}

    Private Sub Ticker_Tick(sender As Object, e As EventArgs) Handles Ticker.Tick
        ' Boxes are found by type name and their text is read from a private field by reflection.
        ' ToList copies the matches first, because closing a box changes Application.OpenForms.
        For Each Box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType().Name = "MessageBoxForm").ToList()
            Texts.Add(CStr(Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box)))
            Box.DialogResult = DialogResult.Yes
            Box.Close()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stops the timer, so boxes shown after disposal are no longer answered.
        Ticker.Dispose()
    End Sub
End Class
