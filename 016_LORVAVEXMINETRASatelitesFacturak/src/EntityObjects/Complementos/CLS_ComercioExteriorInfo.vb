Namespace EntityObjects.Complementos

    ''' <summary>Complemento de comercio exterior de una operación.</summary>
    Public Class CLS_ComercioExteriorInfo
        ''' <summary>
        ''' This is not a simple type, so an operation's CCE list is never written to the
        ''' interchange tables by the generic DAO. The nested parties and the Mercancias list are
        ''' created together with the object, so right after construction none of them is Nothing.
        ''' </summary>
        Public Property Version As String
        Public Property MotivoTraslado As String
        Public Property TipoOperacion As String
        Public Property ClaveDePedimento As String
        Public Property CertificadoOrigen As Integer
        Public Property NumCertificadoOrigen As String
        Public Property NumeroExportadorConfiable As String
        Public Property Incoterm As String
        Public Property Subdivision As Integer
        Public Property Observaciones As String
        Public Property TipoCambioUSD As Decimal
        Public Property TotalUSD As Decimal
        Public Property Emisor As New CLS_Emisor
        Public Property Propietario As New CLS_Propietario
        Public Property Receptor As New CLS_Receptor
        Public Property Destinatario As New CLS_Destinatario
        Public Property Mercancias As New List(Of CLS_Mercancia)
    End Class

    ''' <summary>
    ''' Emisor, Receptor and Destinatario share this address shape. Each creates its own instance,
    ''' so changing one address leaves the others unchanged.
    ''' </summary>
    Public Class CLS_Domicilio
        Public Property Calle As String
        Public Property NumeroExterior As String
        Public Property NumeroInterior As String
        Public Property Colonia As String
        Public Property Localidad As String
        Public Property Referencia As String
        Public Property Municipio As String
        Public Property Estado As String
        Public Property Pais As String
        Public Property CodigoPostal As String
    End Class

    Public Class CLS_Emisor
        Public Property Curp As String
        Public Property Domicilio As New CLS_Domicilio
    End Class

    ''' <summary>
    ''' Unlike the other parties, the Propietario has no Domicilio.
    ''' </summary>
    Public Class CLS_Propietario
        Public Property NumRegIdTrib As String
        Public Property ResidenciaFiscal As String
    End Class

    Public Class CLS_Receptor
        Public Property Curp As String
        Public Property NumRegIdTrib As String
        Public Property Domicilio As New CLS_Domicilio
    End Class

    Public Class CLS_Destinatario
        Public Property NumRegIdTrib As String
        Public Property Nombre As String
        Public Property Rfc As String
        Public Property Curp As String
        Public Property Domicilio As New CLS_Domicilio
    End Class

    Public Class CLS_Mercancia
        Public Property NoIdentificacion As String
        Public Property FraccionArancelaria As String
        Public Property CantidadAduana As Decimal
        Public Property UnidadAduana As String
        Public Property ValorUnitarioAduana As Decimal
        Public Property ValorDolares As Decimal
        ''' <summary>
        ''' This starts as an empty list, so code can add descriptions without first checking for
        ''' Nothing.
        ''' </summary>
        Public Property DescripcionesEspecificas As New List(Of CLS_DescripcionEspecifica)
    End Class

    Public Class CLS_DescripcionEspecifica
        Public Property Marca As String
        Public Property Modelo As String
        Public Property SubModelo As String
        Public Property NumeroSerie As String
    End Class

End Namespace
