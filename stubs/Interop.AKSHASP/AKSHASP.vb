' Stand-in for the HASP USB key interop library (Interop.AKSHASP): no key is ever found here.
Imports System.Runtime.InteropServices

Namespace AKSHASP

    ''' <summary>Status codes of the key API that this stand-in answers with.</summary>
    Friend Module HaspStatusCodes
        Friend Const StatusOk As Integer = 0
        ''' <summary>No key (container) was found.</summary>
        Friend Const ContainerNotFound As Integer = 7
        ''' <summary>A session that was never opened is closed.</summary>
        Friend Const AlreadyLoggedOut As Integer = 503
    End Module

    ''' <summary>The key's base COM interface, which the program's IHasp3 extends.</summary>
    <ComImport(), Guid("6F2B6C3E-52A4-4C1B-9B0E-3D4A1E8F2C71"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)>
    Public Interface IHasp2
    End Interface

    ''' <summary>The key application object: hands out features, keys and byte collections.</summary>
    Public Class HaspApplication

        Public Function FromProgNumFeature(ByVal featureNumber As Integer) As HaspFeature
            Return New HaspFeature(featureNumber)
        End Function

        Public ReadOnly Property ProgNumDefaultFeature As HaspFeature
            Get
                Return New HaspFeature(0)
            End Get
        End Property

        Public Function Hasp(ByVal feature As HaspFeature) As Hasp
            Return New Hasp(feature)
        End Function

        Public ReadOnly Property Collection As HaspCollection
            Get
                Return New HaspCollection()
            End Get
        End Property

    End Class

    ''' <summary>A feature number with its login options.</summary>
    Public Class HaspFeature

        Private ReadOnly mFeatureId As Integer
        Private mOptions As Integer

        Public Sub New(ByVal featureId As Integer)
            mFeatureId = featureId
        End Sub

        Public ReadOnly Property FeatureId As Integer
            Get
                Return mFeatureId
            End Get
        End Property

        ''' <summary>Adds and removes option flags; True when the options were taken.</summary>
        Public Function SetOptions(ByVal addOptions As Integer, ByVal removeOptions As Integer) As Boolean
            mOptions = (mOptions Or addOptions) And Not removeOptions
            Return True
        End Function

    End Class

    ''' <summary>A session with the key for one feature. No key is present, so login always fails.</summary>
    Public Class Hasp

        Private ReadOnly mFeature As HaspFeature

        Public Sub New(ByVal feature As HaspFeature)
            mFeature = feature
        End Sub

        Public Function Login(ByVal vendorCode As String) As Integer
            Return ContainerNotFound
        End Function

        Public Function Logout() As Integer
            Return AlreadyLoggedOut
        End Function

        Public Function IsLoggedIn() As Boolean
            Return False
        End Function

        ''' <summary>The format that asks for the key's description.</summary>
        Public ReadOnly Property KeyInfo As String
            Get
                Return "keyinfo"
            End Get
        End Property

        ''' <summary>The format that asks for the session's description.</summary>
        Public ReadOnly Property SessionInfo As String
            Get
                Return "sessioninfo"
            End Get
        End Property

        Public Function GetSessionInfo(ByVal format As String) As HaspData
            Return New HaspData(ContainerNotFound)
        End Function

        Public Function GetFile(Optional ByVal fileId As Integer = &HFFF0) As HaspFile
            Return New HaspFile(fileId)
        End Function

        Public Function HasLegacy() As Boolean
            Return False
        End Function

        Public Function GetLegacy() As HaspLegacy
            Return New HaspLegacy()
        End Function

        Public Function Encrypt(ByVal data As HaspCollection) As Integer
            Return ContainerNotFound
        End Function

        Public Function Decrypt(ByVal data As HaspCollection) As Integer
            Return ContainerNotFound
        End Function

    End Class

    ''' <summary>A memory file of the key. With no key, nothing can be read or written.</summary>
    Public Class HaspFile

        Private ReadOnly mFileId As Integer

        Public Sub New(ByVal fileId As Integer)
            mFileId = fileId
        End Sub

        ''' <summary>The position, in bytes, of the next read or write.</summary>
        Public Property FilePos As Integer

        Public Function IsLoggedIn() As Boolean
            Return False
        End Function

        ''' <summary>Size in bytes of a value of the given VarType code (17 is a byte).</summary>
        Public Function TypeSize(ByVal varTypeCode As Integer) As Integer
            Select Case varTypeCode
                Case 17 : Return 1
                Case 2, 11 : Return 2
                Case 3, 4 : Return 4
                Case 5, 20 : Return 8
                Case Else : Return 0
            End Select
        End Function

        Public Function FileSize() As HaspData
            Return New HaspData(ContainerNotFound)
        End Function

        Public Function ReadByte() As HaspData
            Return New HaspData(ContainerNotFound)
        End Function

        Public Function WriteByte(ByVal value As Byte) As Integer
            Return ContainerNotFound
        End Function

    End Class

    ''' <summary>The answer of a key call: its status and, on success, the value read.</summary>
    Public Class HaspData

        Private ReadOnly mStatus As Integer

        Public Sub New(ByVal status As Integer)
            mStatus = status
        End Sub

        Public ReadOnly Property Status As Integer
            Get
                Return mStatus
            End Get
        End Property

        Public ReadOnly Property [Byte] As Byte
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property [Integer] As Short
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property [Long] As Integer
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property [String] As String
            Get
                Return ""
            End Get
        End Property

    End Class

    ''' <summary>The key's legacy (older-generation) interface; never logged in here.</summary>
    Public Class HaspLegacy

        Public Function IsLoggedIn() As Boolean
            Return False
        End Function

        Public Function SetIdleTime(ByVal minutes As Short) As Integer
            Return ContainerNotFound
        End Function

    End Class

    ''' <summary>A list of bytes handed to Encrypt and Decrypt; Item is zero-based.</summary>
    Public Class HaspCollection

        Private ReadOnly mItems As New List(Of Byte)

        Public Sub Add(ByVal value As Byte)
            mItems.Add(value)
        End Sub

        Public Sub Clear()
            mItems.Clear()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mItems.Count
            End Get
        End Property

        Public Function Item(ByVal index As Integer) As Byte
            Return mItems(index)
        End Function

    End Class

End Namespace
