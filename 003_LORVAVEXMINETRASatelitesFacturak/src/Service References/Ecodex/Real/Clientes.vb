'------------------------------------------------------------------------------
' The parts of the Ecodex "Clientes" service reference that ClientesClient uses and the generated files lack:
' the service contract, the response messages, the certificate list and the completed-event arguments.
'------------------------------------------------------------------------------
Imports System.Runtime.Serialization
Imports System.ServiceModel

Namespace Ecodex.Real.Clientes

    ''' <summary>
    ''' ConfigurationName is the name that an endpoint's contract attribute in the client
    ''' configuration must give for this interface to bind to it. The Test copy has a name of its
    ''' own, so both endpoints can be configured side by side.
    ''' </summary>
    <ServiceContract([Namespace]:="http://Ecodex.WS.Model/2011/CFDI", ConfigurationName:="Ecodex.Real.Clientes.Clientes")>
    Public Interface Clientes
        ''' <summary>
        ''' The synchronous method and the Begin/End pair below share one Action, so WCF treats them
        ''' as a single operation and the service sees no difference between the two calling styles.
        ''' </summary>
        <OperationContract(Action:="http://Ecodex.WS.Model/2011/CFDI/Clientes/EstatusCuenta", ReplyAction:="http://Ecodex.WS.Model/2011/CFDI/Clientes/EstatusCuentaResponse")>
        Function EstatusCuenta(ByVal request As SolicitudEstatusCuenta) As RespuestaEstatusCuenta
        ''' <summary>
        ''' AsyncPattern marks Begin as the start of the asynchronous form. EndEstatusCuenta needs
        ''' no attribute, because WCF pairs it with this method by name.
        ''' </summary>
        <OperationContract(AsyncPattern:=True, Action:="http://Ecodex.WS.Model/2011/CFDI/Clientes/EstatusCuenta", ReplyAction:="http://Ecodex.WS.Model/2011/CFDI/Clientes/EstatusCuentaResponse")>
        Function BeginEstatusCuenta(ByVal request As SolicitudEstatusCuenta, ByVal callback As AsyncCallback, ByVal asyncState As Object) As IAsyncResult
        Function EndEstatusCuenta(ByVal result As IAsyncResult) As RespuestaEstatusCuenta

        <OperationContract(Action:="http://Ecodex.WS.Model/2011/CFDI/Clientes/Registrar", ReplyAction:="http://Ecodex.WS.Model/2011/CFDI/Clientes/RegistrarResponse")>
        Function Registrar(ByVal request As SolicitudRegistroCliente1) As RespuestaRegistroCliente
        <OperationContract(AsyncPattern:=True, Action:="http://Ecodex.WS.Model/2011/CFDI/Clientes/Registrar", ReplyAction:="http://Ecodex.WS.Model/2011/CFDI/Clientes/RegistrarResponse")>
        Function BeginRegistrar(ByVal request As SolicitudRegistroCliente1, ByVal callback As AsyncCallback, ByVal asyncState As Object) As IAsyncResult
        Function EndRegistrar(ByVal result As IAsyncResult) As RespuestaRegistroCliente

        <OperationContract(Action:="http://Ecodex.WS.Model/2011/CFDI/Clientes/TokenCertificado", ReplyAction:="http://Ecodex.WS.Model/2011/CFDI/Clientes/TokenCertificadoResponse")>
        Function TokenCertificado(ByVal request As SolicitudTokenCertificado1) As RespuestaSolicitudTokenCertificado
        <OperationContract(AsyncPattern:=True, Action:="http://Ecodex.WS.Model/2011/CFDI/Clientes/TokenCertificado", ReplyAction:="http://Ecodex.WS.Model/2011/CFDI/Clientes/TokenCertificadoResponse")>
        Function BeginTokenCertificado(ByVal request As SolicitudTokenCertificado1, ByVal callback As AsyncCallback, ByVal asyncState As Object) As IAsyncResult
        Function EndTokenCertificado(ByVal result As IAsyncResult) As RespuestaSolicitudTokenCertificado
    End Interface

    ''' <summary>
    ''' Serialized as a ListaCertificados element in the CFDI namespace, with each list item written
    ''' as a CertificadoCargado element.
    ''' </summary>
    <CollectionDataContract(Name:="ListaCertificados", [Namespace]:="http://Ecodex.WS.Model/2011/CFDI", ItemName:="CertificadoCargado")>
    Public Class ListaCertificados
        Inherits List(Of CertificadoCargado)
    End Class

    ''' <summary>
    ''' Wrapped: Estatus, ListaCertificados and TransaccionID are read in their Order, as children
    ''' of a RespuestaEstatusCuenta element in the CFDI namespace.
    ''' </summary>
    <MessageContract(WrapperName:="RespuestaEstatusCuenta", WrapperNamespace:="http://Ecodex.WS.Model/2011/CFDI", IsWrapped:=True)>
    Public Class RespuestaEstatusCuenta
        <MessageBodyMember([Namespace]:="http://Ecodex.WS.Model/2011/CFDI", Order:=0)> Public Estatus As CuentaEstatus
        <MessageBodyMember([Namespace]:="http://Ecodex.WS.Model/2011/CFDI", Order:=1)> Public ListaCertificados As ListaCertificados
        <MessageBodyMember([Namespace]:="http://Ecodex.WS.Model/2011/CFDI", Order:=2)> Public TransaccionID As Long
    End Class

    ''' <summary>
    ''' Not wrapped: the Respuesta element is a direct child of the SOAP body, with nothing around
    ''' it.
    ''' </summary>
    <MessageContract(IsWrapped:=False)>
    Public Class RespuestaRegistroCliente
        <MessageBodyMember([Namespace]:="http://Ecodex.WS.Model/2011/CFDI", Order:=0)> Public Respuesta As ResultadoRegistroEmisor
    End Class

    <MessageContract(IsWrapped:=False)>
    Public Class RespuestaSolicitudTokenCertificado
        <MessageBodyMember([Namespace]:="http://Ecodex.WS.Model/2011/CFDI", Order:=0)> Public ClaveCertificado As ClaveCertificado
    End Class

    ''' <summary>Results of EstatusCuentaAsync: ListaCertificados, TransaccionID and the account status, by position.</summary>
    Public Class EstatusCuentaCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        ''' <summary>
        ''' Holds the array exactly as the client passed it in. Result indexes into it without
        ''' checking its length.
        ''' </summary>
        Private ReadOnly results() As Object

        Public Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As CuentaEstatus
            Get
                ' Throws instead of returning when the call failed or was cancelled. A failure
                ' comes as the error wrapped in a TargetInvocationException, and a cancellation as
                ' an InvalidOperationException.
                Me.RaiseExceptionIfNecessary()
                ' Index 2 follows the order the client fills the array in, which is not the Order
                ' of the response message's members.
                Return CType(Me.results(2), CuentaEstatus)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same shape as EstatusCuentaCompletedEventArgs, but the registration result sits alone at
    ''' index 0.
    ''' </summary>
    Public Class RegistrarCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object

        Public Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As ResultadoRegistroEmisor
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), ResultadoRegistroEmisor)
            End Get
        End Property
    End Class

    ' The request messages' parameterless constructors, which the client's wrapper methods call.
    Partial Public Class SolicitudEstatusCuenta
        Public Sub New()
        End Sub
    End Class

    Partial Public Class SolicitudRegistroCliente1
        Public Sub New()
        End Sub
    End Class

    Partial Public Class SolicitudTokenCertificado1
        Public Sub New()
        End Sub
    End Class

    ''' <summary>
    ''' Declares no DataMember, so every element received inside an Emisor is kept in ExtensionData
    ''' and written back out when the object is serialized again.
    ''' </summary>
    <DataContract(Name:="Emisor", [Namespace]:="http://Ecodex.WS.Model/2011/CFDI")>
    Public Class Emisor
        Implements IExtensibleDataObject
        Public Property ExtensionData As ExtensionDataObject Implements IExtensibleDataObject.ExtensionData
    End Class

End Namespace
