Namespace LORVAVEX.MINETRA.WinForms.Common.Classes

    ''' <summary>The framework's file access (PROCNASA's CLS_FileAccess) under the name the screens also use.</summary>
    Public Class CLS_FileAccess
        Inherits PROCNASA.BusinessLayer.CLS_FileAccess
    End Class

End Namespace
