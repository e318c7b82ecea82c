' Holds the settings for automatic cancellation retries: the attempt time, a daily hour, the
' attempt count, the interval and two on/off switches. A nested class supplies the key names used
' to read and store them.
Namespace EntityLayer

    Public Class CLS_CancelacionConfig_Info

        Property TimeAttemp As Date
        Property DailyHour As String
        Property Attemps As Integer
        Property TimeInterval As Integer
        Property AutomaticEnabled As Boolean
        Property AutomaticCancel As Boolean

        Sub New()
            Dim Fecha As Date
            ' Fecha is never assigned, so it holds the default Date. TimeAttemp therefore carries
            ' only a 15-minute time of day.
            TimeAttemp = Fecha.Date.AddMinutes(15)
            DailyHour = String.Empty
            Attemps = 3
            TimeInterval = 5
            AutomaticEnabled = True
            AutomaticCancel = True
        End Sub

        Public Class FieldNames
            ''' <summary>
            ''' The key is FacturasTime although the property it pairs with is TimeAttemp.
            ''' </summary>
            Public Const FacturasTime As String = "FacturasTime"
            Public Const DailyHour As String = "DailyHour"
            Public Const Attemps As String = "Attemps"
            Public Const TimeInterval As String = "TimeInterval"
            Public Const AutomaticEnabled As String = "AutomaticEnabled"
            Public Const AutomaticCancel As String = "AutomaticCancel"
        End Class

    End Class

End Namespace
