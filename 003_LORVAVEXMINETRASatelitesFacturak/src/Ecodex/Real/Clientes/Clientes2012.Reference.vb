' Gives the program a client for a remote service contract named Clientes with three operations
' (account status, registration and a certificate token), plus the serializable account-status
' type that the status call returns. Each operation can be called three ways: as a blocking call,
' as a Begin/End pair, or through an event-based ...Async method. Each way builds a request
' wrapper, hands it through the interface-typed implementation to MyBase.Channel and unwraps the
' reply. The ...Async methods go through ClientBase.InvokeAsync, which calls the private OnBegin
' and OnEnd helpers and then the On...Completed handler that raises the public event. The only
' per-instance state this class adds is its cached delegates.
Namespace Ecodex.Real.Clientes
    
    ''' <summary>
    ''' Implements Clientes itself, so every wrapper-typed contract method can be reached through a
    ''' CType(Me, Clientes) cast. The public overloads take and return plain values instead of the
    ''' wrapper objects.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ClientesClient
        Inherits System.ServiceModel.ClientBase(Of LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.Clientes)
        Implements LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.Clientes
        
            ''' <summary>
            ''' Begin, End and Completed delegates for EstatusCuenta. Each is created on the first
            ''' EstatusCuentaAsync call, then reused by every later call on this instance.
            ''' </summary>
            Private onBeginEstatusCuentaDelegate As BeginOperationDelegate
        
            Private onEndEstatusCuentaDelegate As EndOperationDelegate
        
            Private onEstatusCuentaCompletedDelegate As System.Threading.SendOrPostCallback
        
            ''' <summary>
            ''' Cached delegates for Registrar, filled on the first RegistrarAsync call and reused
            ''' afterwards.
            ''' </summary>
            Private onBeginRegistrarDelegate As BeginOperationDelegate
        
            Private onEndRegistrarDelegate As EndOperationDelegate
        
            Private onRegistrarCompletedDelegate As System.Threading.SendOrPostCallback
        
            ''' <summary>
            ''' Cached delegates for TokenCertificado, filled on the first TokenCertificadoAsync
            ''' call and reused afterwards.
            ''' </summary>
            Private onBeginTokenCertificadoDelegate As BeginOperationDelegate
        
            Private onEndTokenCertificadoDelegate As EndOperationDelegate
        
            Private onTokenCertificadoCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Raised once per EstatusCuentaAsync call, and only if a handler is attached when the
        ''' completion runs. The args carry the OnEndEstatusCuenta results array, the error if the
        ''' call failed, the cancelled flag and the caller's userState.
        ''' </summary>
        Public Event EstatusCuentaCompleted As System.EventHandler(Of EstatusCuentaCompletedEventArgs)
        
        ''' <summary>
        ''' Raised after a RegistrarAsync call finishes; e.Results holds the single
        ''' ResultadoRegistroEmisor from OnEndRegistrar.
        ''' </summary>
        Public Event RegistrarCompleted As System.EventHandler(Of RegistrarCompletedEventArgs)
        
        ''' <summary>
        ''' Raised after a TokenCertificadoAsync call finishes; e.Results holds the single
        ''' ClaveCertificado from OnEndTokenCertificado.
        ''' </summary>
        Public Event TokenCertificadoCompleted As System.EventHandler(Of TokenCertificadoCompletedEventArgs)
        
        ''' <summary>
        ''' Contract implementation that sends the wrapped request straight over the channel. The
        ''' public overload below reaches it through the interface cast, and
        ''' EditorBrowsableState.Advanced lets editors hide it from ordinary member lists.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function EstatusCuenta(ByVal request As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudEstatusCuenta) As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.RespuestaEstatusCuenta Implements LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.Clientes.EstatusCuenta
            Return MyBase.Channel.EstatusCuenta(request)
        End Function
        
        ''' <summary>
        ''' TransaccionID is both input and output. Its value goes into the request, then it is
        ''' overwritten with the reply's TransaccionID. ListaCertificados is only written, and the
        ''' return value is the reply's Estatus. Example: a caller passing TransaccionID = 5 sends
        ''' 5; if the reply carries 9, the caller's variable ends as 9.
        ''' </summary>
        Public Function EstatusCuenta(ByVal RFC As String, ByRef TransaccionID As Long, <System.Runtime.InteropServices.OutAttribute()> ByRef ListaCertificados As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.ListaCertificados) As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.CuentaEstatus
            Dim inValue As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudEstatusCuenta = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudEstatusCuenta()
            inValue.RFC = RFC
            inValue.TransaccionID = TransaccionID
            ' Calling through the interface reaches whichever method of this class implements the
            ' contract member, whatever that method is named.
            Dim retVal As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.RespuestaEstatusCuenta = CType(Me,LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.Clientes).EstatusCuenta(inValue)
            ' Both ByRef values are assigned only after the channel call returns, so if it throws,
            ' the caller's variables keep their old values.
            ListaCertificados = retVal.ListaCertificados
            TransaccionID = retVal.TransaccionID
            Return retVal.Estatus
        End Function
        
        ''' <summary>
        ''' Starts the channel's asynchronous call, passing callback and asyncState through
        ''' unchanged. The returned IAsyncResult must later be given to EndEstatusCuenta.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function BeginEstatusCuenta(ByVal request As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudEstatusCuenta, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.Clientes.BeginEstatusCuenta
            Return MyBase.Channel.BeginEstatusCuenta(request, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Here TransaccionID is ByVal, unlike in the blocking overload; the value from the reply
        ''' comes back only through the End overload below.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function BeginEstatusCuenta(ByVal RFC As String, ByVal TransaccionID As Long, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim inValue As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudEstatusCuenta = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudEstatusCuenta()
            inValue.RFC = RFC
            inValue.TransaccionID = TransaccionID
            ' Goes through the interface cast so the wrapped request reaches the Implements method
            ' above and then the channel.
            Return CType(Me,LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.Clientes).BeginEstatusCuenta(inValue, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function EndEstatusCuenta(ByVal result As System.IAsyncResult) As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.RespuestaEstatusCuenta Implements LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.Clientes.EndEstatusCuenta
            Return MyBase.Channel.EndEstatusCuenta(result)
        End Function
        
        ''' <summary>
        ''' Finishes a call started by either BeginEstatusCuenta overload. The out parameters come
        ''' in the order ListaCertificados then TransaccionID, the reverse of the blocking
        ''' EstatusCuenta, so positional callers must not assume the same order.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function EndEstatusCuenta(ByVal result As System.IAsyncResult, <System.Runtime.InteropServices.OutAttribute()> ByRef ListaCertificados As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.ListaCertificados, <System.Runtime.InteropServices.OutAttribute()> ByRef TransaccionID As Long) As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.CuentaEstatus
            Dim retVal As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.RespuestaEstatusCuenta = CType(Me,LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.Clientes).EndEstatusCuenta(result)
            ListaCertificados = retVal.ListaCertificados
            TransaccionID = retVal.TransaccionID
            ' As in the blocking overload, the out values are set only once the End call has
            ' returned a reply.
            Return retVal.Estatus
        End Function
        
        ''' <summary>
        ''' Begin delegate handed to InvokeAsync. inValues is the array built in EstatusCuentaAsync,
        ''' so slot 0 must hold the RFC and slot 1 the TransaccionID.
        ''' </summary>
        Private Function OnBeginEstatusCuenta(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim RFC As String = CType(inValues(0),String)
            Dim TransaccionID As Long = CType(inValues(1),Long)
            Return Me.BeginEstatusCuenta(RFC, TransaccionID, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' End delegate for InvokeAsync. The array it returns becomes e.Results, so its positions
        ''' (ListaCertificados, TransaccionID, Estatus) are the positions
        ''' EstatusCuentaCompletedEventArgs receives.
        ''' </summary>
        Private Function OnEndEstatusCuenta(ByVal result As System.IAsyncResult) As Object()
            Dim ListaCertificados As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.ListaCertificados = Nothing
            ' Nothing assigned to a Long gives 0; EndEstatusCuenta overwrites it before it is
            ' used.
            Dim TransaccionID As Long = Nothing
            Dim retVal As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.CuentaEstatus = Me.EndEstatusCuenta(result, ListaCertificados, TransaccionID)
            Return New Object() {ListaCertificados, TransaccionID, retVal}
        End Function
        
        ''' <summary>
        ''' Completion callback that InvokeAsync calls with an InvokeAsyncCompletedEventArgs as
        ''' state. EstatusCuentaCompletedEvent is the hidden backing field of the event, so with no
        ''' handler attached the args are never built and the results are dropped.
        ''' </summary>
        Private Sub OnEstatusCuentaCompleted(ByVal state As Object)
            If (Not (Me.EstatusCuentaCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.Clientes).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.Clientes).InvokeAsyncCompletedEventArgs)
                ' When the call failed, InvokeAsync puts the exception in e.Error, and that is the
                ' only way the caller learns of it.
                RaiseEvent EstatusCuentaCompleted(Me, New EstatusCuentaCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Passes Nothing as userState, so handlers will see e.UserState as Nothing.
        ''' </summary>
        Public Overloads Sub EstatusCuentaAsync(ByVal RFC As String, ByVal TransaccionID As Long)
            Me.EstatusCuentaAsync(RFC, TransaccionID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the call and returns at once; the result and any error reach the caller only
        ''' through EstatusCuentaCompleted. InvokeAsync creates an AsyncOperation for userState, so
        ''' the completion is posted to the synchronization context current at this call, such as a
        ''' form's UI thread.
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
            ' The order of the argument array here must match the indexes that
            ' OnBeginEstatusCuenta reads.
            MyBase.InvokeAsync(Me.onBeginEstatusCuentaDelegate, New Object() {RFC, TransaccionID}, Me.onEndEstatusCuentaDelegate, Me.onEstatusCuentaCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Contract implementation under a separate name. This leaves the name Registrar free for
        ''' the public overload that takes the unwrapped SolicitudRegistroCliente, and this method
        ''' is reached through the interface cast.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function Ecodex_Real_Clientes_Clientes_Registrar(ByVal request As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudRegistroCliente1) As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.RespuestaRegistroCliente Implements LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.Clientes.Registrar
            Return MyBase.Channel.Registrar(request)
        End Function
        
        ''' <summary>
        ''' Wraps the argument in a SolicitudRegistroCliente1, sends it through the interface, and
        ''' returns only the Respuesta member of the reply.
        ''' </summary>
        Public Function Registrar(ByVal SolicitudRegistroCliente As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudRegistroCliente) As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.ResultadoRegistroEmisor
            Dim inValue As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudRegistroCliente1 = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudRegistroCliente1()
            inValue.SolicitudRegistroCliente = SolicitudRegistroCliente
            Dim retVal As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.RespuestaRegistroCliente = CType(Me,LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.Clientes).Registrar(inValue)
            Return retVal.Respuesta
        End Function
        
        ''' <summary>
        ''' Starts the channel's asynchronous registration with the wrapped request; the
        ''' IAsyncResult belongs with EndRegistrar.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function Ecodex_Real_Clientes_Clientes_BeginRegistrar(ByVal request As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudRegistroCliente1, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.Clientes.BeginRegistrar
            Return MyBase.Channel.BeginRegistrar(request, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Builds the same wrapper as Registrar and starts the call through the interface cast.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function BeginRegistrar(ByVal SolicitudRegistroCliente As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudRegistroCliente, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim inValue As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudRegistroCliente1 = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudRegistroCliente1()
            inValue.SolicitudRegistroCliente = SolicitudRegistroCliente
            Return CType(Me,LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.Clientes).BeginRegistrar(inValue, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Finishes the channel call and returns the whole wrapped reply; EndRegistrar below
        ''' unwraps it.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function Ecodex_Real_Clientes_Clientes_EndRegistrar(ByVal result As System.IAsyncResult) As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.RespuestaRegistroCliente Implements LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.Clientes.EndRegistrar
            Return MyBase.Channel.EndRegistrar(result)
        End Function
        
        ''' <summary>
        ''' Returns only Respuesta from the reply of a call started by either BeginRegistrar.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function EndRegistrar(ByVal result As System.IAsyncResult) As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.ResultadoRegistroEmisor
            Dim retVal As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.RespuestaRegistroCliente = CType(Me,LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.Clientes).EndRegistrar(result)
            Return retVal.Respuesta
        End Function
        
        ''' <summary>
        ''' inValues holds the single element that RegistrarAsync puts in it.
        ''' </summary>
        Private Function OnBeginRegistrar(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim SolicitudRegistroCliente As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudRegistroCliente = CType(inValues(0),LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudRegistroCliente)
            Return Me.BeginRegistrar(SolicitudRegistroCliente, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' A one-element array, so RegistrarCompletedEventArgs finds the ResultadoRegistroEmisor at
        ''' index 0 of e.Results.
        ''' </summary>
        Private Function OnEndRegistrar(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.ResultadoRegistroEmisor = Me.EndRegistrar(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Same handler pattern as OnEstatusCuentaCompleted: nothing is built or raised when no
        ''' handler is attached.
        ''' </summary>
        Private Sub OnRegistrarCompleted(ByVal state As Object)
            If (Not (Me.RegistrarCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.Clientes).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.Clientes).InvokeAsyncCompletedEventArgs)
                RaiseEvent RegistrarCompleted(Me, New RegistrarCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub RegistrarAsync(ByVal SolicitudRegistroCliente As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudRegistroCliente)
            Me.RegistrarAsync(SolicitudRegistroCliente, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy delegate setup and InvokeAsync path as EstatusCuentaAsync, with a one-element
        ''' argument array.
        ''' </summary>
        Public Overloads Sub RegistrarAsync(ByVal SolicitudRegistroCliente As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudRegistroCliente, ByVal userState As Object)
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
        ''' Contract implementation for TokenCertificado under a separate name, leaving
        ''' TokenCertificado free for the unwrapped public overload.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function Ecodex_Real_Clientes_Clientes_TokenCertificado(ByVal request As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudTokenCertificado1) As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.RespuestaSolicitudTokenCertificado Implements LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.Clientes.TokenCertificado
            Return MyBase.Channel.TokenCertificado(request)
        End Function
        
        ''' <summary>
        ''' Wraps the request in SolicitudTokenCertificado1 and returns only the ClaveCertificado
        ''' member of the reply.
        ''' </summary>
        Public Function TokenCertificado(ByVal SolicitudTokenCertificado As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudTokenCertificado) As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.ClaveCertificado
            Dim inValue As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudTokenCertificado1 = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudTokenCertificado1()
            inValue.SolicitudTokenCertificado = SolicitudTokenCertificado
            Dim retVal As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.RespuestaSolicitudTokenCertificado = CType(Me,LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.Clientes).TokenCertificado(inValue)
            Return retVal.ClaveCertificado
        End Function
        
        ''' <summary>
        ''' Starts the channel's asynchronous token request; the IAsyncResult belongs with
        ''' EndTokenCertificado.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function Ecodex_Real_Clientes_Clientes_BeginTokenCertificado(ByVal request As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudTokenCertificado1, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.Clientes.BeginTokenCertificado
            Return MyBase.Channel.BeginTokenCertificado(request, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Builds the same wrapper as TokenCertificado and starts the call through the interface
        ''' cast.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function BeginTokenCertificado(ByVal SolicitudTokenCertificado As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudTokenCertificado, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim inValue As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudTokenCertificado1 = New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudTokenCertificado1()
            inValue.SolicitudTokenCertificado = SolicitudTokenCertificado
            Return CType(Me,LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.Clientes).BeginTokenCertificado(inValue, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Finishes the channel call and returns the whole wrapped reply.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function Ecodex_Real_Clientes_Clientes_EndTokenCertificado(ByVal result As System.IAsyncResult) As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.RespuestaSolicitudTokenCertificado Implements LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.Clientes.EndTokenCertificado
            Return MyBase.Channel.EndTokenCertificado(result)
        End Function
        
        ''' <summary>
        ''' Unwraps ClaveCertificado from the reply of a call started by either
        ''' BeginTokenCertificado.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function EndTokenCertificado(ByVal result As System.IAsyncResult) As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.ClaveCertificado
            Dim retVal As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.RespuestaSolicitudTokenCertificado = CType(Me,LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.Clientes).EndTokenCertificado(result)
            Return retVal.ClaveCertificado
        End Function
        
        ''' <summary>
        ''' Reads the single request that TokenCertificadoAsync placed at index 0.
        ''' </summary>
        Private Function OnBeginTokenCertificado(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim SolicitudTokenCertificado As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudTokenCertificado = CType(inValues(0),LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudTokenCertificado)
            Return Me.BeginTokenCertificado(SolicitudTokenCertificado, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' A one-element array, so the ClaveCertificado reaches TokenCertificadoCompletedEventArgs
        ''' at index 0 of e.Results.
        ''' </summary>
        Private Function OnEndTokenCertificado(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.ClaveCertificado = Me.EndTokenCertificado(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises TokenCertificadoCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnTokenCertificadoCompleted(ByVal state As Object)
            If (Not (Me.TokenCertificadoCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.Clientes).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.Clientes).InvokeAsyncCompletedEventArgs)
                RaiseEvent TokenCertificadoCompleted(Me, New TokenCertificadoCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub TokenCertificadoAsync(ByVal SolicitudTokenCertificado As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudTokenCertificado)
            Me.TokenCertificadoAsync(SolicitudTokenCertificado, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy delegate setup and InvokeAsync path as the other ...Async methods; the
        ''' completion is posted to the caller's synchronization context.
        ''' </summary>
        Public Overloads Sub TokenCertificadoAsync(ByVal SolicitudTokenCertificado As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Real.Clientes.SolicitudTokenCertificado, ByVal userState As Object)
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
    ''' Account status returned as the value of EstatusCuenta. The data contract serializer matches
    ''' it by the Name and Namespace given here, not by the class name, so those two values must
    ''' match the service's messages.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CuentaEstatus", [Namespace]:="http://Ecodex.WS.Model/2011/CFDI"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class CuentaEstatus
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds elements that were read during deserialization but are not declared here, so they
        ''' can be written back if the object is sent again. NonSerialized keeps this field out of
        ''' binary serialization.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets binary deserialization accept data that lacks this field, leaving it
        ''' Nothing; the same applies to Codigo and Estatus.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RFCField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodigoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EstatusField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A DataMember with no Order sorts before the ordered members, so the elements are written
        ''' as RFC, Codigo, Estatus.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property RFC() As String
            Get
                Return Me.RFCField
            End Get
            Set
                ' ReferenceEquals compares instances, not text. Assigning an equal string held in
                ' a different instance still raises PropertyChanged; assigning the same instance,
                ' or Nothing when the field is already Nothing, does not.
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
                ' Same reference check as RFC; raises PropertyChanged with "Codigo" only when the
                ' stored instance changes.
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
                ' Same reference check as RFC; raises PropertyChanged with "Estatus" only when the
                ' stored instance changes.
                If (Object.ReferenceEquals(Me.EstatusField, value) <> true) Then
                    Me.EstatusField = value
                    Me.RaisePropertyChanged("Estatus")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Raised by the three property setters, each with its own property name, so bound controls
        ''' can refresh.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so no check for Nothing is needed
        ''' here.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
