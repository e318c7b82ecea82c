Partial Public Class xFEC660010

    ' Message of the errors the screen shows.
    Private Const MSG_GENERIC_ERROR As String = LORVAVEX.MINETRA.WinForms.ConstMensajes.MSG_GENERIC_ERROR

    ' Editor of the check-mark column the screen adds to its grid.
    Private Const CTR_RICHECK_NAME As String = "CheckEdit"

End Class
