Option Explicit On
Imports System.IO
Imports System.Management
Imports System.Security.Cryptography
Imports System.Text
Imports System.Diagnostics
Imports System.ServiceModel.Channels
Imports System.Data.SqlClient

Imports System.Runtime.Serialization.Formatters.Binary

Partial Module elMod
    'these are for persistent storage of passive licensing over the network - tell the name of the computer, status of the license, date file was last updated
    'and the expiration date of the license (most recent, doesn't care what type of license is in the file - standalone, floating, demo)
    Friend elIsPassive As Boolean = False
    Friend oShaferPassive As New ShaferPassive
    Friend elPassiveComputerID As String = ""
    Friend elPassiveStatus As String = ""
    Friend elPassiveFileDate As String = ""
    Friend elPassiveExpirationDate As String = ""
    Friend elPassiveinitialized As Boolean = False
    Friend elTrialFilePath As String = ""
    'these are for Shafer Client - for checking out licenses happens before the Demo functions are called so need to track it separately like this
    Friend oShafer As New Shafer
    'error counter for elFeature - if it fails too many times in a row the network may have failed and we should start doing a local check for licenses
    Friend ShaferError As Integer = 0


    Private CustomerID As Integer = 3572 'was hard-coded in with location= A. The Zentitle Customer ID, NOT the License code (XXXXX).
    Private ProductID As Integer = 100 'was hard-coded in with location= A.  The Zentitle Product ID, NOT the Feature code.
    Private SecurityConstantX As UInteger = 28    'X, Y and Z are Security Constants that must be keep secret.
    Private SecurityConstantY As UInteger = 528
    Private SecurityConstantZ As UInteger = 428

    Friend Property elRegistrationInfo As New Dictionary(Of String, String) ' Global variable for returning registration information
    Friend Property elLicenseCode As String = "" 'stores the XXXXX Code for our license
    '    elNetowrkKeepCheckedOut stores if we want the license to be checked back in (when we close Arrow) or not
    Friend Property elNetowrkKeepCheckedOut As Boolean = False 'this must be set to false when keep_checked_out is undefined.  
    'elInitializedForAFT is a flag variable that is set when we initialize elMod for the purposes of a future AFT session (usually is a user is working
    'on the file and having the network go down).  This flag can also be used to turn off DEMO mode for when elMod is initialized in a session that has already
    'started, but is never used (aka Just tried to open Arrow, and went to close Arrow, elMod may have been initialized but not used!)
    Friend Property elInitializedForAFT As Boolean = False
    Friend Property elLicenseStandalone As Boolean = False 'True if we have a standalone (locked to box connection). False if we have Network Floating (default)
    'us elExpirationDays instead of elExpirationDate for ease of comparison with max_retire_days parameters server side
    Friend Property elExpirationDays As String = "-1" 'String that contains max_retire_days.  -1 is infinity, 0 - end of business today, >0 is number of days (from 1 to whatever!) the product will expire on
    Friend Property elExpirationDate As String = "Never"  'Human readable - Never or a date
    Friend Property elExpirationDateWarned As Boolean = False 'have we warned the user about expiration of the license?  Byref on Validate.
    Friend Property elExitInCurrentState As Boolean = False 'Return value from a Validate - do we have to exit in the current state or can we continue?
    ''' <summary>
    ''' Tracks checkout, while elNetowrkKeepCheckedOut decides whether the checkout is returned on
    ''' close. The two are independent flags.
    ''' </summary>
    Friend Property elLicenseActivated As Boolean = False 'Is the License currently activated (checked OUT)?
    Friend Property elDLLInitialized As Boolean = False 'Is the elLicense code initialized?
    Friend Property elValidRegistrationFile As Boolean = False 'flag for validating what users calls the license code registration.txt file
    Friend Property elRegistraionString As String = ""
    Friend Property elVirtualString As String = ""
    Friend Property elSessionName As String = ""
    ''' <summary>
    ''' Only read by LicenseCodeComputerUser, where it decides whether the user name is appended.
    ''' </summary>
    Friend Property elCheckoutHistoryIncludeUserName As Boolean = False 'True if we want to log the computer\user name in the License History tables.  False is our default, ignore or append at our leisure
    Friend Property elCheckoutCollectTelemetry As Boolean = True 'True if we want to log anonymous product usage and statistics.  False is elCheckoutCollectTelemetry does not log.
    'returndelay is used when a checked out license couuld not be returned by elFeature.  It is the # of days we wait until we attempt to return the license.
    Friend Property eleLicenseReturnDelay As Integer = 0

    'collection of the features used in our licensing system.  We will serialize this out to
    'elFeatures (function will only be a part of my newest mods) 
    'this will eliminate the need for anyfeature.db file
    'features (thiings that can be license protected) in the package contain the following
    '1. "Long Name" (for the license protection).
    '2. "Revision Number" (I have no idea what this is yet)
    '    Features should be a class object!!!!

    Friend Property elFeatures As New Dictionary(Of String, Feature)
    Friend Property elFeaturesCurrent As New Dictionary(Of String, Feature)

    Friend Property elVirtualOK As Boolean = False
    Friend Property elRemoteOK As Boolean = False
    Friend Property elVirtualCodeMatch As Boolean = False

    Friend Property elVirtualCode As String = "" '(string we will use to determine if a feature is virtual.  We will compare this to the 
    'feature code of each of my Black Bar versions, i.e., abcdVB.b, abcdVB.n, abcdVB.mod - this way I can say where a function is being called
    'from)

    Friend Property elCacheDir As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\Mimerix\Licensing\Zentitle v" & FileVersionInfo.GetVersionInfo(My.Application.Info.DirectoryPath & "\" & "AFTeLicense.DLL").FileMajorPart & "." & FileVersionInfo.GetVersionInfo(My.Application.Info.DirectoryPath & "\" & "AFTeLicense.DLL").FileMinorPart & "." & FileVersionInfo.GetVersionInfo(My.Application.Info.DirectoryPath & "\" & "AFTeLicense.DLL").FileBuildPart & "." & FileVersionInfo.GetVersionInfo(My.Application.Info.DirectoryPath & "\" & "AFTeLicense.DLL").FilePrivatePart
    'cache dir

    'Local proxy information.  Once we get thsi isntatiated and configured, we do not need to change it basically ever.
    '   These functions should only be accessible via a user that fails the internet connection (vai XL Interop of something) or who
    '   goes to a generic support page
    Friend Property elProxyIP As String = ""
    Friend Property elProxyPort As String = ""
    Friend Property elProxyUsername As String = ""
    Friend Property elProxyPassword As String = ""
    'Additional AFT Features for checkout from FRL Master Server
    Friend Property AFTFeatures As List(Of String)
    ''' <summary>
    ''' Builds the tag "license code\computer\first character of the assembly name + version\" plus,
    ''' when elCheckoutHistoryIncludeUserName is True, the user name. It is read fresh each time, so
    ''' changes to the license code or the flag show up on the next read.
    ''' </summary>
    Friend ReadOnly Property LicenseCodeComputerUser As String
        Get
            If elCheckoutHistoryIncludeUserName Then
                Return elLicenseCode & "\" & My.Computer.Name & "\" & My.Application.Info.AssemblyName(0) & My.Application.Info.Version.ToString & "\" & My.User.Name
            Else
                ' Keeps the trailing backslash, so this form is a prefix of the form that includes
                ' the user name.
                Return elLicenseCode & "\" & My.Computer.Name & "\" & My.Application.Info.AssemblyName(0) & My.Application.Info.Version.ToString & "\"
            End If

        End Get

    End Property

    ''' <summary>
    ''' Path is roaming AppData\&lt;company name upper-cased&gt;\Licensing\Registration.txt, rebuilt
    ''' on every read.
    ''' </summary>
    Friend ReadOnly Property elGlobalRegFile As String
        Get
            Try
                ' The company name is upper-cased through ToUpperEL, so the folder string does not
                ' change with the user's culture.
                Return Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" _
                    & ToUpperEL(My.Application.Info.CompanyName) & "\Licensing\Registration.txt"
            Catch ex As Exception
                ' Any failure gives an empty string rather than an exception, so callers must
                ' treat "" as no registration file path.
                Return ""

            End Try
        End Get
    End Property

    ''' <summary>
    ''' The False argument stops the user's regional overrides from changing the casing rules, so
    ''' every machine upper-cases the same way.
    ''' </summary>
    Private CultureInfoObj As New Globalization.CultureInfo("en-US", False)
    ''' <summary>
    ''' Never returns Nothing for empty input. Nothing or "" both come back as "", so results can be
    ''' concatenated into paths directly.
    ''' </summary>
    Friend Function ToUpperEL(ByVal str As String) As String
        Try
            If String.IsNullOrEmpty(str) Then
                Return ""
            End If
            Return str.ToUpper(CultureInfoObj)
        Catch ex As Exception
            ' If upper-casing throws, the input comes back unchanged rather than failing the
            ' caller.
            Return str
        End Try
    End Function

    Friend ColorRed As Color = Color.PapayaWhip
    Friend ColorGreen As Color = Color.PaleGreen
    Friend ColorBlue As Color = Color.Aqua
    Friend CheckoutH As String = System.Convert.ToChar(10162)
    Friend CheckInH As String = System.Convert.ToChar(10162)
    ' Overide dates collection for demos.  
    ' Note that if you are going to allow people to delay the update of a product for a specified number of days everytime you call it.  This is a bad thing, but 
    ' frankly you can't account for every possible situation.  We live in an imperfect world.  This override flag will fail 99% of the time because users will just delay
    ' the demo that number of days, and will not go into the settings screen and change the date - even though the program will tell them the demo expired.  But a very small percentage
    ' of the time this function will be used as a work around.
    Friend elOverrideDates As New Dictionary(Of String, Date)

    Private transactionParent As UInteger = 0
    Private LastFeatureError As String = ""
    Private LastFeatureErrorNum As String = ""
    ''' <summary>
    ''' UInteger, so these IDs run from 0 to 4294967295 and cannot go negative. 0 is the starting
    ''' value before any transaction is recorded.
    ''' </summary>
    Friend elDemoTransactionIDParent As UInteger = 0
    Friend elDemoTransactionIDCurrent As UInteger = 0
    Friend elDemoTransactionIDCurrentDescription As String = ""
    Friend elFeatureCode As String = ""
    Private sXml As String = "<clientinfo><LicenseCode>CCCCC</LicenseCode></clientinfo>"

End Module
