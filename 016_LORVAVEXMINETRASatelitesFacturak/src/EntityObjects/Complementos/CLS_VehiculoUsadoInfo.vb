Namespace EntityObjects.Complementos

    ''' <summary>
    ''' Complemento de vehículo usado (o de venta de vehículos) de una operación: un documento de su libro, ligado a la
    ''' operación por KeyOperationBookId y KeyOperationId.
    ''' </summary>
    Public Class CLS_VehiculoUsadoInfo

        Public Property Id As Integer
        Public Property KeyOperationId As Integer
        Public Property KeyOperationBookId As Integer
        Public Property MontoAdquisicion As Decimal
        Public Property MontoEnajenacion As Decimal
        Public Property ClaveVehicular As String
        Public Property Marca As String
        Public Property Tipo As String
        Public Property Modelo As String
        Public Property NumeroMotor As String
        Public Property NumeroSerie As String
        Public Property NIV As String
        Public Property Valor As Decimal

    End Class

End Namespace
