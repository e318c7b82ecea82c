' Implements a client for a remote "Clientes" service contract, plus the CuentaEstatus type that
' the service returns. The contract has three operations: EstatusCuenta, Registrar and
' TokenCertificado. Each one is offered three ways: as a blocking call, as a Begin/End pair, and
' as an XAsync method that raises an XCompleted event. Every friendly overload wraps its arguments
' in a request message, calls the contract member on Me, and unwraps the response. Those contract
' members hand the message to the channel supplied by ClientBase. On the event path,
' ClientBase.InvokeAsync drives three cached delegates in turn: begin with the packed arguments,
' end to unpack the results into an object array, and completed to raise the event.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization

Namespace Ecodex.Test.Clientes
    
    ''' <summary>
    ''' Implements the same contract its base class opens a channel for. Casting Me to that contract
    ''' therefore reaches the members below that forward to MyBase.Channel.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class ClientesClient
        Inherits System.ServiceModel.ClientBase(Of eFacturasWinForms.Ecodex.Test.Clientes.Clientes)
        Implements eFacturasWinForms.Ecodex.Test.Clientes.Clientes
        
        ''' <summary>
        ''' This field and the next two stay Nothing until the first EstatusCuentaAsync call. From
        ''' then on they are reused for later calls on this instance.
        ''' </summary>
        Private onBeginEstatusCuentaDelegate As BeginOperationDelegate
        
        Private onEndEstatusCuentaDelegate As EndOperationDelegate
        
        Private onEstatusCuentaCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' These three Registrar delegates are lazily created by RegistrarAsync, in the same way as
        ''' the EstatusCuenta ones.
        ''' </summary>
        Private onBeginRegistrarDelegate As BeginOperationDelegate
        
        Private onEndRegistrarDelegate As EndOperationDelegate
        
        Private onRegistrarCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' These three TokenCertificado delegates are lazily created by TokenCertificadoAsync.
        ''' </summary>
        Private onBeginTokenCertificadoDelegate As BeginOperationDelegate
        
        Private onEndTokenCertificadoDelegate As EndOperationDelegate
        
        Private onTokenCertificadoCompletedDelegate As System.Threading.SendOrPostCallback
        
        '''<summary>
        '''Occurs when the EstatusCuenta operation completes.
        '''</summary>
        Public Event EstatusCuentaCompleted As System.EventHandler(Of EstatusCuentaCompletedEventArgs)
        
        '''<summary>
        '''Occurs when the Registrar operation completes.
        '''</summary>
        Public Event RegistrarCompleted As System.EventHandler(Of RegistrarCompletedEventArgs)
        
        '''<summary>
        '''Occurs when the TokenCertificado operation completes.
        '''</summary>
        Public Event TokenCertificadoCompleted As System.EventHandler(Of TokenCertificadoCompletedEventArgs)
        
        ''' <summary>
        ''' Contract member that takes the whole request message. It sends it over the channel
        ''' unchanged and returns the whole response message.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function EstatusCuenta(ByVal request As eFacturasWinForms.Ecodex.Test.Clientes.SolicitudEstatusCuenta) As eFacturasWinForms.Ecodex.Test.Clientes.RespuestaEstatusCuenta Implements eFacturasWinForms.Ecodex.Test.Clientes.Clientes.EstatusCuenta
            Return MyBase.Channel.EstatusCuenta(request)
        End Function
        
        ''' <summary>
        ''' TransaccionID is ByRef in both directions. It is sent in the request and then
        ''' overwritten with the value the response carries. For example, passing 5 when the
        ''' response holds 7 leaves the caller's variable at 7. ListaCertificados is output only.
        ''' </summary>
        Public Function EstatusCuenta(ByVal RFC As String, ByRef TransaccionID As Long, <System.Runtime.InteropServices.OutAttribute()> ByRef ListaCertificados As eFacturasWinForms.Ecodex.Test.Clientes.ListaCertificados) As eFacturasWinForms.Ecodex.Test.Clientes.CuentaEstatus
            Dim inValue As eFacturasWinForms.Ecodex.Test.Clientes.SolicitudEstatusCuenta = New eFacturasWinForms.Ecodex.Test.Clientes.SolicitudEstatusCuenta()
            inValue.RFC = RFC
            inValue.TransaccionID = TransaccionID
            ' Calling through the contract type reaches whichever member implements EstatusCuenta,
            ' which is the channel-forwarding function above.
            Dim retVal As eFacturasWinForms.Ecodex.Test.Clientes.RespuestaEstatusCuenta = CType(Me,eFacturasWinForms.Ecodex.Test.Clientes.Clientes).EstatusCuenta(inValue)
            ListaCertificados = retVal.ListaCertificados
            TransaccionID = retVal.TransaccionID
            ' Only Estatus is returned. The other two response fields reach the caller solely
            ' through the ByRef arguments set just before.
            Return retVal.Estatus
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function BeginEstatusCuenta(ByVal request As eFacturasWinForms.Ecodex.Test.Clientes.SolicitudEstatusCuenta, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements eFacturasWinForms.Ecodex.Test.Clientes.Clientes.BeginEstatusCuenta
            Return MyBase.Channel.BeginEstatusCuenta(request, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Unlike the blocking overload, TransaccionID is ByVal here. The updated value only
        ''' becomes available from EndEstatusCuenta.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginEstatusCuenta(ByVal RFC As String, ByVal TransaccionID As Long, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim inValue As eFacturasWinForms.Ecodex.Test.Clientes.SolicitudEstatusCuenta = New eFacturasWinForms.Ecodex.Test.Clientes.SolicitudEstatusCuenta()
            inValue.RFC = RFC
            inValue.TransaccionID = TransaccionID
            Return CType(Me,eFacturasWinForms.Ecodex.Test.Clientes.Clientes).BeginEstatusCuenta(inValue, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function EndEstatusCuenta(ByVal result As System.IAsyncResult) As eFacturasWinForms.Ecodex.Test.Clientes.RespuestaEstatusCuenta Implements eFacturasWinForms.Ecodex.Test.Clientes.Clientes.EndEstatusCuenta
            Return MyBase.Channel.EndEstatusCuenta(result)
        End Function
        
        ''' <summary>
        ''' Unpacks the response into the out arguments and returns the status. The out parameters
        ''' come in the order ListaCertificados, TransaccionID, which differs from the blocking
        ''' overload's parameter order.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndEstatusCuenta(ByVal result As System.IAsyncResult, <System.Runtime.InteropServices.OutAttribute()> ByRef ListaCertificados As eFacturasWinForms.Ecodex.Test.Clientes.ListaCertificados, <System.Runtime.InteropServices.OutAttribute()> ByRef TransaccionID As Long) As eFacturasWinForms.Ecodex.Test.Clientes.CuentaEstatus
            ' The result must be the IAsyncResult returned by BeginEstatusCuenta. The channel's
            ' End call completes it, and any failure of the call surfaces here.
            Dim retVal As eFacturasWinForms.Ecodex.Test.Clientes.RespuestaEstatusCuenta = CType(Me,eFacturasWinForms.Ecodex.Test.Clientes.Clientes).EndEstatusCuenta(result)
            ListaCertificados = retVal.ListaCertificados
            TransaccionID = retVal.TransaccionID
            Return retVal.Estatus
        End Function
        
        ''' <summary>
        ''' Begin callback for InvokeAsync. The array is the one built in EstatusCuentaAsync: index
        ''' 0 holds the RFC and index 1 the boxed TransaccionID, which CType unboxes back to Long.
        ''' </summary>
        Private Function OnBeginEstatusCuenta(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim RFC As String = CType(inValues(0),String)
            Dim TransaccionID As Long = CType(inValues(1),Long)
            Return Me.BeginEstatusCuenta(RFC, TransaccionID, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' End callback for InvokeAsync. The locals start at their type defaults so they are
        ''' assigned before being passed ByRef.
        ''' </summary>
        Private Function OnEndEstatusCuenta(ByVal result As System.IAsyncResult) As Object()
            Dim ListaCertificados As eFacturasWinForms.Ecodex.Test.Clientes.ListaCertificados = Me.GetDefaultValueForInitialization(Of eFacturasWinForms.Ecodex.Test.Clientes.ListaCertificados)()
            Dim TransaccionID As Long = Me.GetDefaultValueForInitialization(Of Long)()
            Dim retVal As eFacturasWinForms.Ecodex.Test.Clientes.CuentaEstatus = Me.EndEstatusCuenta(result, ListaCertificados, TransaccionID)
            ' This array becomes the Results of the completed event arguments, with the list of
            ' certificates, the transaction ID and the status at indexes 0, 1 and 2. Any code
            ' reading e.Results depends on these positions.
            Return New Object() {ListaCertificados, TransaccionID, retVal}
        End Function
        
        ''' <summary>
        ''' Completion callback that InvokeAsync posts once the end step has run.
        ''' EstatusCuentaCompletedEvent is the backing field of the event, so no argument object is
        ''' built when nobody has subscribed.
        ''' </summary>
        Private Sub OnEstatusCuentaCompleted(ByVal state As Object)
            If (Not (Me.EstatusCuentaCompletedEvent) Is Nothing) Then
                ' The state passed to this callback is ClientBase's own completion record, which
                ' carries the results array, any error, the cancel flag and the caller's
                ' userState.
                Dim e As System.ServiceModel.ClientBase(Of eFacturasWinForms.Ecodex.Test.Clientes.Clientes).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of eFacturasWinForms.Ecodex.Test.Clientes.Clientes).InvokeAsyncCompletedEventArgs)
                RaiseEvent EstatusCuentaCompleted(Me, New EstatusCuentaCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same as the overload below with no userState.
        ''' </summary>
        Public Overloads Sub EstatusCuentaAsync(ByVal RFC As String, ByVal TransaccionID As Long)
            Me.EstatusCuentaAsync(RFC, TransaccionID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the call and returns at once. The result arrives later through the
        ''' EstatusCuentaCompleted event, and userState is handed back unchanged in its arguments.
        ''' </summary>
        Public Overloads Sub EstatusCuentaAsync(ByVal RFC As String, ByVal TransaccionID As Long, ByVal userState As Object)
            If (Me.onBeginEstatusCuentaDelegate Is Nothing) Then
                Me.onBeginEstatusCuentaDelegate = AddressOf Me.OnBeginEstatusCuenta
            End If
            If (Me.onEndEstatusCuentaDelegate Is Nothing) Then
                Me.onEndEstatusCuentaDelegate = AddressOf Me.OnEndEstatusCuenta
            End If
            If (Me.onEstatusCuentaCompletedDelegate Is Nothing) Then
                Me.onEstatusCuentaCompletedDelegate = AddressOf Me.OnEstatusCuentaCompleted
            End If
            ' Packs the arguments in the order OnBeginEstatusCuenta reads them. InvokeAsync then
            ' runs the begin delegate, the end delegate on completion, and the completed delegate
            ' last.
            MyBase.InvokeAsync(Me.onBeginEstatusCuentaDelegate, New Object() {RFC, TransaccionID}, Me.onEndEstatusCuentaDelegate, Me.onEstatusCuentaCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Implements the contract's Registrar under a different name. The unwrapped overloads
        ''' reach it by calling Registrar on Me cast to the contract, which then forwards the
        ''' message to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function Ecodex_Test_Clientes_Clientes_Registrar(ByVal request As eFacturasWinForms.Ecodex.Test.Clientes.SolicitudRegistroCliente1) As eFacturasWinForms.Ecodex.Test.Clientes.RespuestaRegistroCliente Implements eFacturasWinForms.Ecodex.Test.Clientes.Clientes.Registrar
            Return MyBase.Channel.Registrar(request)
        End Function
        
        ''' <summary>
        ''' Wraps the caller's request in the SolicitudRegistroCliente1 message and returns only the
        ''' Respuesta part of the reply.
        ''' </summary>
        Public Function Registrar(ByVal SolicitudRegistroCliente As eFacturasWinForms.Ecodex.Test.Clientes.SolicitudRegistroCliente) As eFacturasWinForms.Ecodex.Test.Clientes.ResultadoRegistroEmisor
            Dim inValue As eFacturasWinForms.Ecodex.Test.Clientes.SolicitudRegistroCliente1 = New eFacturasWinForms.Ecodex.Test.Clientes.SolicitudRegistroCliente1()
            inValue.SolicitudRegistroCliente = SolicitudRegistroCliente
            Dim retVal As eFacturasWinForms.Ecodex.Test.Clientes.RespuestaRegistroCliente = CType(Me,eFacturasWinForms.Ecodex.Test.Clientes.Clientes).Registrar(inValue)
            Return retVal.Respuesta
        End Function
        
        ''' <summary>
        ''' Contract BeginRegistrar, under a prefixed name and forwarded straight to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function Ecodex_Test_Clientes_Clientes_BeginRegistrar(ByVal request As eFacturasWinForms.Ecodex.Test.Clientes.SolicitudRegistroCliente1, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements eFacturasWinForms.Ecodex.Test.Clientes.Clientes.BeginRegistrar
            Return MyBase.Channel.BeginRegistrar(request, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the request in its message type before starting the call through the contract
        ''' member.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function BeginRegistrar(ByVal SolicitudRegistroCliente As eFacturasWinForms.Ecodex.Test.Clientes.SolicitudRegistroCliente, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim inValue As eFacturasWinForms.Ecodex.Test.Clientes.SolicitudRegistroCliente1 = New eFacturasWinForms.Ecodex.Test.Clientes.SolicitudRegistroCliente1()
            inValue.SolicitudRegistroCliente = SolicitudRegistroCliente
            Return CType(Me,eFacturasWinForms.Ecodex.Test.Clientes.Clientes).BeginRegistrar(inValue, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Contract EndRegistrar, under a prefixed name and forwarded to the channel, returning the
        ''' whole response message.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function Ecodex_Test_Clientes_Clientes_EndRegistrar(ByVal result As System.IAsyncResult) As eFacturasWinForms.Ecodex.Test.Clientes.RespuestaRegistroCliente Implements eFacturasWinForms.Ecodex.Test.Clientes.Clientes.EndRegistrar
            Return MyBase.Channel.EndRegistrar(result)
        End Function
        
        ''' <summary>
        ''' Ends a call started by BeginRegistrar and unwraps the reply to its Respuesta part.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function EndRegistrar(ByVal result As System.IAsyncResult) As eFacturasWinForms.Ecodex.Test.Clientes.ResultadoRegistroEmisor
            Dim retVal As eFacturasWinForms.Ecodex.Test.Clientes.RespuestaRegistroCliente = CType(Me,eFacturasWinForms.Ecodex.Test.Clientes.Clientes).EndRegistrar(result)
            Return retVal.Respuesta
        End Function
        
        ''' <summary>
        ''' Begin callback for InvokeAsync. Index 0 of the array is the request object packed by
        ''' RegistrarAsync.
        ''' </summary>
        Private Function OnBeginRegistrar(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim SolicitudRegistroCliente As eFacturasWinForms.Ecodex.Test.Clientes.SolicitudRegistroCliente = CType(inValues(0),eFacturasWinForms.Ecodex.Test.Clientes.SolicitudRegistroCliente)
            Return Me.BeginRegistrar(SolicitudRegistroCliente, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the single result in a one-element array. It becomes e.Results for
        ''' RegistrarCompletedEventArgs.
        ''' </summary>
        Private Function OnEndRegistrar(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As eFacturasWinForms.Ecodex.Test.Clientes.ResultadoRegistroEmisor = Me.EndRegistrar(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises RegistrarCompleted only when a handler is attached, copying results, error,
        ''' cancel flag and userState from the completion record.
        ''' </summary>
        Private Sub OnRegistrarCompleted(ByVal state As Object)
            If (Not (Me.RegistrarCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of eFacturasWinForms.Ecodex.Test.Clientes.Clientes).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of eFacturasWinForms.Ecodex.Test.Clientes.Clientes).InvokeAsyncCompletedEventArgs)
                RaiseEvent RegistrarCompleted(Me, New RegistrarCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same as the overload below with no userState.
        ''' </summary>
        Public Overloads Sub RegistrarAsync(ByVal SolicitudRegistroCliente As eFacturasWinForms.Ecodex.Test.Clientes.SolicitudRegistroCliente)
            Me.RegistrarAsync(SolicitudRegistroCliente, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches the three delegates on first use and starts the event-based call. The outcome is
        ''' reported through RegistrarCompleted.
        ''' </summary>
        Public Overloads Sub RegistrarAsync(ByVal SolicitudRegistroCliente As eFacturasWinForms.Ecodex.Test.Clientes.SolicitudRegistroCliente, ByVal userState As Object)
            If (Me.onBeginRegistrarDelegate Is Nothing) Then
                Me.onBeginRegistrarDelegate = AddressOf Me.OnBeginRegistrar
            End If
            If (Me.onEndRegistrarDelegate Is Nothing) Then
                Me.onEndRegistrarDelegate = AddressOf Me.OnEndRegistrar
            End If
            If (Me.onRegistrarCompletedDelegate Is Nothing) Then
                Me.onRegistrarCompletedDelegate = AddressOf Me.OnRegistrarCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginRegistrarDelegate, New Object() {SolicitudRegistroCliente}, Me.onEndRegistrarDelegate, Me.onRegistrarCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Implements the contract's TokenCertificado under a prefixed name and forwards the
        ''' message to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function Ecodex_Test_Clientes_Clientes_TokenCertificado(ByVal request As eFacturasWinForms.Ecodex.Test.Clientes.SolicitudTokenCertificado1) As eFacturasWinForms.Ecodex.Test.Clientes.RespuestaSolicitudTokenCertificado Implements eFacturasWinForms.Ecodex.Test.Clientes.Clientes.TokenCertificado
            Return MyBase.Channel.TokenCertificado(request)
        End Function
        
        ''' <summary>
        ''' Wraps the request in the SolicitudTokenCertificado1 message and returns only the
        ''' ClaveCertificado from the reply.
        ''' </summary>
        Public Function TokenCertificado(ByVal SolicitudTokenCertificado As eFacturasWinForms.Ecodex.Test.Clientes.SolicitudTokenCertificado) As eFacturasWinForms.Ecodex.Test.Clientes.ClaveCertificado
            Dim inValue As eFacturasWinForms.Ecodex.Test.Clientes.SolicitudTokenCertificado1 = New eFacturasWinForms.Ecodex.Test.Clientes.SolicitudTokenCertificado1()
            inValue.SolicitudTokenCertificado = SolicitudTokenCertificado
            Dim retVal As eFacturasWinForms.Ecodex.Test.Clientes.RespuestaSolicitudTokenCertificado = CType(Me,eFacturasWinForms.Ecodex.Test.Clientes.Clientes).TokenCertificado(inValue)
            Return retVal.ClaveCertificado
        End Function
        
        ''' <summary>
        ''' Contract BeginTokenCertificado, under a prefixed name and forwarded straight to the
        ''' channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function Ecodex_Test_Clientes_Clientes_BeginTokenCertificado(ByVal request As eFacturasWinForms.Ecodex.Test.Clientes.SolicitudTokenCertificado1, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements eFacturasWinForms.Ecodex.Test.Clientes.Clientes.BeginTokenCertificado
            Return MyBase.Channel.BeginTokenCertificado(request, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the request in its message type and starts the call through the contract member.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function BeginTokenCertificado(ByVal SolicitudTokenCertificado As eFacturasWinForms.Ecodex.Test.Clientes.SolicitudTokenCertificado, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim inValue As eFacturasWinForms.Ecodex.Test.Clientes.SolicitudTokenCertificado1 = New eFacturasWinForms.Ecodex.Test.Clientes.SolicitudTokenCertificado1()
            inValue.SolicitudTokenCertificado = SolicitudTokenCertificado
            Return CType(Me,eFacturasWinForms.Ecodex.Test.Clientes.Clientes).BeginTokenCertificado(inValue, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Contract EndTokenCertificado, under a prefixed name and forwarded to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function Ecodex_Test_Clientes_Clientes_EndTokenCertificado(ByVal result As System.IAsyncResult) As eFacturasWinForms.Ecodex.Test.Clientes.RespuestaSolicitudTokenCertificado Implements eFacturasWinForms.Ecodex.Test.Clientes.Clientes.EndTokenCertificado
            Return MyBase.Channel.EndTokenCertificado(result)
        End Function
        
        ''' <summary>
        ''' Ends a call started by BeginTokenCertificado and unwraps the reply to its
        ''' ClaveCertificado.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function EndTokenCertificado(ByVal result As System.IAsyncResult) As eFacturasWinForms.Ecodex.Test.Clientes.ClaveCertificado
            Dim retVal As eFacturasWinForms.Ecodex.Test.Clientes.RespuestaSolicitudTokenCertificado = CType(Me,eFacturasWinForms.Ecodex.Test.Clientes.Clientes).EndTokenCertificado(result)
            Return retVal.ClaveCertificado
        End Function
        
        ''' <summary>
        ''' Begin callback for InvokeAsync. Index 0 holds the request packed by
        ''' TokenCertificadoAsync.
        ''' </summary>
        Private Function OnBeginTokenCertificado(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim SolicitudTokenCertificado As eFacturasWinForms.Ecodex.Test.Clientes.SolicitudTokenCertificado = CType(inValues(0),eFacturasWinForms.Ecodex.Test.Clientes.SolicitudTokenCertificado)
            Return Me.BeginTokenCertificado(SolicitudTokenCertificado, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the unwrapped result as the single entry of e.Results.
        ''' </summary>
        Private Function OnEndTokenCertificado(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As eFacturasWinForms.Ecodex.Test.Clientes.ClaveCertificado = Me.EndTokenCertificado(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises TokenCertificadoCompleted only when a handler is attached, built from the
        ''' completion record passed in as state.
        ''' </summary>
        Private Sub OnTokenCertificadoCompleted(ByVal state As Object)
            If (Not (Me.TokenCertificadoCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of eFacturasWinForms.Ecodex.Test.Clientes.Clientes).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of eFacturasWinForms.Ecodex.Test.Clientes.Clientes).InvokeAsyncCompletedEventArgs)
                RaiseEvent TokenCertificadoCompleted(Me, New TokenCertificadoCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same as the overload below with no userState.
        ''' </summary>
        Public Overloads Sub TokenCertificadoAsync(ByVal SolicitudTokenCertificado As eFacturasWinForms.Ecodex.Test.Clientes.SolicitudTokenCertificado)
            Me.TokenCertificadoAsync(SolicitudTokenCertificado, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches the three delegates on first use and starts the event-based call. The result is
        ''' delivered through TokenCertificadoCompleted.
        ''' </summary>
        Public Overloads Sub TokenCertificadoAsync(ByVal SolicitudTokenCertificado As eFacturasWinForms.Ecodex.Test.Clientes.SolicitudTokenCertificado, ByVal userState As Object)
            If (Me.onBeginTokenCertificadoDelegate Is Nothing) Then
                Me.onBeginTokenCertificadoDelegate = AddressOf Me.OnBeginTokenCertificado
            End If
            If (Me.onEndTokenCertificadoDelegate Is Nothing) Then
                Me.onEndTokenCertificadoDelegate = AddressOf Me.OnEndTokenCertificado
            End If
            If (Me.onTokenCertificadoCompletedDelegate Is Nothing) Then
                Me.onTokenCertificadoCompletedDelegate = AddressOf Me.OnTokenCertificadoCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginTokenCertificadoDelegate, New Object() {SolicitudTokenCertificado}, Me.onEndTokenCertificadoDelegate, Me.onTokenCertificadoCompletedDelegate, userState)
        End Sub
        
    End Class
    
    ''' <summary>
    ''' Status record returned by EstatusCuenta. It is marked both as a data contract for the
    ''' service and as Serializable, and notifies listeners when any of its three strings changes.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CuentaEstatus", [Namespace]:="http://Ecodex.WS.Model/2011/CFDI"),  _
     System.SerializableAttribute()>  _
    Public Class CuentaEstatus
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds XML elements the serializer received but this type does not declare, so they can
        ''' be written back out on the next send. It is marked NonSerialized, so binary
        ''' serialization drops it.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets binary deserialization accept data in which this field is absent. The
        ''' same applies to the two fields below.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RFCField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodigoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EstatusField As String
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' RFC has no Order, while Codigo and Estatus have 1 and 2. The serializer therefore writes
        ''' them in the sequence RFC, Codigo, Estatus.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property RFC() As String
            Get
                Return Me.RFCField
            End Get
            Set
                ' Compares references, not text. A string equal in content but held in a different
                ' instance still counts as a change and raises PropertyChanged. Assigning the same
                ' instance, or Nothing over Nothing, raises nothing.
                If (Object.ReferenceEquals(Me.RFCField, value) <> true) Then
                    Me.RFCField = value
                    Me.RaisePropertyChanged("RFC")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=1)>  _
        Public Property Codigo() As String
            Get
                Return Me.CodigoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CodigoField, value) <> true) Then
                    Me.CodigoField = value
                    Me.RaisePropertyChanged("Codigo")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=2)>  _
        Public Property Estatus() As String
            Get
                Return Me.EstatusField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EstatusField, value) <> true) Then
                    Me.EstatusField = value
                    Me.RaisePropertyChanged("Estatus")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The handler is copied to a local before the null check. If the last handler is removed
        ''' on another thread between the check and the call, the call still uses the copied
        ''' delegate rather than Nothing.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
