' Defines the request and response shapes exchanged with a SOAP service through WCF. The
' data-contract classes are turned into XML elements by the DataContractSerializer, and the
' message-contract classes place either those objects or plain fields in the message body. The
' data-contract classes follow one pattern: values live in private backing fields, any XML
' elements the contract does not recognise are kept in ExtensionData so they survive a
' read-modify-write round trip, and PropertyChanged is raised only when a setter receives a
' different value. The message-contract classes expose public fields filled through their
' constructors, and the unwrapped ones each carry a single data-contract object. The event-args
' class returns the first slot of a results array after the base class has checked for an error or
' cancellation.
Option Strict On
Option Explicit On

Imports System
Imports System.Runtime.Serialization

Namespace Ecodex.Test.Clientes
    
    ''' <summary>
    ''' Response data contract. Emisor and Estatus set no Order, so the serializer writes them first
    ''' in alphabetical order, and ClaveCertificado, with Order 2, comes after them. The XML
    ''' therefore reads Emisor, Estatus, ClaveCertificado. DebuggerStepThrough makes the debugger
    ''' step over these members instead of into them.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ResultadoRegistroEmisor", [Namespace]:="http://Ecodex.WS.Model/2011/CFDI"),  _
     System.SerializableAttribute()>  _
    Public Class ResultadoRegistroEmisor
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Receives the XML elements this contract does not know about when reading, and gives them
        ''' back when writing. NonSerialized keeps it out of the binary serialization that the
        ''' Serializable attribute enables.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets binary deserialization of a stream that lacks this field succeed,
        ''' leaving it at its default of 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EmisorField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EstatusField As Short
        
        Private ClaveCertificadoField As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Test.Clientes.ClaveCertificado
        
        ''' <summary>
        ''' Browsable(false) hides this property from property grids and designer views, so only
        ''' Emisor, Estatus and ClaveCertificado show there.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Emisor() As Integer
            Get
                Return Me.EmisorField
            End Get
            Set
                ' Value-type comparison through Equals: assigning the value already held (for
                ' example 5 when it holds 5) stores nothing and raises no event.
                If (Me.EmisorField.Equals(value) <> true) Then
                    Me.EmisorField = value
                    Me.RaisePropertyChanged("Emisor")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Estatus() As Short
            Get
                Return Me.EstatusField
            End Get
            Set
                If (Me.EstatusField.Equals(value) <> true) Then
                    Me.EstatusField = value
                    Me.RaisePropertyChanged("Estatus")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' IsRequired makes the DataContractSerializer throw a SerializationException on read when
        ''' the ClaveCertificado element is absent. A null value is still written, as a nil element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public Property ClaveCertificado() As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Test.Clientes.ClaveCertificado
            Get
                Return Me.ClaveCertificadoField
            End Get
            Set
                ' Compares references, not contents. A different instance with equal data is still
                ' stored and raises the event, while reassigning the same instance does nothing.
                If (Object.ReferenceEquals(Me.ClaveCertificadoField, value) <> true) Then
                    Me.ClaveCertificadoField = value
                    Me.RaisePropertyChanged("ClaveCertificado")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Called by every setter in this class. RaiseEvent does nothing when no handler is
        ''' attached, so setting properties before anything binds is harmless.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Message contract with IsWrapped true. The body gets one SolicitudEstatusCuenta element in
    ''' the service namespace, holding RFC and then TransaccionID in the order given by Order 0 and
    ''' 1. EditorBrowsable Advanced can hide the type from IntelliSense listings.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="SolicitudEstatusCuenta", WrapperNamespace:="http://Ecodex.WS.Model/2011/CFDI", IsWrapped:=true)>  _
    Public Class SolicitudEstatusCuenta
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://Ecodex.WS.Model/2011/CFDI", Order:=0)>  _
        Public RFC As String
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://Ecodex.WS.Model/2011/CFDI", Order:=1)>  _
        Public TransaccionID As Long
        
        ''' <summary>
        ''' Copies both arguments as given, with no checks; a null RFC goes into the message
        ''' unchanged.
        ''' </summary>
        Public Sub New(ByVal RFC As String, ByVal TransaccionID As Long)
            MyBase.New
            Me.RFC = RFC
            Me.TransaccionID = TransaccionID
        End Sub
    End Class
    
    ''' <summary>
    ''' Request data contract. None of its members sets Order, so they are written alphabetically:
    ''' Emisor, Integrador, TransaccionId.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="SolicitudRegistroCliente", [Namespace]:="http://Ecodex.WS.Model/2011/CFDI"),  _
     System.SerializableAttribute()>  _
    Public Class SolicitudRegistroCliente
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EmisorField As Emisor
        
        ''' <summary>
        ''' OptionalField, like its siblings, lets older binary streams without this field load with
        ''' the value 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IntegradorField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TransaccionIdField As Long
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Emisor() As Emisor
            Get
                Return Me.EmisorField
            End Get
            Set
                ' Emisor is compared by identity here. Changing properties on the existing Emisor
                ' object in place raises no PropertyChanged from this class; only swapping in
                ' another instance does.
                If (Object.ReferenceEquals(Me.EmisorField, value) <> true) Then
                    Me.EmisorField = value
                    Me.RaisePropertyChanged("Emisor")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Integrador() As Long
            Get
                Return Me.IntegradorField
            End Get
            Set
                ' Long values compare by value, so setting the same number again is ignored.
                If (Me.IntegradorField.Equals(value) <> true) Then
                    Me.IntegradorField = value
                    Me.RaisePropertyChanged("Integrador")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TransaccionId() As Long
            Get
                Return Me.TransaccionIdField
            End Get
            Set
                If (Me.TransaccionIdField.Equals(value) <> true) Then
                    Me.TransaccionIdField = value
                    Me.RaisePropertyChanged("TransaccionId")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' IsWrapped false: no wrapper element is emitted. The body holds the SolicitudRegistroCliente
    ''' data-contract element directly, and that single member at Order 0 is the whole payload.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class SolicitudRegistroCliente1
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://Ecodex.WS.Model/2011/CFDI", Order:=0)>  _
        Public SolicitudRegistroCliente As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Test.Clientes.SolicitudRegistroCliente
        
        ''' <summary>
        ''' Stores the given request object by reference; later changes to that object are still
        ''' visible when the message is sent.
        ''' </summary>
        Public Sub New(ByVal SolicitudRegistroCliente As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Test.Clientes.SolicitudRegistroCliente)
            MyBase.New
            Me.SolicitudRegistroCliente = SolicitudRegistroCliente
        End Sub
    End Class
    
    ''' <summary>
    ''' Data contract whose members serialize as ClaveEmisor and then RFC, in alphabetical order,
    ''' since neither sets Order.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="SolicitudTokenCertificado", [Namespace]:="http://Ecodex.WS.Model/2011/CFDI"),  _
     System.SerializableAttribute()>  _
    Public Class SolicitudTokenCertificado
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ClaveEmisorField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RFCField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ClaveEmisor() As String
            Get
                Return Me.ClaveEmisorField
            End Get
            Set
                ' Strings are compared by reference here. An equal string from another source
                ' still counts as a change and raises the event.
                If (Object.ReferenceEquals(Me.ClaveEmisorField, value) <> true) Then
                    Me.ClaveEmisorField = value
                    Me.RaisePropertyChanged("ClaveEmisor")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property RFC() As String
            Get
                Return Me.RFCField
            End Get
            Set
                If (Object.ReferenceEquals(Me.RFCField, value) <> true) Then
                    Me.RFCField = value
                    Me.RaisePropertyChanged("RFC")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Unwrapped message contract, like SolicitudRegistroCliente1. The SolicitudTokenCertificado
    ''' data contract is the body's only element, with no wrapper around it.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class SolicitudTokenCertificado1
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://Ecodex.WS.Model/2011/CFDI", Order:=0)>  _
        Public SolicitudTokenCertificado As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Test.Clientes.SolicitudTokenCertificado
        
        Public Sub New(ByVal SolicitudTokenCertificado As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Test.Clientes.SolicitudTokenCertificado)
            MyBase.New
            Me.SolicitudTokenCertificado = SolicitudTokenCertificado
        End Sub
    End Class
    
    ''' <summary>
    ''' Passed to completion handlers of the asynchronous token call. The base
    ''' AsyncCompletedEventArgs keeps the error, the cancellation flag and the caller's state, while
    ''' this class keeps the raw results array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class TokenCertificadoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Output values of the completed operation; slot 0 is the return value that Result reads.
        ''' </summary>
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Test.Clientes.ClaveCertificado
            Get
                ' Throws before the cast if the call failed or was cancelled. The base method
                ' wraps Error in a TargetInvocationException, or throws InvalidOperationException
                ' when Cancelled is true, so handlers should check Error or Cancelled before
                ' reading Result.
                Me.RaiseExceptionIfNecessary
                ' CType converts slot 0 to ClaveCertificado; a Nothing in that slot comes back as
                ' Nothing.
                Return CType(Me.results(0),LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Ecodex.Test.Clientes.ClaveCertificado)
            End Get
        End Property
    End Class
    
End Namespace
