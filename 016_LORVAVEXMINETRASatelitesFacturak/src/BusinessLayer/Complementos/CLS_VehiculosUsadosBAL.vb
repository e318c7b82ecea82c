Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos

Namespace BusinessLayer.Complementos

    ''' <summary>El libro del complemento de vehículo usado de las operaciones (un documento por operación).</summary>
    Public Class CLS_VehiculosUsadosBAL

        Public ReadOnly _BookName As String
        Private ReadOnly Descripcion As String

        Public Sub New()
            Me.New("VehiculoUsado", "Complemento de vehículo usado")
        End Sub

        Protected Sub New(ByVal BookName As String, ByVal Descripcion As String)
            _BookName = BookName
            Me.Descripcion = Descripcion
        End Sub

        ''' <summary>
        ''' El complemento de la operación, Nothing cuando aún no tiene; crea el libro la primera vez, para que su
        ''' documento se capture en él.
        ''' </summary>
        Public Function GetComplementoByOperationId(ByVal OperationBookId As Integer, ByVal OperationId As Integer) As CLS_VehiculoUsadoInfo
            Dim libro As New CLS_EntityBook(Of CLS_VehiculoUsadoInfo)(_BookName)
            Call New CLS_Book With {.ConnectionString = libro.ConnectionString}.VerifyBookStruct(libro.GetStructure(My.Application.Info.AssemblyName, Descripcion), False)
            Return libro.GetAll("KeyOperationBookId = @p0 and KeyOperationId = @p1", OperationBookId, OperationId).FirstOrDefault()
        End Function

    End Class

    ''' <summary>El libro del complemento de venta de vehículos de las operaciones (un documento por operación).</summary>
    Public Class CLS_VentaVehiculosBAL
        Inherits CLS_VehiculosUsadosBAL

        Public Sub New()
            MyBase.New("VentaVehiculos", "Complemento de venta de vehículos")
        End Sub

    End Class

End Namespace
