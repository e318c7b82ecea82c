Namespace EntityObjects.Complementos

    ''' <summary>El complemento de impuestos locales (implocal) de un comprobante guardado en Guardata, con sus retenciones y traslados.</summary>
    Public Class CLS_ImpuestosLocalesInfo
        Public Property Id As Integer
        Public Property IdgMaestra As Integer
        Public Property TotaldeRetenciones As Decimal
        Public Property TotaldeTraslados As Decimal
        Public Property RetencionesLocales As List(Of CLS_RetencionesLocalesInfo)
        Public Property TrasladoLocales As List(Of CLS_TrasladosLocalesInfo)
    End Class

    ''' <summary>Una retención local del complemento de impuestos locales.</summary>
    Public Class CLS_RetencionesLocalesInfo
        Public Property Id As Integer
        Public Property IdImpuestoLocal As Integer
        Public Property ImpLocRetenido As String
        Public Property TasadeRetencion As Decimal
        Public Property Importe As Decimal
    End Class

    ''' <summary>Un traslado local del complemento de impuestos locales.</summary>
    Public Class CLS_TrasladosLocalesInfo
        Public Property Id As Integer
        Public Property IdImpuestoLocal As Integer
        Public Property ImpLocTrasladado As String
        Public Property TasadeTraslado As Decimal
        Public Property Importe As Decimal
    End Class

End Namespace
