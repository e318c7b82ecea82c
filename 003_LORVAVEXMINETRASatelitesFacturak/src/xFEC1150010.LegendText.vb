Partial Public Class xFEC1150010

    ''' <summary>Parts of the legend that explains the rule "PDF required" while the pointer is over it.</summary>
    Private NotInheritable Class eLeyendaDesc
        Public Const ClaveT As String = "Clave de tienda: la factura recibida debe traer su PDF. "
        Public Const TipoC As String = "Aplica a todo tipo de comprobante. "
        Public Const Metodo As String = "Se valida al importar el XML. "
        Public Const Notice As String = "Sin el PDF, la factura se rechaza con la leyenda de excepción."
    End Class

End Class
