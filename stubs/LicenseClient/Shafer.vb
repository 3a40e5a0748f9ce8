' Stand-in for the online licence client (the activation / feature-checkout library): no licence
' service stands behind it, so it grants nothing and every licence request is refused.
Imports System.ComponentModel
Imports System.Reflection

''' <summary>
''' The licence client. Every call that would activate, read, check out or record a licence or
''' feature answers NSAERROR_NO_LICENSE; feature states come back FEATSTATUS_DENIED and the licence
''' state PROD_UNDETERMINED. Only init (once per client) and the end of the session succeed.
''' </summary>
Public Class Shafer

    Public Enum ErrorCodes
        <Description("No licence is available: no licence service is connected")> NSAERROR_NO_LICENSE = -1
        <Description("The licence library is already initialized")> NSAERROR_ALREADY_INITIALIZED = -2
        <Description("The licence library is already running")> NSAERROR_NSA_IS_ALREADY_RUNNING = -3
        <Description("The licence has no expiry date")> NSAERROR_LICENSEXPIRYDATE_IS_NULL = -4
        <Description("The licence is not a subscription licence")> NSAERROR_NOT_SUBSCRIPTION_LICENSE = -5
    End Enum

    Public Enum LicenseStatus
        <Description("ActivatedConcurrent")> PROD_CONCURRENT = 3
        <Description("InTrial")> PROD_INTRIAL = 2
        <Description("Authorized")> PROD_AUTHORIZED = 1
        <Description("Undetermined")> PROD_UNDETERMINED = 0
        <Description("Product has expired")> PROD_PRODEXPIRED = -1
        <Description("Backtime Counter Tripped")> PROD_BTCOUNTER = -2
        <Description("License doesn't verify")> PROD_LICENSE_DOESNT_VERIFY = -5
        <Description("Returned license to server")> PROD_RETURNED_LICENSE = -6
        <Description("Date set back too far")> PROD_DATE_SET_BACK_TOO_FAR = -7
        <Description("Product is InActive")> PROD_PRODINACTIVE = -110
        <Description("ComputerID has already been activated")> PROD_COMPUTERIDALREADYACTIVE = -112
        <Description("Trial Expired")> PROD_EXPIRED = -113
        <Description("Subscription Expired")> PROD_SUBSCRIPTION_EXPIRED = -116
    End Enum

    Public Enum FEATSTATUS
        FEATSTATUS_EXPIRED = -5
        FEATSTATUS_UNAUTH = -4
        FEATSTATUS_DENIED = -3
        FEATSTATUS_UNKNOWN = -2
        FEATSTATUS_ERROR = -1
        FEATSTATUS_UNSET = 0
        FEATSTATUS_AUTH = 1
    End Enum

    Public Enum PrivacyValues
        OFF = 0
    End Enum

    Private Const NoLicense As Integer = ErrorCodes.NSAERROR_NO_LICENSE

    Private mInitialized As Boolean
    Private Shared mPrivacy As Integer = PrivacyValues.OFF

#Region "Shared"

    ''' <summary>The text of an error code; returns 0.</summary>
    Public Shared Function GetErrorMessage(ByVal errorCode As Integer, ByRef errorMessage As String) As Integer
        If errorCode = 0 Then
            errorMessage = "Success"
        ElseIf [Enum].IsDefined(GetType(ErrorCodes), errorCode) Then
            errorMessage = ToStringEnums(CType(errorCode, ErrorCodes))
        Else
            errorMessage = "Unknown licence error (" & errorCode.ToString() & ")"
        End If
        Return 0
    End Function

    ''' <summary>An enum value's Description, or its name when it has none.</summary>
    Public Shared Function ToStringEnums(ByVal value As [Enum]) As String
        Dim members As MemberInfo() = value.GetType().GetMember(value.ToString())
        If members.Length > 0 Then
            Dim attrs As Object() = members(0).GetCustomAttributes(GetType(DescriptionAttribute), False)
            If attrs.Length > 0 Then Return CType(attrs(0), DescriptionAttribute).Description
        End If
        Return value.ToString()
    End Function

    Public Shared Function NSAAppStart(ByVal userName As Byte(), ByVal planName As Byte(), ByRef transactionId As UInteger) As Integer
        transactionId = 0
        Return NoLicense
    End Function

    Public Shared Function NSASysInfo(ByVal userName As Byte(), ByVal appLanguage As Byte(), ByVal version As Byte(), ByVal build As Byte(), ByVal edition As Byte(), ByVal licenseStatus As Byte(), ByVal planName As Byte(), ByRef cookie As UInteger) As Integer
        cookie = 0
        Return NoLicense
    End Function

    Public Shared Function NSASendCache(ByVal userName As Byte(), ByVal cookie As UInteger) As Integer
        Return NoLicense
    End Function

    Public Shared Function NSASetPrivacy(ByVal privacy As Integer) As Integer
        mPrivacy = privacy
        Return 0
    End Function

    ''' <summary>The privacy setting (zero or more), as NSASetPrivacy left it.</summary>
    Public Shared Function NSAGetPrivacy() As Integer
        Return mPrivacy
    End Function

#End Region

#Region "Session"

    Public Function init(ByVal customerId As Integer, ByVal productId As Integer, ByVal securityX As UInteger, ByVal securityY As UInteger, ByVal securityZ As UInteger, ByRef flag As Boolean) As Integer
        If mInitialized Then Return ErrorCodes.NSAERROR_ALREADY_INITIALIZED
        mInitialized = True
        Return 0
    End Function

    Public Function ApplicationStart(ByVal userName As String, ByVal appLanguage As String, ByVal version As String, ByVal build As String, ByVal edition As String, ByVal licenseStatus As String) As Integer
        Return NoLicense
    End Function

    ''' <summary>Ends the session; nothing is held, so nothing is left to release.</summary>
    Public Function ApplicationEndNSL() As Integer
        Return 0
    End Function

    Public Function SetPrivacy(ByVal privacy As PrivacyValues) As Integer
        mPrivacy = privacy
        Return 0
    End Function

    Public Function NSLTestInternetConnection() As Integer
        Return NoLicense
    End Function

    Public Function NSAGetComputerID(ByRef computerId As String) As Integer
        computerId = ""
        Return NoLicense
    End Function

    Public Function NSLGetVMInfo(ByRef vmType As UInteger, ByRef vmName As String) As Integer
        vmType = 0
        vmName = Nothing
        Return NoLicense
    End Function

#End Region

#Region "Licence"

    Public Function GetLicense(ByVal licenseCode As String, ByVal registrationData As String) As Integer
        Return NoLicense
    End Function

    Public Function ReturnLicense(ByVal licenseCode As String) As Integer
        Return NoLicense
    End Function

    Public Function GetLicenseStatus(ByRef status As LicenseStatus) As Integer
        status = LicenseStatus.PROD_UNDETERMINED
        Return NoLicense
    End Function

    Public Function GetAAFieldValue(ByVal fieldName As String, ByRef value As String) As Integer
        value = Nothing
        Return NoLicense
    End Function

    Public Function GetActivationCert(ByVal licenseCode As String, ByRef certificate As String, ByVal registrationData As String) As Integer
        certificate = ""
        Return NoLicense
    End Function

    Public Function ImportActivationCert(ByVal licenseCode As String, ByVal certificate As String) As Integer
        Return NoLicense
    End Function

    Public Function GetDeactivationCert(ByVal licenseCode As String, ByRef certificate As String) As Integer
        certificate = ""
        Return NoLicense
    End Function

    Public Function GetLeaseExpirySecs(ByRef seconds As Integer) As Integer
        seconds = 0
        Return NoLicense
    End Function

    Public Function GetSubscriptionExpiryDate(ByRef expiryDate As String) As Integer
        expiryDate = ""
        Return NoLicense
    End Function

    Public Function GetSubscriptionExpirySecs(ByRef seconds As Integer) As Integer
        seconds = 0
        Return NoLicense
    End Function

    Public Function GetTrialExpiryDate(ByRef expiryDate As String) As Integer
        expiryDate = ""
        Return NoLicense
    End Function

    Public Function GetTrialExpirySecs(ByRef seconds As Integer) As Integer
        seconds = 0
        Return NoLicense
    End Function

#End Region

#Region "Features"

    Public Function GetFeatureStatus(ByVal featureCode As String, ByRef status As FEATSTATUS) As Integer
        status = FEATSTATUS.FEATSTATUS_DENIED
        Return NoLicense
    End Function

    Public Function CheckoutFloatingFeature(ByVal licenseCode As String, ByVal featureCode As String, ByRef status As FEATSTATUS) As Integer
        status = FEATSTATUS.FEATSTATUS_DENIED
        Return NoLicense
    End Function

    Public Function CheckinFloatingFeature(ByVal licenseCode As String, ByVal featureCode As String) As Integer
        Return NoLicense
    End Function

    Public Function FeatureStart(ByVal licenseCode As String, ByVal featureCode As String, ByRef transactionId As UInteger) As Integer
        transactionId = 0
        Return NoLicense
    End Function

    Public Function FeatureEnd(ByVal licenseCode As String, ByVal featureCode As String, ByVal transactionId As UInteger) As Integer
        Return NoLicense
    End Function

    Public Function Exception(ByVal licenseCode As String, ByVal featureCode As String, ByVal description As String) As Integer
        Return NoLicense
    End Function

#End Region

End Class
