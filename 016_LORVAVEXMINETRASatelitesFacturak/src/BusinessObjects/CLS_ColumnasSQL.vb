Namespace BusinessObjects

    ''' <summary>Las columnas del comprobante que dan su libro y su número en las consultas de las pantallas.</summary>
    Public Class CLS_ComprobanteSQL
        Public Const ComprobanteBookId As String = "ComprobanteBookId"
        Public Const ComprobanteId As String = "ComprobanteId"
    End Class

    ''' <summary>Los documentos relacionados: el separador de la lista de UUID relacionados (el que parte la operación al generar su CFDI).</summary>
    Public Class CLS_DocumentoRelacionSQL
        Public Const CharSeparator As String = ","
    End Class

End Namespace
