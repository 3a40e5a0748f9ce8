' Wraps a native licensing library called through P/Invoke with the cdecl convention. Strings go
' in as UTF-8 byte arrays and come back as pointers read as ANSI text. init opens the library with
' an XML settings block built by ConstructXMLVariableTag and computes SecurityOffset, which every
' instance method except ApplicationEndPSL subtracts from the library's return code. The shared
' GetErrorMessage and GetLibVersion return raw codes, and ApplicationEndPSL closes the library.
' ToStringEnums turns the status enums into display text through their Description attributes.
Option Strict Off
Option Explicit On
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Xml
Friend Class ShaferPassive
    Public ApplicationTxnID As UInteger = 0
    ''' <summary>
    ''' Set only by init, and only when X, Y and Z are all non-zero; otherwise it keeps its earlier
    ''' value, starting at 0.
    ''' </summary>
    Private SecurityOffset As UInteger = 0

    ''' <summary>
    ''' GetFeatureStatus hands back its status as a plain Integer, not as this enum.
    ''' </summary>
    Public Enum FEATSTATUS
        FEATSTATUS_EXPIRED = -5
        FEATSTATUS_UNAUTH = -4
        FEATSTATUS_DENIED = -3
        FEATSTATUS_UNKNOWN = -2
        FEATSTATUS_ERROR = -1
        FEATSTATUS_UNSET = 0
        FEATSTATUS_AUTH = 1
    End Enum
    ''' <summary>
    ''' The Description text on each member is what ToStringEnums returns, so PROD_INTRIAL gives
    ''' "InTrial". Positive values are working states, and negative ones fall in the separate ranges
    ''' labelled by the section comments.
    ''' </summary>
    Public Enum LicenseStatus
        ' License Activation
        <Description("NetworkMaster")> PROD_NETWORK_MASTER = 16
        <Description("ActivatedNetworkLTCO")> PROD_NETWORK_LTCO = 15
        <Description("ActivatedNetwork")> PROD_NETWORK = 14
        <Description("ActivatedConcurrent")> PROD_CONCURRENT = 3
        <Description("InTrial")> PROD_INTRIAL = 2
        <Description("Authorized")> PROD_AUTHORIZED = 1 ' Product is unlocked
        <Description("Undetermined")> PROD_UNDETERMINED = 0
        <Description("Product has expired")> PROD_PRODEXPIRED = -1
        <Description("Backtime Counter Tripped")> PROD_BTCOUNTER = -2
        <Description("Feature not Authorised")> PROD_FAETURESWICHEDOFF = -3
        <Description("Feature/Product not Found")> PROD_PRODFEATNOTFOUND = -4
        <Description("License doesn't verify")> PROD_LICENSE_DOESNT_VERIFY = -5
        <Description("Returned license to server")> PROD_RETURNED_LICENSE = -6
        <Description("Date set back too far")> PROD_DATE_SET_BACK_TOO_FAR = -7
        <Description("Product in Invalid State")> PROD_INVALID_STATE = -8

        'Local Concurrent errors
        <Description("No Available Licenses")> PROD_NO_LICENSES = -50
        <Description("Daemon Failed to Verify")> PROD_DAEMON_VERIFY_FAILURE = -51
        <Description("Daemon System ID Failure")> PROD_DAEMON_SYSTEMID_FAILURE = -52

        ' Activation Errors
        <Description("Product is InActive")> PROD_PRODINACTIVE = -110 ' One of the diactivation errors
        <Description("Invalid Trial Period")> PROD_INVALIDTRIAL = -111 ' Trial outside allowed range
        <Description("ComputerID has already been activated")> PROD_COMPUTERIDALREADYACTIVE = -112 ' This computer has already been activated
        <Description("Trial Expired")> PROD_EXPIRED = -113
        <Description("LicenseCode is inactive")> PROD_LCINACTIVE = -114
        <Description("Number of Allowed Activations Exceeded")> PROD_NOT_AUTHORIZED = -115
        <Description("Subscription Expired")> PROD_SUBSCRIPTION_EXPIRED = -116
        <Description("Duplicate Device ID")> PROD_DUPLICATE_DEVICE = -117

        ' Network errors
        <Description("Too Many Heartbeats Missed (Network)")> PROD_MISSED_HEARTBEATS = -200
        <Description("Seat Revoked By Daemon")> PROD_SEAT_REVOKED = -201
    End Enum

    ''' <summary>
    ''' Each entry point returns an integer status code; text outputs arrive as pointers that the
    ''' wrapper methods release with PSLFree.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("trial.dll", CallingConvention:=System.Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Function PSLLibOpen(ByVal XMLParms As Byte()) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("trial.dll", CallingConvention:=System.Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Function PSLLibClose() As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("trial.dll", CallingConvention:=System.Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Function PSLGetErrorMsg(ByVal pslErrorNo As Integer, <System.Runtime.InteropServices.Out()> ByRef errMsg As IntPtr) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("trial.dll", CallingConvention:=System.Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Function PSLGetFilepath(ByVal extension As Byte(), <System.Runtime.InteropServices.Out()> ByRef filepath As IntPtr) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("trial.dll", CallingConvention:=System.Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Function PSLValidateLibrary(ByVal customerID As Integer, ByVal productID As Integer) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("trial.dll", CallingConvention:=System.Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Function PSLGetVersion(<System.Runtime.InteropServices.Out()> ByRef Version As IntPtr) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("trial.dll", CallingConvention:=System.Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Function PSLGetComputerID(<System.Runtime.InteropServices.Out()> ByRef ComputerID As IntPtr) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("trial.dll", CallingConvention:=System.Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Function PSLGetLicenseStatus(<System.Runtime.InteropServices.Out()> ByRef LicenseStatus As Integer) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("trial.dll", CallingConvention:=System.Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Function PSLGetLicenseCode(<System.Runtime.InteropServices.Out()> ByRef clientID As IntPtr) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("trial.dll", CallingConvention:=System.Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Function PSLImportLicense(ByVal clientID As Byte(), ByRef licenseStatus As Integer, ByVal licenseContainer As Byte()) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("trial.dll", CallingConvention:=System.Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Function PSLGetFeatureStatus(ByVal featureName As Byte(), ByRef featureStatus As Integer) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("trial.dll", CallingConvention:=System.Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Function PSLGetUDFValue(ByVal UDFName As Byte(), <System.Runtime.InteropServices.Out()> ByRef UDFValue As IntPtr) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("trial.dll", CallingConvention:=System.Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Function PSLGetNumbAvailProc(ByRef noProcs As Integer, ByRef availProc As Integer) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("trial.dll", CallingConvention:=System.Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Function PSLFree(ByVal memptr As IntPtr) As Integer
    End Function

    Public Function init(ByVal CustomerID As Integer, ByVal ProductID As Integer, ByVal X As UInteger, ByVal Y As UInteger, ByVal Z As UInteger,
                         ClientID As String, ByRef BadImage As Boolean) As Integer
        ' Random.Next(1, 500) yields 1 to 499. The key goes to the library as SecurityValue and
        ' also feeds the offset: key 7 with X 100, Y 3 and Z 10 gives 100 + (21 Mod 10) = 101.
        Dim r1 As New Random()
        Dim SecurityKey As UInteger = r1.Next(1, 500)
        Dim res As Object = 0
        Dim ConfigurationParameters As Dictionary(Of String, String) = New Dictionary(Of String, String)()
        If X <> 0 AndAlso Y <> 0 AndAlso Z <> 0 Then
            SecurityOffset = CalculateSecurityOffSet(SecurityKey, X, Y, Z)
        End If

        ConfigurationParameters.Add("SecurityValue", SecurityKey.ToString())
        ConfigurationParameters.Add("LicenseCode", ClientID)
        ConfigurationParameters.Add("LogLevel", "4")
        ConfigurationParameters.Add("WorkGroup", "")
        ConfigurationParameters.Add("MaxLogSize", "15000000")
        ConfigurationParameters.Add("LogQLen", "300")
        ' The work directory ends in EncryptAndHex(ClientID), so each license code gets its own
        ' folder under the roaming application data folder.
        ConfigurationParameters.Add("WorkDir", Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\BrimeRia\Trial\" & EncryptAndHex(ClientID))

        ' Produces a "data" root holding one PSLXMLParams element, with one child element per
        ' dictionary entry.
        Dim XMLParms As Object = ConstructXMLVariableTag(ConfigurationParameters, "PSLXMLParams")
        Dim XMLBytes As Object = System.Text.Encoding.UTF8.GetBytes(If(Object.Equals(XMLParms, Nothing), "", XMLParms))

        Try

            res = PSLLibOpen(XMLBytes)
            ' A negative open code is returned as is, without subtracting SecurityOffset.
            If res < 0 Then Return res
        Catch ex As BadImageFormatException
            BadImage = True
            Return res
        End Try

        res = PSLValidateLibrary(CustomerID, ProductID)
        ' Only the validation code is adjusted by the offset here.
        Return res - CInt(SecurityOffset)

    End Function

    Public Function ApplicationEndPSL() As Integer
        Dim res As Object = 0
        ' The close code is returned without offset adjustment.
        res = PSLLibClose()
        Return res
    End Function
    Public Function GetFilePath(ByVal Extension As String, ByRef Path As String) As Integer
        Dim res As Object = 0
        Dim pStringPtr As New IntPtr

        Dim pExtension As Object
        pExtension = System.Text.Encoding.UTF8.GetBytes(If(Object.Equals(Extension, Nothing), "", Extension))

        res = PSLGetFilepath(pExtension, pStringPtr)
        res -= CInt(SecurityOffset)
        ' PtrToStringAnsi returns Nothing for a zero pointer. The pointer is read before the
        ' status is tested and freed only when the adjusted code is non-negative.
        Path = Runtime.InteropServices.Marshal.PtrToStringAnsi(pStringPtr)

        If (res >= 0) Then
            PSLFree(pStringPtr)
        End If

        Return res
    End Function

    Public Function GetComputerID(<System.Runtime.InteropServices.Out()> ByRef ComputerID As String) As Integer
        Dim res As Object = 0
        Dim pStringPtr As New IntPtr
        res = PSLGetComputerID(pStringPtr)
        res -= CInt(SecurityOffset)
        ' Same pointer handling as GetFilePath.
        ComputerID = Runtime.InteropServices.Marshal.PtrToStringAnsi(pStringPtr)

        If (res >= 0) Then
            PSLFree(pStringPtr)
        End If

        Return res
    End Function

    Public Function GetLicenseStatus(ByRef LicenseStatus As Integer) As Integer
        Dim res As Object = 0
        ' The status itself comes back through the ByRef argument; only the return code is
        ' offset-adjusted.
        res = PSLGetLicenseStatus(LicenseStatus)
        res -= CInt(SecurityOffset)
        Return res
    End Function


    Public Function ImportLicense(ByVal ClientID As String, ByRef LicenseStatus As Integer, ByVal LicenseContainer As String) As Integer
        Dim res As Object = 0

        Dim cID As Object = System.Text.Encoding.UTF8.GetBytes(If(Object.Equals(ClientID, Nothing), "", ClientID))
        Dim lContainer As Object = System.Text.Encoding.UTF8.GetBytes(If(Object.Equals(LicenseContainer, Nothing), "", LicenseContainer))

        ' An empty ClientID or LicenseContainer is passed as a null array. A Nothing string
        ' instead becomes an empty array, because Object.Equals compares string values and Nothing
        ' does not equal "".
        res = PSLImportLicense(CType(If(Object.Equals(ClientID, ""), Nothing, cID), Byte()), LicenseStatus, CType(If(Object.Equals(LicenseContainer, ""), Nothing, lContainer), Byte()))

        res -= CInt(SecurityOffset)
        Return res
    End Function
    Public Function GetFeatureStatus(ByVal featureName As String, ByRef featureStatus As Integer) As Integer
        Dim res As Object = 0
        Dim FeatureNameBytes As Object = System.Text.Encoding.UTF8.GetBytes(If(Object.Equals(featureName, Nothing), "", featureName))
        res = PSLGetFeatureStatus(FeatureNameBytes, featureStatus)
        res -= CInt(SecurityOffset)

        Return res
    End Function
    Public Function GetAAFieldValue(ByVal Fieldname As String, ByRef FieldValue As String) As Integer
        Dim res As Object = 0
        Dim FieldValuePtr As New IntPtr
        Dim FieldNameBytes As Object = System.Text.Encoding.UTF8.GetBytes(If(Object.Equals(Fieldname, Nothing), "", Fieldname))
        ' Reads a value by field name, with the same pointer handling as GetFilePath.
        res = PSLGetUDFValue(FieldNameBytes, FieldValuePtr)
        res -= CInt(SecurityOffset)
        FieldValue = Runtime.InteropServices.Marshal.PtrToStringAnsi(FieldValuePtr)

        If (res >= 0) Then
            PSLFree(FieldValuePtr)
        End If

        Return res
    End Function
    Public Function GetNumbAvailProc(ByRef Maximum As Integer, ByRef Available As Integer) As Integer
        Dim res As Object = 0

        ' Maximum and Available are filled by the library; only the return code is
        ' offset-adjusted.
        res = PSLGetNumbAvailProc(Maximum, Available)
        res -= CInt(SecurityOffset)

        Return res
    End Function

    ''' <summary>
    ''' Shared, so no SecurityOffset applies and the library's code is returned raw; it can be
    ''' called without an instance.
    ''' </summary>
    Public Shared Function GetErrorMessage(ByVal ErrorCode As Integer, ByRef ErrorMessage As String) As Integer
        Dim res As Object = 0
        Dim pStringPtr As New IntPtr
        res = PSLGetErrorMsg(ErrorCode, pStringPtr)

        ErrorMessage = Runtime.InteropServices.Marshal.PtrToStringAnsi(pStringPtr)

        If (res >= 0) Then
            PSLFree(pStringPtr)
        End If

        Return res
    End Function

    Public Shared Function GetLibVersion(ByRef Version As String) As Integer
        Dim res As Object = 0
        Dim pStringPtr As New IntPtr
        ' Same raw-code and pointer handling as GetErrorMessage.
        res = PSLGetVersion(pStringPtr)

        Version = Runtime.InteropServices.Marshal.PtrToStringAnsi(pStringPtr)

        If (res >= 0) Then
            PSLFree(pStringPtr)
        End If

        Return res
    End Function

    ''' <summary>
    ''' Looks up the enum member by its name and returns its Description text, or plain ToString
    ''' when the member has none. An undefined value such as 99 cast to LicenseStatus names no
    ''' member, so GetMember finds nothing and "99" is returned.
    ''' </summary>
    Public Shared Function ToStringEnums(ByVal en As [Enum]) As String

        Dim enumType As Type = en.[GetType]()
        Dim memInfo As MemberInfo() = enumType.GetMember(en.ToString())

        If memInfo IsNot Nothing AndAlso memInfo.Length > 0 Then
            Dim attrs = memInfo(0).GetCustomAttributes(GetType(DescriptionAttribute), False)

            If attrs IsNot Nothing AndAlso attrs.Length > 0 Then
                Return (CType(attrs(0), DescriptionAttribute)).Description
            End If
        End If

        Return en.ToString
    End Function

#Region "XML Variable block"
    ''' <summary>
    ''' Each key becomes an element name and each value its InnerText, which escapes markup
    ''' characters. CreateElement sits outside the Try, so a key that is not a valid XML name throws
    ''' from here.
    ''' </summary>
    Public Function ConstructXMLVariableTag(ByVal ValuePair As Dictionary(Of String, String), ByVal TagName As String) As String
        Dim doc As New XmlDocument
        Dim rootNode As Object = doc.CreateElement("data")
        doc.AppendChild(rootNode)
        Dim varNode As Object = doc.CreateElement(TagName)
        rootNode.AppendChild(varNode)
        For Each kvp As Object In ValuePair
            Dim newElement As XmlElement = doc.CreateElement(kvp.Key.ToString)
            Try
                newElement.InnerText = kvp.Value.ToString
                varNode.AppendChild(newElement)
            Catch ex As Exception
                ' A value whose ToString fails, such as Nothing, makes the method return the
                ' exception text instead of XML, and init passes that text to the library
                ' unchanged.
                Return ex.ToString
            End Try
        Next
        Return doc.OuterXml

    End Function

    Function CalculateSecurityOffSet(ByVal SecurityRandom As UInteger, ByVal X As UInteger, ByVal Y As UInteger, ByVal Z As UInteger) As UInteger
        ' Random 250 with X 5, Y 4 and Z 7 gives 5 + (1000 Mod 7) = 5 + 6 = 11. init calls this
        ' only when Z is non-zero, so the Mod never divides by zero.
        Return X + ((SecurityRandom * Y) Mod Z)
    End Function
#End Region

End Class
