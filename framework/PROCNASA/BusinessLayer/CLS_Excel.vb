Namespace LORVAVEX.PROCNASA.BusinessLayer

    ' Inside a module, so that screens importing both this namespace and WinForms.Common.Classes reach one CLS_Excel.
    Public Module ExcelTypes

        ''' <summary>The framework's spreadsheet files (WinForms.Common.Classes.CLS_Excel) under the name the screens also use.</summary>
        Public Class CLS_Excel
            Inherits MINETRA.WinForms.Common.Classes.CLS_Excel
        End Class

    End Module

End Namespace
