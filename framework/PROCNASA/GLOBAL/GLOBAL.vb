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
        Public Class PROJECT
            Public Const SYS_SATELLITE_ID As String = "Facturak"
        End Class

    End Module

End Namespace
