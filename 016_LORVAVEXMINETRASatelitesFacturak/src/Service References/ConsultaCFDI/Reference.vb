'------------------------------------------------------------------------------
' Client of the SAT's CFDI status query (ConsultaCFDIService, basicHttpBinding).
' The address is the <system.serviceModel><client> endpoint of contract
' "ConsultaCFDI.IConsultaCFDIService" in the program's .config.
'------------------------------------------------------------------------------
Imports System.Configuration
Imports System.Runtime.Serialization
Imports System.ServiceModel
Imports System.ServiceModel.Configuration

Namespace ConsultaCFDI

    <DataContract(Name:="Acuse", [Namespace]:="http://schemas.datacontract.org/2004/07/Sat.Cfdi.Negocio.ConsultaCfdi.Servicio")>
    Public Class Acuse
        <DataMember()> Public Property CodigoEstatus As String
        <DataMember()> Public Property EsCancelable As String
        <DataMember()> Public Property Estado As String
        <DataMember()> Public Property EstatusCancelacion As String
        <DataMember()> Public Property ValidacionEFOS As String
    End Class

    <ServiceContract([Namespace]:="http://tempuri.org/", ConfigurationName:="ConsultaCFDI.IConsultaCFDIService")>
    Public Interface IConsultaCFDIService
        <OperationContract(Action:="http://tempuri.org/IConsultaCFDIService/Consulta", ReplyAction:="http://tempuri.org/IConsultaCFDIService/ConsultaResponse")>
        Function Consulta(ByVal expresionImpresa As String) As Acuse
    End Interface

    Partial Public Class ConsultaCFDIServiceClient
        Inherits ClientBase(Of IConsultaCFDIService)
        Implements IConsultaCFDIService

        Public Sub New()
            Me.New(ConfiguredAddress())
        End Sub

        Private Sub New(ByVal address As EndpointAddress)
            MyBase.New(New BasicHttpBinding(If(address.Uri.Scheme = Uri.UriSchemeHttps, BasicHttpSecurityMode.Transport, BasicHttpSecurityMode.None)), address)
        End Sub

        ''' <summary>
        ''' The query waits for its answer off the caller's thread: on a screen's thread, Mono's WCF client can leave the
        ''' answer in that screen's message queue, which the wait itself blocks, until its timeout.
        ''' </summary>
        Public Function Consulta(ByVal expresionImpresa As String) As Acuse Implements IConsultaCFDIService.Consulta
            Dim Canal As IConsultaCFDIService = MyBase.Channel
            Return Task.Run(Function() Canal.Consulta(expresionImpresa)).GetAwaiter().GetResult()
        End Function

        ''' <summary>
        ''' The endpoint of this contract in the program's .config, read from the file itself: under Mono a web
        ''' service client replaces the configuration system that ClientBase reads.
        ''' </summary>
        Private Shared Function ConfiguredAddress() As EndpointAddress
            Dim config = ConfigurationManager.OpenMappedExeConfiguration(New ExeConfigurationFileMap With {.ExeConfigFilename = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile}, ConfigurationUserLevel.None)
            For Each endpoint As ChannelEndpointElement In ServiceModelSectionGroup.GetSectionGroup(config).Client.Endpoints
                If endpoint.Contract = "ConsultaCFDI.IConsultaCFDIService" Then Return New EndpointAddress(endpoint.Address)
            Next
            Throw New InvalidOperationException("No hay un endpoint del contrato ConsultaCFDI.IConsultaCFDIService en la configuración.")
        End Function
    End Class

End Namespace
