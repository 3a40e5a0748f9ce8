''' <summary>
''' Pairs an integer value with two names: a display name exposed through Name, and a separate
''' internal name. ToString returns the internal name rather than the display name, so a control
''' that lists items through ToString shows the internal name while a binding to Name shows the
''' display name.
''' </summary>
<Serializable(), System.ComponentModel.Bindable(True)> Public Class AFTListPairItem
    Private mValue As Integer
    Private mDisplayName As String
    Private mInternalName As String

    Public Sub New()
        mValue = 0
        mDisplayName = ""
        mInternalName = ""
    End Sub

    Public Sub New(ByVal sDisplayName As String, ByVal sInternalName As String, ByVal iID As Integer)
        mDisplayName = sDisplayName
        mInternalName = sInternalName
        mValue = iID
    End Sub

    <System.ComponentModel.Bindable(True)> Public Property Value() As Integer
        Get
            Return mValue
        End Get
        Set(ByVal Value As Integer)
            mValue = Value
        End Set
    End Property
    <System.ComponentModel.Bindable(True)> Public Property Name() As String
        Get
            If mDisplayName Is Nothing Then Return "" Else Return mDisplayName
        End Get
        Set(ByVal Value As String)
            mDisplayName = Value
        End Set
    End Property
    Public Property InternalName() As String
        Get
            ' Both name getters turn a null field into an empty string, but ToString reads the
            ' field directly, so it can return Nothing.
            If mInternalName Is Nothing Then Return "" Else Return mInternalName
        End Get
        Set(ByVal Value As String)
            mInternalName = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return mInternalName
    End Function

End Class
