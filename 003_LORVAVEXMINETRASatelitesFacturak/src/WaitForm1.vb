''' <summary>The wait form that the screens' splash managers show: the framework's.</summary>
Public Class WaitForm1
    Inherits LORVAVEX.MINETRA.WinForms.WaitForm1

End Class

Namespace Global

    ''' <summary>The wait form as the fixed-invoice screens name it from the global namespace.</summary>
    Public Class WaitForm1
        Inherits LORVAVEX.MINETRA.WinForms.WaitForm1

    End Class

End Namespace
