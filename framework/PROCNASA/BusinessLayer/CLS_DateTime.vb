Imports System.Globalization

Namespace LORVAVEX.PROCNASA.BusinessLayer

    ''' <summary>
    ''' Dates as the suite reads and writes them.
    ''' </summary>
    Public Class CLS_DateTime

        Private Shared ReadOnly Formats As String() = {"yyyy-MM-ddTHH:mm:ss", "yyyy-MM-ddTHH:mm:ss.fff", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd", "dd/MM/yyyy HH:mm:ss", "dd/MM/yyyy"}

        ''' <summary>
        ''' The date of a text in one of the formats of CFDI and of the interface files (ISO 8601 or dd/MM/yyyy).
        ''' </summary>
        Public Shared Function ParseExact(ByVal Value As String) As Date
            Return Date.ParseExact(Value.Trim(), Formats, CultureInfo.InvariantCulture, DateTimeStyles.None)
        End Function

        ''' <summary>
        ''' The name of the month (1 to 12) in Mexican Spanish.
        ''' </summary>
        Public Shared Function GetMonthName_ESMX(ByVal Month As Integer) As String
            Return CultureInfo.GetCultureInfo("es-MX").DateTimeFormat.GetMonthName(Month)
        End Function

        ''' <summary>
        ''' The short date pattern of the current culture, with two-digit day and month and four-digit year
        ''' ("dd/MM/yyyy" in Mexico).
        ''' </summary>
        Public Shared Function GetCurrentDateFormatsCustom() As String
            Dim Pattern As String = CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
            Pattern = System.Text.RegularExpressions.Regex.Replace(Pattern, "d+", "dd")
            Pattern = System.Text.RegularExpressions.Regex.Replace(Pattern, "M+", "MM")
            Return System.Text.RegularExpressions.Regex.Replace(Pattern, "y+", "yyyy")
        End Function

    End Class

End Namespace
