''' <summary>
''' The suite's ribbon screen (LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm) under the name that the wizards'
''' designers give it, with the last change of the screen that the update wizard's designer records.
''' </summary>
Public Class eBookGeneralRibbonForm
    Inherits Global.LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Public Property FechaModificacionFormulario As Date
    Public Property ProgramadorUltimaModificación As String = String.Empty

End Class
