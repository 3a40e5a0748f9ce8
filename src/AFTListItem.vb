''' <summary>
''' Pairs an integer value with a name for list and data-binding use; ToString returns the name, so
''' list controls that display items through ToString show it. Equals treats two items as equal only
''' when both have the same runtime type and match on both value and name.
''' </summary>
<Serializable(), System.ComponentModel.Bindable(True)> Public Class AFTListItem
    Private mValue As Integer
    Private mName As String

    Public Sub New()
        mValue = 0
        mName = ""
    End Sub

    Public Sub New(ByVal sName As String, ByVal iID As Integer)
        mName = sName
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
            If mName Is Nothing Then Return "" Else Return mName
        End Get
        Set(ByVal Value As String)
            mName = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return mName
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' A database null, or an object of any other runtime type (a subclass included), is never
        ' equal, so the late-bound reads below only ever see this same type.
        If obj Is Nothing OrElse IsDBNull(obj) = True OrElse obj.GetType IsNot Me.GetType() Then
            Return False
        Else
            If obj.Value = Me.mValue AndAlso obj.Name = Me.mName Then Return True Else Return False
        End If
    End Function
End Class
