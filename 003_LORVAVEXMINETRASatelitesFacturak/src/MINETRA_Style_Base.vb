''' <summary>Names the screens give the system's documents in their messages.</summary>
Public NotInheritable Class MINETRA_Style_Base

    ''' <summary>The retention document (CFDI de retenciones e información de pagos).</summary>
    Public Const NOMBRE_RETENCION As String = "comprobante de retenciones"

End Class
