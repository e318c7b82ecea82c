Partial Public Module ModGlobal

    ''' <summary>Terms the screens show for the system's documents.</summary>
    Public gSystemTerms As New CLS_SystemTerms

    ''' <summary>Messages the screens show in their common situations.</summary>
    Public gSystemMessages As New CLS_SystemMessages

End Module

Public Class CLS_SystemTerms
    Public Property Invoice As String = "Factura"
End Class

Public Class CLS_SystemMessages
    Public Property ComprobanteRowRequired As String = "Seleccione un comprobante de la lista."
    Public Property OutputLocatedAt As String = "El archivo se guardó en: "
End Class
