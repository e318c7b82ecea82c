Namespace LORVAVEX.MINETRA.WinForms

    ''' <summary>
    ''' Base of the suite's plain (ribbonless) screens: a status bar at the bottom with the form
    ''' name, the version and the program message.
    ''' </summary>
    Public Class MinetraGeneralXtraForm
        Inherits DevExpress.XtraEditors.XtraForm

        ''' <summary>Reentrancy guard of the screens' handlers: they do nothing while it is False.</summary>
        Public Property bEnableEvents As Boolean = True

        ''' <summary>True until a screen has run its first Load or Activated setup.</summary>
        Public Property bStart As Boolean = True

        Protected Friend WithEvents StatusMinetraXtraStatusBar As MinetraXtraStatusBar

        Public Sub New()
            Me.StatusMinetraXtraStatusBar = New MinetraXtraStatusBar() With {.Name = "StatusMinetraXtraStatusBar"}
            Me.Controls.Add(Me.StatusMinetraXtraStatusBar)
        End Sub

        ''' <summary>Shows a message in the status bar; an empty text clears it.</summary>
        Public Sub SetProgramMessage(ByVal Message As String)
            Me.StatusMinetraXtraStatusBar.ProgramMessage = Message
            Me.StatusMinetraXtraStatusBar.Refresh()
        End Sub

        Private Sub MinetraGeneralXtraForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            If String.IsNullOrEmpty(Me.StatusMinetraXtraStatusBar.FormName) Then Me.StatusMinetraXtraStatusBar.FormName = Me.Name
        End Sub

    End Class

    ''' <summary>Plain base form of the bar-manager screens, which build all their bars themselves.</summary>
    Public Class MinetraBaseXtraForm1
        Inherits DevExpress.XtraEditors.XtraForm
    End Class

End Namespace
