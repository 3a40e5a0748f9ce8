Option Explicit On

Imports CodeBase
Imports System.Runtime.InteropServices

Namespace Global.AKSHASP

    ''' <summary>
    ''' ComImport with TypeIdentifier makes this an embedded interop type matched by its GUID.
    ''' Members fill vtable slots in declaration order after IHasp2's, so keep the order and the
    ''' DispIds unchanged.
    ''' </summary>
    <ComImport(), _
         Guid("BEE34654-8A21-492D-9FED-D86C0BEDC4BC"), _
         TypeIdentifier()> Public Interface IHasp3
        Inherits IHasp2

#Region "Members Documentation"

        ''' <summary>
        ''' Decrypt data with the key that is embedded to the object
        ''' </summary>
        ''' <param name=Collection>table with data to be decrypted</param>
        <DispId(4)> Function Decrypt(<[In], MarshalAs(UnmanagedType.IDispatch)> ByVal Collection As Object) As Integer

        ''' <summary>
        ''' Encrypts data with the key that is embedded to the object
        ''' </summary>
        ''' <param name=Collection>table with data to be encrypted</param>
        <DispId(5)> Function Encrypt(<[In], MarshalAs(UnmanagedType.IDispatch)> ByVal Collection As Object) As Integer

        ''' <summary>
        ''' Results from these members come back as late-bound IDispatch objects, so callers must
        ''' cast them or use late binding on them.
        ''' </summary>
        <DispId(8)> Function GetFile(<[In]> Optional ByVal FileId As Integer = &HFFF0) As <MarshalAs(UnmanagedType.IDispatch)> Object

        <DispId(9)> Function GetLegacy() As <MarshalAs(UnmanagedType.IDispatch)> Object

        ''' <summary>
        ''' Returns XML with the information about current session
        ''' </summary>
        <DispId(10)> Function GetSessionInfo(<[In], MarshalAs(UnmanagedType.BStr)> ByVal Format As String) As <MarshalAs(UnmanagedType.IDispatch)> Object

        <DispId(11)> Function HasLegacy() As Boolean

        <DispId(12)> Function IsLoggedIn() As Boolean
        <DispId(14)> ReadOnly Property KeyInfo() As <MarshalAs(UnmanagedType.BStr)> String

        ''' <summary>
        ''' Logs into a specified protection using given Vendor Code
        ''' </summary>
        ''' <param name=VendorCode>Vendor Code to be used</param>
        <DispId(15)> Function Login(<[In], MarshalAs(UnmanagedType.BStr)> ByVal VendorCode As String) As Integer

        <DispId(16)> Function Logout() As Integer
        <DispId(17)> ReadOnly Property SessionInfo() As <MarshalAs(UnmanagedType.BStr)> String

#End Region

    End Interface

End Namespace
