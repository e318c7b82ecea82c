Namespace LORVAVEX.MINETRA.WinForms.Common.Classes

    ' Inside a module, so that screens importing both this namespace and PROCNASA.BusinessLayer reach one CLS_FileAccess.
    Public Module FileAccessTypes

        ''' <summary>The framework's file access (PROCNASA's CLS_FileAccess) under the name the screens also use.</summary>
        Public Class CLS_FileAccess
            Inherits PROCNASA.BusinessLayer.CLS_FileAccess
        End Class

    End Module

End Namespace
