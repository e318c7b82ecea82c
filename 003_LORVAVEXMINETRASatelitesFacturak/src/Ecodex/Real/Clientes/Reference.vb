' Defines two data contracts for certificate information exchanged with a web service: one carries
' a certificate number, start and end dates and a status, all as plain strings, and the other a
' required Guid key with creation and expiration dates. Each property setter compares the incoming
' value with the stored one, and only when they differ does it store the value and raise
' PropertyChanged. This lets bound views or observers react to real changes only. Elements of the
' service contract that neither class declares are kept in ExtensionData, so they survive a
' read-then-write round trip.
Option Strict On
Option Explicit On


Namespace Ecodex.Real.Clientes
    
    ''' <summary>
    ''' All four certificate fields are strings, so no date parsing or status validation happens
    ''' here; values keep whatever text the service sent.
    ''' </summary>
    <System.Serializable(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CertificadoCargado", [Namespace]:="http://Ecodex.WS.Model/2011/CFDI"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class CertificadoCargado
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Excluded from [Serializable] binary serialization; the data contract serializer reaches
        ''' it through the ExtensionData property instead.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets a serialized stream that lacks this field still deserialize, leaving
        ''' the field Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NoCertificadoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FechaInicialField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FechaFinalField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EstatusField As String
        
        ''' <summary>
        ''' The data contract serializer fills this on read with elements it could not map to a
        ''' member, and writes them back on write.
        ''' </summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Without an Order this member is written before the members with explicit orders 1 to 3.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NoCertificado() As String
            Get
                Return Me.NoCertificadoField
            End Get
            Set
                ' ReferenceEquals compares identity, not text. An equal string held in a different
                ' instance still counts as a change and raises the event, while setting Nothing
                ' over Nothing raises nothing.
                If (Object.ReferenceEquals(Me.NoCertificadoField, value) <> true) Then
                    Me.NoCertificadoField = value
                    Me.RaisePropertyChanged("NoCertificado")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Order 1 places this element after NoCertificado in the serialized sequence, and
        ''' FechaFinal (2) and Estatus (3) follow it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=1)>  _
        Public Property FechaInicial() As String
            Get
                Return Me.FechaInicialField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FechaInicialField, value) <> true) Then
                    Me.FechaInicialField = value
                    Me.RaisePropertyChanged("FechaInicial")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=2)>  _
        Public Property FechaFinal() As String
            Get
                Return Me.FechaFinalField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FechaFinalField, value) <> true) Then
                    Me.FechaFinalField = value
                    Me.RaisePropertyChanged("FechaFinal")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=3)>  _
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
        ''' RaiseEvent does nothing when no handler is attached, so setters work without
        ''' subscribers.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so that derived classes can raise the notification for their own properties by
        ''' name.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ClaveCertificado", [Namespace]:="http://Ecodex.WS.Model/2011/CFDI"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class ClaveCertificado
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Unlike the date fields, this has no OptionalField, matching the IsRequired contract on
        ''' UUID.
        ''' </summary>
        Private UUIDField As System.Guid
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FechaCreacionField As Date
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FechaExpiracionField As Date
        
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' IsRequired makes deserialization fail when the incoming data has no UUID element. An
        ''' unset key is written as Guid.Empty rather than omitted.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)>  _
        Public Property UUID() As System.Guid
            Get
                Return Me.UUIDField
            End Get
            Set
                ' Guid.Equals compares values, so assigning the same key again raises no
                ' notification.
                If (Me.UUIDField.Equals(value) <> true) Then
                    Me.UUIDField = value
                    Me.RaisePropertyChanged("UUID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=1)>  _
        Public Property FechaCreacion() As Date
            Get
                Return Me.FechaCreacionField
            End Get
            Set
                ' Date.Equals compares ticks only, so assigning the same instant with a different
                ' Kind is not treated as a change.
                If (Me.FechaCreacionField.Equals(value) <> true) Then
                    Me.FechaCreacionField = value
                    Me.RaisePropertyChanged("FechaCreacion")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=2)>  _
        Public Property FechaExpiracion() As Date
            Get
                Return Me.FechaExpiracionField
            End Get
            Set
                ' Until it is set or deserialized, this holds Date.MinValue, the default for the
                ' Date type.
                If (Me.FechaExpiracionField.Equals(value) <> true) Then
                    Me.FechaExpiracionField = value
                    Me.RaisePropertyChanged("FechaExpiracion")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Passes the property name through unchanged, so callers must spell it exactly as the
        ''' property is declared.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
