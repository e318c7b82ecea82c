' Defines the request and response shapes exchanged with the client-registration SOAP service in
' the Real namespace. The data-contract classes ResultadoRegistroEmisor, SolicitudRegistroCliente
' and SolicitudTokenCertificado hold the payload, and each raises PropertyChanged when a setter
' stores a different value. The message-contract classes either wrap those payloads as the SOAP
' body or carry RFC and TransaccionID directly. TokenCertificadoCompletedEventArgs hands the
' result of an asynchronous token call back to the caller as a ClaveCertificado. Every contract
' uses the same XML namespace, so the element names and member order here must match the service's
' schema for messages to serialize and deserialize.
Option Strict On
Option Explicit On

Imports System
Imports System.Runtime.Serialization
Imports System.ServiceModel

Namespace Ecodex.Real.Clientes
    
    ''' <summary>
    ''' Result of an issuer registration. Emisor and Estatus have no Order, so the serializer writes
    ''' them first in alphabetical order, followed by ClaveCertificado at Order 2. ClaveCertificado
    ''' is IsRequired, so a response without that element fails deserialization instead of leaving
    ''' the property Nothing.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="ResultadoRegistroEmisor", [Namespace]:="http://Ecodex.WS.Model/2011/CFDI"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class ResultadoRegistroEmisor
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds XML elements that the contract does not declare, so a deserialized object sent
        ''' back to the service still carries them. NonSerialized keeps this field out of binary
        ''' serialization, so it survives only data-contract round trips.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets binary deserialization accept a stream that lacks this field, and the
        ''' field then keeps its default of 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EmisorField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EstatusField As Short
        
        ''' <summary>
        ''' Unlike the other fields, this one has no OptionalField, which matches the IsRequired
        ''' flag on its property.
        ''' </summary>
        Private ClaveCertificadoField As eFacturasWinForms.Ecodex.Real.Clientes.ClaveCertificado
        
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
                ' Equals on the Integer means that assigning the current value raises no
                ' PropertyChanged. For example, setting 5 over 5 is ignored, while setting 5 over
                ' 6 stores the value and notifies.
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
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public Property ClaveCertificado() As eFacturasWinForms.Ecodex.Real.Clientes.ClaveCertificado
            Get
                Return Me.ClaveCertificadoField
            End Get
            Set
                ' ReferenceEquals compares identity, not contents. Assigning a different but equal
                ' ClaveCertificado instance still stores it and notifies, and assigning Nothing
                ' over Nothing does nothing.
                If (Object.ReferenceEquals(Me.ClaveCertificadoField, value) <> true) Then
                    Me.ClaveCertificadoField = value
                    Me.RaisePropertyChanged("ClaveCertificado")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Shared by every setter, and each calls it only after the field is updated. RaiseEvent
        ''' does nothing when no handler is attached, and being Protected lets derived types notify
        ''' for their own properties.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Wrapped message: RFC and then TransaccionID (Order 0 and 1) are written as children of a
    ''' SolicitudEstatusCuenta element in the service namespace. They must stay in that order to
    ''' match the service.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="SolicitudEstatusCuenta", WrapperNamespace:="http://Ecodex.WS.Model/2011/CFDI", IsWrapped:=true),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class SolicitudEstatusCuenta
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://Ecodex.WS.Model/2011/CFDI", Order:=0)>  _
        Public RFC As String
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://Ecodex.WS.Model/2011/CFDI", Order:=1)>  _
        Public TransaccionID As Long
        
        ''' <summary>
        ''' Fills both body members. This is the only constructor, so callers must supply both
        ''' values up front.
        ''' </summary>
        Public Sub New(ByVal RFC As String, ByVal TransaccionID As Long)
            MyBase.New
            Me.RFC = RFC
            Me.TransaccionID = TransaccionID
        End Sub
    End Class
    
    ''' <summary>
    ''' Registration request payload. None of its members sets Order or IsRequired, so they
    ''' serialize alphabetically (Emisor, Integrador, TransaccionId) and any of them may be absent
    ''' when read.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="SolicitudRegistroCliente", [Namespace]:="http://Ecodex.WS.Model/2011/CFDI"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class SolicitudRegistroCliente
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EmisorField As eFacturasWinForms.Ecodex.Real.Clientes.Emisor
        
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
        Public Property Emisor() As eFacturasWinForms.Ecodex.Real.Clientes.Emisor
            Get
                Return Me.EmisorField
            End Get
            Set
                ' The nested Emisor is replaced and announced only when a different instance is
                ' assigned. Edits made inside the existing Emisor object raise nothing here.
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
    ''' Unwrapped message: with IsWrapped false, the SolicitudRegistroCliente data contract becomes
    ''' the top-level element of the body itself, with no extra operation wrapper around it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class SolicitudRegistroCliente1
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://Ecodex.WS.Model/2011/CFDI", Order:=0)>  _
        Public SolicitudRegistroCliente As eFacturasWinForms.Ecodex.Real.Clientes.SolicitudRegistroCliente
        
        Public Sub New(ByVal SolicitudRegistroCliente As eFacturasWinForms.Ecodex.Real.Clientes.SolicitudRegistroCliente)
            MyBase.New
            Me.SolicitudRegistroCliente = SolicitudRegistroCliente
        End Sub
    End Class
    
    ''' <summary>
    ''' Token request payload that carries the issuer key and the RFC as strings. With no Order set,
    ''' they serialize as ClaveEmisor and then RFC, and either may be missing on read.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="SolicitudTokenCertificado", [Namespace]:="http://Ecodex.WS.Model/2011/CFDI"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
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
                ' For strings, ReferenceEquals means that equal text held in a separate string
                ' instance still counts as a change and raises PropertyChanged.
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
    ''' Same unwrapped pattern as SolicitudRegistroCliente1: the SolicitudTokenCertificado element
    ''' is placed directly in the body.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class SolicitudTokenCertificado1
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://Ecodex.WS.Model/2011/CFDI", Order:=0)>  _
        Public SolicitudTokenCertificado As eFacturasWinForms.Ecodex.Real.Clientes.SolicitudTokenCertificado
        
        Public Sub New(ByVal SolicitudTokenCertificado As eFacturasWinForms.Ecodex.Real.Clientes.SolicitudTokenCertificado)
            MyBase.New
            Me.SolicitudTokenCertificado = SolicitudTokenCertificado
        End Sub
    End Class
    
    ''' <summary>
    ''' Delivers the outcome of an asynchronous token request. The base class keeps the exception,
    ''' the cancellation flag and the user state, and this class keeps the raw results array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class TokenCertificadoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Untyped results from the completed call. Result reads only index 0.
        ''' </summary>
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As eFacturasWinForms.Ecodex.Real.Clientes.ClaveCertificado
            Get
                ' Throws before results is touched when the call failed (Error is set) or was
                ' cancelled. A caller reading Result after an error therefore gets that failure
                ' instead of a cast on missing data.
                Me.RaiseExceptionIfNecessary
                ' Under Option Strict, CType throws InvalidCastException if element 0 is not a
                ' ClaveCertificado, and Nothing passes through as Nothing.
                Return CType(Me.results(0),eFacturasWinForms.Ecodex.Real.Clientes.ClaveCertificado)
            End Get
        End Property
    End Class
    
End Namespace
