Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.PROCNASA.Classes

Namespace LORVAVEX.PROCNASA

    ''' <summary>
    ''' Global state of a program of the suite: its configuration (project, licence and connection strings) and
    ''' the user signed in.
    ''' </summary>
    Public Module [GLOBAL]

        ''' <summary>
        ''' Configuration of the current project: filled by Read (the program's .config) or by a project change.
        ''' </summary>
        Public CONFIG As New CLS_Config99()

        ''' <summary>
        ''' The user signed in through Funciones.login_.
        ''' </summary>
        Public gUsuario As New CLS_USUARIO()

        ''' <summary>
        ''' Codes of this product in the projects' registry.
        ''' </summary>
        ''' <summary>
        ''' True when the text is a time of day in 24-hour form: HH:mm:ss with ConSegundos, HH:mm without.
        ''' </summary>
        Public Function gfncIsTimeValid(ByVal Hora As String, ByVal ConSegundos As Boolean) As Boolean
            Dim Valor As Date
            Return Date.TryParseExact(If(Hora, String.Empty).Trim(), If(ConSegundos, {"HH:mm:ss", "H:mm:ss"}, {"HH:mm", "H:mm"}),
                                      Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, Valor)
        End Function

        Public Class PROJECT
            Public Const SYS_SATELLITE_ID As String = "Facturak"
        End Class

    End Module

End Namespace
