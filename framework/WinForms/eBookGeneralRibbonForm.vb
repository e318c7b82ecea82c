Namespace LORVAVEX.MINETRA.WinForms

    ''' <summary>
    ''' Base of the suite's ribbon screens: a ribbon on top, a status bar with the form name, the
    ''' user and the program message, and the client panel where each screen puts its controls.
    ''' </summary>
    Partial Public Class eBookGeneralRibbonForm

        ''' <summary>Reentrancy guard of the screens' handlers: they do nothing while it is False.</summary>
        Public Property bEnableEvents As Boolean = True

        ''' <summary>True until a screen has run its first Load or Activated setup.</summary>
        Public Property bStart As Boolean = True

        Public Property ProgramadorAutor As String = String.Empty
        Public Property FechaCreacionFormulario As Date
        Public Property DescripcionFormulario As String = String.Empty

        Public Sub New()
            InitializeComponent()
        End Sub

        ''' <summary>Shows a message in the status bar; an empty text clears it.</summary>
        Public Sub SetProgramMessage(ByVal Message As String)
            Me.ProgramMessageBarStaticItem.Caption = Message
            Me.RibbonStatusBar.Refresh()
        End Sub

        Private Sub eBookGeneralRibbonForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            Me.FormNameBarStaticItem.Caption = Me.Name
            Me.UserNameBarStaticItem.Caption = PROCNASA.gUsuario.Login
        End Sub

    End Class

End Namespace
