Namespace BusinessLayer

    ''' <summary>Sucursal (lugar de expedición) de la compañía.</summary>
    Public Class CLS_SurcursalInfo

        Public Property Id As Integer
        Public Property Nombre As String
        Public Property Rfc As String
        Public Property Calle As String
        Public Property NoExterior As String
        Public Property NoInterior As String
        Public Property Colonia As String
        Public Property Localidad As String
        Public Property Referencia As String
        Public Property Municipio As String
        Public Property Estado As String
        Public Property Pais As String
        Public Property CodigoPostal As String
        Public Property Serie As String
        Public Property Telefono As String
        Public Property LugarExpedicion As String

        ''' <summary>El número y el nombre de la sucursal con los nombres que lee la lista de sucursales de la facturación masiva (xFEC810010).</summary>
        Public ReadOnly Property Ruc As Integer
            Get
                Return Id
            End Get
        End Property

        Public ReadOnly Property RazonSocial As String
            Get
                Return Nombre
            End Get
        End Property

    End Class

End Namespace
