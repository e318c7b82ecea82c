Namespace LORVAVEX.MINETRA.WinForms

    Partial Public Class eBookGeneralRibbonForm

        ''' <summary>The screen's wait form (WaitForm1), shown over it while a long task runs.</summary>
        Private m_MainSplashScreenManager As DevExpress.XtraSplashScreen.SplashScreenManager

        ''' <summary>
        ''' The manager is created on first use, bound to this form and to WaitForm1, so a screen
        ''' that never shows a wait form never creates one. Every member below goes through this
        ''' property.
        ''' </summary>
        Protected Friend ReadOnly Property MainSplashScreenManager As DevExpress.XtraSplashScreen.SplashScreenManager
            Get
                If m_MainSplashScreenManager Is Nothing Then m_MainSplashScreenManager = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
                Return m_MainSplashScreenManager
            End Get
        End Property

        Public ReadOnly Property IsSplashFormVisible As Boolean
            Get
                Return Me.MainSplashScreenManager.IsSplashFormVisible
            End Get
        End Property

        Public Sub ShowWaitForm()
            ' A second call while the wait form is already up does nothing.
            If Not Me.MainSplashScreenManager.IsSplashFormVisible Then Me.MainSplashScreenManager.ShowWaitForm()
        End Sub

        Public Sub CloseWaitForm()
            ' Closing when no wait form is shown does nothing, so an extra CloseWaitForm call is
            ' harmless.
            If Me.MainSplashScreenManager.IsSplashFormVisible Then Me.MainSplashScreenManager.CloseWaitForm()
        End Sub

        Public Sub SetWaitFormCaption(ByVal Caption As String)
            ' The text is passed straight to the DevExpress manager; the description below works
            ' the same way.
            Me.MainSplashScreenManager.SetWaitFormCaption(Caption)
        End Sub

        Public Sub SetWaitFormDescription(ByVal Description As String)
            Me.MainSplashScreenManager.SetWaitFormDescription(Description)
        End Sub

    End Class

End Namespace
