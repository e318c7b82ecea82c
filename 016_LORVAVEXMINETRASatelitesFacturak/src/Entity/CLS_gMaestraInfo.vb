Namespace Entity

    ''' <summary>Registro del índice maestro de Guardata (libro gMaestra): un comprobante guardado, con su estado.</summary>
    Public Class CLS_gMaestraInfo

        ''' <summary>
        ''' Plain properties with no logic. The date fields are non-nullable Date, so an unset
        ''' FechaCancelacion reads as Date.MinValue, not Nothing.
        ''' </summary>
        Public Property Id As Integer
        Public Property UUID As String
        Public Property Serie As String
        Public Property Folio As String
        Public Property TipoComprobante As String
        Public Property Origen As String
        Public Property RFCEmisor As String
        Public Property RazonSocialEmisor As String
        Public Property RFCReceptor As String
        Public Property RazonSocialReceptor As String
        Public Property FechaFacturacion As Date
        Public Property FechaTimbrado As Date
        Public Property FechaCancelacion As Date
        Public Property FechaCambioEstatus As Date
        Public Property Subtotal As Decimal
        Public Property Iva As Decimal
        Public Property Total As Decimal
        Public Property FormaDePago As String
        Public Property MetodoDePago As String
        ''' <summary>
        ''' Cancelado is a flag of its own, separate from FechaCancelacion and AcuseCancelado. This
        ''' class does not keep the three in step.
        ''' </summary>
        Public Property Cancelado As Boolean
        Public Property Informacion As String
        Public Property AcuseCancelado As String
        ''' <summary>
        ''' IdPDF is a plain Integer that defaults to 0 when unset, while XML holds the document as
        ''' text.
        ''' </summary>
        Public Property IdPDF As Integer
        Public Property XML As String

    End Class

End Namespace
