Namespace LORVAVEX.MINETRA.WinForms

    Partial Public Class XtraProgressControl

        ''' <summary>True while the progress panel is shown, for the screens that use it as their wait form.</summary>
        Public ReadOnly Property IsSplashFormVisible As Boolean
            Get
                Return Me.Visible
            End Get
        End Property

        ''' <summary>Hides the progress panel, as the screens close their wait form.</summary>
        Public Sub CloseWaitForm()
            Me.Visible = False
        End Sub

    End Class

End Namespace
