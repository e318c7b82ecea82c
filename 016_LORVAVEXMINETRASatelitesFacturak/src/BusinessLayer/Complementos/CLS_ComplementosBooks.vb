Namespace BusinessLayer.Complementos

    ''' <summary>El libro del complemento INE de las operaciones (un documento por operación, numerado como ella).</summary>
    Partial Public NotInheritable Class CLS_INEBAL
        Public Const BookName As String = "INE"
    End Class

    ''' <summary>El libro del complemento de servicios parciales de construcción de las operaciones.</summary>
    Partial Public NotInheritable Class CLS_ServiciosParcialesBAL
        Public Const BookName As String = "ServiciosParciales"
    End Class

    ''' <summary>El libro del complemento de comercio exterior de las operaciones.</summary>
    Partial Public NotInheritable Class CLS_ComercioExteriorBAL
        Public Const BookName As String = "ComercioExterior"
    End Class

End Namespace

Namespace BusinessLayer

    ''' <summary>El libro de las leyendas fiscales de las operaciones.</summary>
    Partial Public NotInheritable Class CLS_LeyendasFiscalesBAL
        Public Const BookName As String = "LeyendasFiscales"
    End Class

End Namespace
