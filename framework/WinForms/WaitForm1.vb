Namespace LORVAVEX.MINETRA.WinForms

    ''' <summary>
    ''' Wait form that the screens' SplashScreenManager shows while a long task runs: a caption and
    ''' a description that the task updates.
    ''' </summary>
    Public Class WaitForm1

        Public Sub New()
            InitializeComponent()
        End Sub

        Public Overrides Sub SetCaption(ByVal caption As String)
            MyBase.SetCaption(caption)
            Me.ProgressPanel1.Caption = caption
        End Sub

        Public Overrides Sub SetDescription(ByVal description As String)
            MyBase.SetDescription(description)
            Me.ProgressPanel1.Description = description
        End Sub

    End Class

End Namespace
