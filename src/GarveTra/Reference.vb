' A WCF proxy and its data contract for asking a service about an application by number.
' QuaneVanClient is built from configuration or from an explicit binding and address, then each
' call goes through the ClientBase channel. The reply comes back as an ApplicationInfo, read by
' the data contract serializer under the AFTeLicenseWeb contract namespace. ApplicationInfo keeps
' any elements it does not know in ExtensionData so they survive a round trip, and it raises
' PropertyChanged when a setter stores a different reference.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace GarveTra
    
    ''' <summary>
    ''' WCF client for the IQuaneVan contract. Each call forwards to the channel that ClientBase
    ''' creates from the chosen endpoint.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class QuaneVanClient
        Inherits System.ServiceModel.ClientBase(Of CodeBase.GarveTra.IQuaneVan)
        Implements CodeBase.GarveTra.IQuaneVan
        
        ''' <summary>
        ''' Takes the endpoint for IQuaneVan from the application configuration; ClientBase throws
        ''' if that configuration does not pick out a single endpoint.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Picks the endpoint element with this name from configuration.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Uses the named endpoint's binding but sends to the given address instead of the
        ''' configured one.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration at all; both binding and address come from the caller.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' The public name differs from the contract member it implements, so code holding the
        ''' IQuaneVan interface calls IxdeRia. The call blocks until the reply arrives, and faults
        ''' or timeouts surface as exceptions.
        ''' </summary>
        Public Function RENVEVIAGetApplicationInfo(ByVal AppNmuber As CodeBase.GarveTra.QuaneVanAppNumberEnum) As CodeBase.GarveTra.ApplicationInfo Implements CodeBase.GarveTra.IQuaneVan.IxdeRia
            Return MyBase.Channel.IxdeRia(AppNmuber)
        End Function
        
        Public Function RENVEVIAGetApplicationInfoAsync(ByVal AppNmuber As CodeBase.GarveTra.QuaneVanAppNumberEnum) As System.Threading.Tasks.Task(Of CodeBase.GarveTra.ApplicationInfo) Implements CodeBase.GarveTra.IQuaneVan.IxdeRiaAsync
            ' Hands back the channel's task without awaiting it, so any failure appears when the
            ' caller awaits the result.
            Return MyBase.Channel.IxdeRiaAsync(AppNmuber)
        End Function
    End Class
    
    ''' <summary>
    ''' Name and Namespace here must match the service's contract, or the serializer will not map
    ''' the reply's elements onto this class.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ApplicationInfo", [Namespace]:="http://schemas.datacontract.org/2004/07/AFTeLicenseWeb"),  _
     System.SerializableAttribute()>  _
    Public Class ApplicationInfo
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds reply elements this class does not declare, so they can be written back out;
        ''' NonSerialized keeps it out of binary serialization.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets binary deserialization accept data in which this field is absent,
        ''' leaving it Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MessageField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReleaseDateField As String
        
        ''' <summary>
        ''' Unlike the other members this is a Version object rather than a string, so the
        ''' serializer must read the reply into its parts.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReleaseVersionField As System.Version
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
            Get
                Return Me.extensionDataField
            End Get
            <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Message() As String
            <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
            Get
                Return Me.MessageField
            End Get
            <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
            Set
                ' The check compares references, not text: an equal string in another instance
                ' still counts as a change and raises the event, while the same instance or
                ' Nothing over Nothing does not.
                If (Object.ReferenceEquals(Me.MessageField, value) <> true) Then
                    Me.MessageField = value
                    Me.RaisePropertyChanged("Message")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Name() As String
            <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
            Get
                Return Me.NameField
            End Get
            <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
            Set
                If (Object.ReferenceEquals(Me.NameField, value) <> true) Then
                    Me.NameField = value
                    Me.RaisePropertyChanged("Name")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Number() As String
            <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
            Get
                Return Me.NumberField
            End Get
            <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
            Set
                If (Object.ReferenceEquals(Me.NumberField, value) <> true) Then
                    Me.NumberField = value
                    Me.RaisePropertyChanged("Number")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReleaseDate() As String
            <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
            Get
                Return Me.ReleaseDateField
            End Get
            <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
            Set
                If (Object.ReferenceEquals(Me.ReleaseDateField, value) <> true) Then
                    Me.ReleaseDateField = value
                    Me.RaisePropertyChanged("ReleaseDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReleaseVersion() As System.Version
            <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
            Get
                Return Me.ReleaseVersionField
            End Get
            <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
            Set
                If (Object.ReferenceEquals(Me.ReleaseVersionField, value) <> true) Then
                    Me.ReleaseVersionField = value
                    Me.RaisePropertyChanged("ReleaseVersion")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' With no handlers attached, RaiseEvent does nothing, so setters are safe to call
            ' before anyone subscribes.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
