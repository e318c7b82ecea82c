Imports System.Configuration
Imports System.ServiceModel
Imports System.ServiceModel.Configuration

Namespace BusinessLayer

    ''' <summary>
    ''' Cliente del servicio de Facturak. La dirección es la del endpoint del contrato IFacturakServiceProxy en el .config
    ''' del programa; con ActiveService en False (servicio no configurado o sin respuesta) las operaciones corren aquí
    ''' mismo, con la misma clase que publica el servicio.
    ''' </summary>
    Public Class CLS_FacturakServiceProxy

        ''' <summary>
        ''' When False, every operation runs in this process on a new FacturakServiceProxy. When
        ''' True, it goes through a channel to the address that ConfiguredAddress finds.
        ''' </summary>
        Public Property ActiveService As Boolean

        ''' <summary>
        ''' Opens this program's own .config file and returns the address of the first client
        ''' endpoint whose contract ends with IFacturakServiceProxy, so a namespace-qualified
        ''' contract name also matches. Returns Nothing when there is no serviceModel client section
        ''' or no such endpoint.
        ''' </summary>
        Private Shared Function ConfiguredAddress() As EndpointAddress
            Dim config = ConfigurationManager.OpenMappedExeConfiguration(New ExeConfigurationFileMap With {.ExeConfigFilename = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile}, ConfigurationUserLevel.None)
            Dim group As ServiceModelSectionGroup = ServiceModelSectionGroup.GetSectionGroup(config)
            If group Is Nothing OrElse group.Client Is Nothing Then Return Nothing
            For Each endpoint As ChannelEndpointElement In group.Client.Endpoints
                If endpoint.Contract.EndsWith("IFacturakServiceProxy", StringComparison.Ordinal) Then Return New EndpointAddress(endpoint.Address)
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Builds a fresh binding and channel factory on every call and disposes the factory when
        ''' the call returns, so operations share no channel. The maximum message size is raised so
        ''' that large DataTable replies are not rejected.
        ''' </summary>
        Private Function Run(Of T)(ByVal Action As Func(Of IFacturakServiceProxy, T)) As T
            If Not ActiveService Then Return Action(New FacturakServiceProxy)
            Dim address As EndpointAddress = ConfiguredAddress()
            Dim binding As New BasicHttpBinding With {.MaxReceivedMessageSize = Integer.MaxValue}
            Using factory As New ChannelFactory(Of IFacturakServiceProxy)(binding, address)
                ' La llamada espera su respuesta fuera del hilo de la pantalla (ver ConsultaCFDI.ConsultaCFDIServiceClient.Consulta).
                Return Task.Run(Function() Action(factory.CreateChannel())).GetAwaiter().GetResult()
            End Using
        End Function

        ''' <summary>True cuando el servicio configurado responde.</summary>
        Public Function FacturakServiceActive() As Boolean
            Try
                ' Without a configured endpoint, the service counts as inactive and no call is
                ' attempted.
                If ConfiguredAddress() Is Nothing Then Return False
                Dim wasActive As Boolean = ActiveService
                ' The probe must go over the network even while the proxy runs locally, so
                ' ActiveService is forced on here. Finally restores it whether the call returns or
                ' throws.
                ActiveService = True
                Try
                    Return Run(Function(s) s.FacturakServiceActive())
                Finally
                    ActiveService = wasActive
                End Try
            Catch ex As Exception
                ' Any failure, such as an unreachable host or a faulted channel, reads as an
                ' inactive service.
                Return False
            End Try
        End Function

        Public Function ValidateSATRequirementsWebService(ByVal CFDDirection As CLS_ComprobanteInfo.eCFDDirection, ByVal Path As String, ByVal ImportStatus As Integer, ByVal Table As DataTable) As DataTable
            ' Like the operations below, this only forwards its arguments through Run, so the same
            ' call reaches either the remote service or the local implementation, depending on
            ' ActiveService.
            Return Run(Function(s) s.ValidateSATRequirementsWebService(CFDDirection, Path, ImportStatus, Table))
        End Function

        Public Function ValidateSATRequirementsDetallado(ByVal CFDDirection As CLS_ComprobanteInfo.eCFDDirection, ByVal Path As String, ByVal ImportStatus As Integer, ByVal Table As DataTable) As DataTable
            Return Run(Function(s) s.ValidateSATRequirementsDetallado(CFDDirection, Path, ImportStatus, Table))
        End Function

        Public Function CancelaCFDI(ByVal Rfc As String, ByVal UUID As String) As Boolean
            Return Run(Function(s) s.CancelaCFDI(Rfc, UUID))
        End Function

        Public Function GetCFDIsXFechas(ByVal Rfc As String, ByVal Desde As Date, ByVal Hasta As Date) As DataTable
            Return Run(Function(s) s.GetCFDIsXFechas(Rfc, Desde, Hasta))
        End Function

    End Class

End Namespace
