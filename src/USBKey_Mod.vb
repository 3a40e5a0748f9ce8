' Decides whether a HASP USB key licenses the running application or one of its add-on features,
' and reports the outcome through ByRef arguments. LogIntoUSBKey does the work in stages. It logs
' into the feature, reads the key's XML description and checks the status and ID bytes in main
' memory. It then compares the feature's stored version with the running one, can raise it through
' AutoUpgradeKey when the key ID is in a code table, and matches an on-key encrypted profile
' through DecryptUSBKeyMemory. A successful keep-logged-in check stores the key ID and Hasp object
' in module fields, which later check-only calls compare or reuse and LogOutFromUSBKey releases.
' ShowUSBKeyDiag runs its own read-only sequence and shows a report.
Imports AKSHASP
Imports CodeBase.GlobalDeclarations
Imports System.Text
Imports System.Xml
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports System.IO
Imports DevExpress.Utils
Imports System.Math

''' <summary>
''' Positions used throughout are byte indices into two key files. File 65520 is treated as main
''' memory, with a status area in bytes 0 to 15 followed by per-feature blocks. File 65522 is the
''' licence area, with four bytes per program number. Every position is the byte index times
''' TypeSize(17).
''' </summary>
Module USBKey_Mod
    '========================================================================================================
    'NOTE: Any changes made here MUST also BE MADE in the file Global_Numbers.xls
    'AND IN CheckLicenseforApp
    '====================================================================================================


    'Standard HASP Variables
    Private USBKeyID As Integer
    ''' <summary>
    ''' Key IDs remembered per feature group. A CheckType 0 call in LogIntoUSBKey zeroes the group's
    ''' field and then stores the haspid read from the key. A later CheckType 1 call with GetKeyInfo
    ''' set compares the freshly read ID with it, and a stored value of 0 turns that comparison off.
    ''' The base-application group shares USBKeyID, and each add-on pair (for example 51 and 61)
    ''' shares one field.
    ''' </summary>
    Private USBKeyIDGST As Integer
    Private USBKeyIDXTS As Integer
    Private USBKeyIDSSL As Integer
    Private USBKeyIDPFA As Integer
    Private USBKeyIDAPS As Integer
    Private USBKeyIDANS As Integer
    Private USBKeyIDCPData As Integer
    ''' <summary>
    ''' Created anew at the start of LogIntoUSBKey and ShowUSBKeyDiag, and set to Nothing at the end
    ''' of LogIntoUSBKey. CheckForKeyInUse calls haspApp.FromProgNumFeature, so it must only run
    ''' while one of those two methods has set this field.
    ''' </summary>
    Private haspApp As HaspApplication
    'Standard HASP Objects
    Private haspKeyProduct As Hasp
    ''' <summary>
    ''' Logged-in Hasp objects kept after a successful CheckType 0 call, so that CheckType 1 can
    ''' test IsLoggedIn without logging in again. Only program numbers 6, 61, 62, 65, 66 and 10 are
    ''' stored or looked up, in matching Select blocks of LogIntoUSBKey. LogOutFromUSBKey logs out
    ''' whichever of these fields are not Nothing.
    ''' </summary>
    Private haspKeyGSC As Hasp
    Private haspKeyXTS As Hasp
    Private haspKeySSL As Hasp
    Private haspKeyPFA As Hasp
    Private haspKeyAPS As Hasp
    Private haspKeyANS As Hasp
    Private haspKeyChempakData As Hasp

    ''' <summary>
    ''' Program numbers of the licensed features. The value is passed to FromProgNumFeature to
    ''' select the feature on the key. (value - 1) * 4 is the feature's byte offset in licence file
    ''' 65522, so for example 52 reads byte 204. GetMemoryOffsetFromApp maps the same value to its
    ''' block in main memory.
    ''' </summary>
    Friend Enum aftHASPProdNumEnum
        aftHASPProdNumFathom = 1
        aftHASPProdNumFathomStudent = 2
        aftHASPProdNumArrow = 6
        aftHASPProdNumImpulse = 9
        aftHASPProdNumMercury = 11
        aftHASPProdNumTitan = 16
        aftHASPProdNumXStream = 20
        aftHASPProdNumPulsePak = 21
        aftHASPProdNumXtrPFA = 40

        ''' <summary>
        ''' Add-on features in the 50s, 60s and 70s need an entry in GetMemoryOffsetFromApp,
        ''' GetAppEncryptString and GetNameFromApp, just like the base applications. Without one,
        ''' the offset is 0 (reported as a read error), the profile prefix is empty and the debug
        ''' name is blank.
        ''' </summary>
        aftHASPProdNumFthCST = 50
        aftHASPProdNumFthGSC = 51
        aftHASPProdNumFthXTS = 52
        aftHASPProdNumFthSSL = 53
        aftHASPProdNumFthNSL = 54
        aftHASPProdNumFthAPS = 55
        aftHASPProdNumFthANS = 56

        aftHASPProdNumAroCST = 60
        aftHASPProdNumAroGSC = 61
        aftHASPProdNumAroXTS = 62
        aftHASPProdNumAroAPS = 65
        aftHASPProdNumAroANS = 66

        aftHASPProdNumImpSSL = 73
        aftHASPProdNumImpPFA = 74

        ''' <summary>
        ''' Program number 10 is special-cased elsewhere. LogIntoUSBKey uses the fixed version text
        ''' "10" and a running version of 1.0 for it, and GetAppEncryptString appends "010" instead
        ''' of the application version. The in-use test compares against 1, and AutoUpgradeKey has
        ''' an empty case for it, so it is never upgraded.
        ''' </summary>
        aftHASPProdNumChempakData = 10
        aftHASPProdNumCPViewer = 12
        aftHASPProdNumCPAddin = 13

        aftHASPProdNumSteamCalc = 8
        aftHASPProdNumEUS = 7
    End Enum

    '================================================================================================================================
    Private Sub CheckForKeyInUse(ByRef FeatureNum As aftHASPProdNumEnum, ByRef AppVersionString As String, ByRef AppFeatureString As String, ByRef AppNumUsersString As String, ByRef ErrFlag As Integer)
        'This function polls the USB key to find the number of users
        'and the version of the application using features from that key

        Dim KeyFeature As HaspFeature
        Dim KeyObj As Hasp
        Dim MainFile As HaspFile
        Dim AppNumInt As Integer
        Dim AppNumUsersInt As Integer
        Dim CData As HaspData
        Dim HaspAPIRetVal As Integer
        Dim tempOption As Boolean

        ' Reads the in-use data for FeatureNum through a separate login on the default feature.
        ' ErrFlag reports where it stopped: 1 login failed, 2 main memory not open, 3 size query
        ' failed, 4 a version byte could not be read, 5 licence file not open, 6 licence byte not
        ' readable. Codes 1 to 4 skip everything after them, while 5 and 6 leave AppNumUsersString
        ' at "unknown".
        ErrFlag = 0                    'Clear the error flag
        AppVersionString = ""

        ' Program number 0 is used instead of FeatureNum, so this login does not depend on
        ' FeatureNum's own feature being available; FeatureNum only selects which memory is read.
        ' SetOptions is given the same arguments as in LogIntoUSBKey and its result is not
        ' checked.
        KeyFeature = haspApp.FromProgNumFeature(0) 'Call the automatic feature assignment
        tempOption = KeyFeature.SetOptions(8192, 0)

        KeyObj = haspApp.Hasp(KeyFeature)
        ' Any nonzero login status is reported as ErrFlag 1. AppVersionString is then "" and
        ' AppNumUsersString keeps whatever value the caller passed in.
        HaspAPIRetVal = KeyObj.Login(vendorCode)
        If HaspAPIRetVal <> 0 Then         'there is no key with that number
            ErrFlag = 1
            GoTo CleanUp
        End If


        'Get the Main memory area
        MainFile = KeyObj.GetFile(65520)
        'See if you successfully logged in
        If Not MainFile.IsLoggedIn Then 'The file was found but I don't have permission to open it
            ErrFlag = 2
            GoTo CleanUp
        End If
        'Get the size of the file
        CData = MainFile.FileSize
        ' The file size value itself is not used. The call only confirms that main memory can be
        ' queried before any byte is read.
        If CData.Status <> 0 Then
            ErrFlag = 3
            GoTo CleanUp
        End If


        'Main Memory Loc for App Variables
        AppNumInt = GetMemoryOffsetFromApp(FeatureNum) 'Obtains the memory location for the App version


        'Gather the App Version
        AppVersionString = ""
        ' The five bytes read start at the feature's block offset from GetMemoryOffsetFromApp.
        ' Bytes 0 to 2 are version characters and bytes 3 and 4 are the two digits of a user
        ' count. For a feature with no block the offset is 0, and bytes 0 to 4 of main memory are
        ' read instead.
        Dim AppPrefix As String = ""
        Dim ii As Integer
        For ii = 1 To 5
            ' Position (offset + ii - 1) * TypeSize(17) walks the block one byte at a time; for
            ' offset 96 the loop reads bytes 96 to 100.
            MainFile.FilePos = (AppNumInt + ii - 1) * MainFile.TypeSize(17)
            CData = MainFile.ReadByte
            If CData.Status <> 0 Then
                ErrFlag = 4
                GoTo CleanUp
            Else
                ' Only the first three bytes build the version. AppPrefix keeps all three raw
                ' characters, including a leading '0' that the version string drops.
                If ii <= 3 Then 'build the version string
                    'We'll keep track of the first three prefix characters
                    'just in case there is a non-digit value when the version
                    'of the app isn't in use or when the app hasn't been activated.
                    AppPrefix = AppPrefix & Convert.ToChar(CData.Long)

                    ' Trace: bytes '0', '5', '3' give "5.3", because the leading '0' is dropped
                    ' and a dot follows the second byte. Bytes '1', '2', '0' give "12.0". Only a
                    ' '0' in the first position is dropped, so '0', '0', '7' gives "0.7".
                    If ii = 1 And CData.Integer = AFTtoAsc("0") Then
                        'We are going to discard the zeros that precede the version number
                    Else
                        AppVersionString = AppVersionString & Convert.ToChar(CData.Long)
                    End If
                    If ii = 2 Then
                        AppVersionString = AppVersionString & "."
                    End If
                    'A null third value means that the app has either
                    '   not been opened or was deactivated.
                    If ii = 3 And CData.Long = 0 Then
                        ' A zero third byte empties the whole string even though the first two
                        ' characters were already appended. Callers therefore see "" rather than a
                        ' partial version such as "5.".
                        AppVersionString = ""
                    End If
                ElseIf ii = 4 Or ii = 5 Then 'Either a number of users or a version number from feature in use
                    ' Byte 3 of the block supplies the tens and byte 4 the units, through a text
                    ' round-trip, so values 2 and 5 give 25. A zero in the units byte resets the
                    ' total to 0, so 3 and 0 give 0, not 30.
                    If ii = 4 Then
                        If CData.Long = 0 Then
                            AppNumUsersInt = 0
                        Else
                            AppNumUsersInt = Int(ToSTR(CData.Long)) * 10
                        End If
                    Else
                        If CData.Long = 0 Then
                            AppNumUsersInt = 0
                        Else
                            AppNumUsersInt = AppNumUsersInt + Int(ToSTR(CData.Long))
                        End If
                    End If
                End If
            End If
        Next ii
        ' AppNumUsersString is only replaced if licence file 65522 can be read, so ErrFlag 5 or 6
        ' returns "unknown". AppNumInt is reused from here on as the licence offset.
        AppNumUsersString = "unknown"
        ' Each program number owns four bytes of the licence file and only the first is read:
        ' program 1 reads byte 0, program 9 byte 32, program 55 byte 216.
        AppNumInt = (CInt(FeatureNum) - 1) * 4 'app offset, each uses 4 bytes to store the users

        'Get the number of users from the license memory
        MainFile = KeyObj.GetFile(65522)
        If Not MainFile.IsLoggedIn Then
            ErrFlag = 5
        Else
            MainFile.FilePos = AppNumInt * MainFile.TypeSize(17)
            CData = MainFile.ReadByte
            If CData.Status <> 0 Then
                ErrFlag = 6
            Else
                ' Counts outside 1 to 254 are returned as "0". An unset byte of 0 and a byte of
                ' 255 (the value CheckForInvalidKey writes) therefore both come back as "0", while
                ' 7 comes back as "7".
                If CData.Long > 254 Or CData.Long < 1 Then
                    AppNumUsersString = ToSTR(0)
                Else
                    AppNumUsersString = ToSTR(CData.Long)
                End If
            End If
        End If

' Only drops the local references; the output strings keep whatever they held when the jump was
' taken.
CleanUp:
        KeyObj = Nothing
        MainFile = Nothing
        CData = Nothing
        KeyFeature = Nothing

    End Sub

    ''' <summary>
    ''' Looks up CheckKeyID in a table of encoded ID/CRC pairs and sets KeyIDFound True at the first
    ''' entry whose decoded ID equals it and whose CRC pair agrees. Whether or not a match is found,
    ''' ByteArray(0) to ByteArray(5) are overwritten with this table's six bytes, so the caller's
    ''' array needs at least six elements. AutoUpgradeKey writes those bytes to the key after a
    ''' match. It uses this table for program numbers 1, 6, 9, 20, 7, 8, 12 and 13.
    ''' </summary>
    Private Sub AutoUpdateCodesForApp(ByRef CheckKeyID As Integer, ByRef KeyIDFound As Boolean, _
                                             ByRef ByteArray() As Byte)

        KeyIDFound = False

        ' numbercodes is both the upper array bound and the loop limit, and index 0 is never used.
        ' When an entry is added at a higher index, this count must be raised first. Otherwise the
        ' assignment throws outside the Try and the whole method fails.
        Dim numbercodes As Integer = 0

        '================================================================================================================================
        numbercodes = 62


        Dim SearchID As Integer
        Dim SearchCodeCRC As Integer
        Dim KeyCodeCRC As Integer
        Dim CodeC As String
        Dim i As Integer

        Dim codeName(numbercodes) As String
        Dim codeKey As String
        Dim codeValue2(numbercodes) As String

        ' codeName(i) decodes with GetKey(1) to the key ID text, and codeValue2(i) decodes with
        ' GetKey(2) to that text's CRC. Entries only work as pairs at the same index. The trailing
        ' comments are informational and are not read.
        codeName(1) = "1E1B B69DA5EC9B3AF" '1645 Fathom Ver 4.1 (10/01/2007) Module #1 = GSC ODO
        codeValue2(1) = "4B37192738 E2B322D C52"
        codeName(2) = "7EE156D855DC49372F34" '1660 Fathom Ver 5.01 (08/26/2009) Module #1 = GSC ODO
        codeValue2(2) = "B8AE8FAE80DD60F97AC296"
        codeName(3) = "E25AD45FD552DE59C957" '1734 Fathom Ver 5.12 (07/09/2010) Module #1 = GSC ODO
        codeValue2(3) = "928FD666FC56E179FB"
        codeName(4) = "E25BCE55CB50D95ED153" '1775 Fathom Ver 5.16 (01/11/2011) Module #1 = GSC ODO
        codeValue2(4) = "332B 950E07DC19481DE61"
        codeName(5) = "FA63D152C1A283FA68CF" '1833 Fathom Ver 5.2 (02/21/2012) Module #1 = GSC ODO
        codeValue2(5) = "3B2735 759EE4FEB6BF75F"
        codeName(6) = "50CCB8B9B5BDAD9186E0" '1849 Fathom Ver 5.21 (5/23/2012) Module #1 = GSC ODO
        codeValue2(6) = "CF4A17233F B2E322831 A"
        codeName(7) = "4C3022 371F375E45BDA" '1867 Fathom Ver 5.22 (7/11/2012) Module #1 = GSC ODO
        codeValue2(7) = "FF7ADB63FB51EE72E27AC3"
        codeName(8) = "0B73E975EA77F67EF07E" '1977 Fathom Ver 5.3 (9/10/2013) Module #1 = GSC ODO
        codeValue2(8) = "3E2038 75AEF4DEF6FCE6BFC"
        codeName(9) = "8D8E83E45CC0A19C8BEC" '2063 Fathom Ver 6.01 (02/04/2015) Module #1 = GSC ODO
        codeValue2(9) = "2F17213B 95AE27EFA5AE17F"
        codeName(10) = "A5968BEB5BD953C8B9BB" '2097 Fathom Ver 6.02 (04/22/2015) Module #1 = GSC ODO
        codeValue2(10) = "E558E570C69DBA83F847EE"
        codeName(11) = "473520 77DFA6AD44225" '2171 Fathom Ver 6.11 (10/11/2016) Module #1 = GSC ODO Module #11 = GSC Large ODO
        codeValue2(11) = "FE73C599A9BF9BA290AE"
        codeName(12) = "EF6ADA5CD359D4423C24" '2198 Fathom Ver 6.2 (04/25/2017) Module #1 = GSC ODO Module #11 = GSC Large ODO
        codeValue2(12) = "AB93AD8EA7B980DE59E2"
        codeName(13) = "80FA75FD76F373E65BC3" '2361 Fathom Ver 7.0 (10/02/2019) Module #1 = GSC ODO Module #11 = GSC Large ODO
        codeValue2(13) = "0C72CA95AABF99BFBE9ABF95"
        codeName(14) = "C5B4A184F370FF78ED70" '1735 Arrow Ver 3.41 (07/14/2010) Module #1 = GSC ODO
        codeValue2(14) = "DC41112C 452ED72EE4117"
        codeName(15) = "8AF16CC9BCA581FB69CB" '1816 Arrow Ver 3.52 (10/19/2011) Module #1 = GSC ODO
        codeValue2(15) = "DA431D38 E5AE27BFF59E274"
        codeName(16) = "E750CC52C4ADBFBFB1B5" '1852 Arrow Ver 3.6 (5/29/2012) Module #1 = GSC ODO
        codeValue2(16) = "E652EB70C593ABB1A3BD9F"
        codeName(17) = "9F9B919D89949C9D88EA" '1919 Arrow Ver 3.61 (11/29/2012) Module #1 = GSC ODO
        codeValue2(17) = "1175CF6BC591AE89F7431935"
        codeName(18) = "EB6AE441313C2C12 669" '2034 Arrow Ver 3.69 (8/20/2014) Module #1 = GSC ODO
        codeValue2(18) = "9981D066F856E971E373CD"
        codeName(19) = "FB7AF77FE877F564DC58" '2046 Arrow Ver 4.0 (10/03/2014) Module #1 = GSC ODO
        codeValue2(19) = "8AFC47152133 754CC6ACD60"
        codeName(20) = "3D3B363E35333C201D 5" '2065 Arrow Ver 4.01 (02/23/2015) Module #1 = GSC ODO
        codeValue2(20) = "0165FE411D37 25EDF7BC392"
        codeName(21) = "0275ED72E14FD9413433" '2104 Arrow Ver 4.1 (4/28/2015) Module #1 = GSC ODO
        codeValue2(21) = "6BD36CCC99ABB18AF542192D"
        codeName(22) = "0570E3423C25 37DF371" '2141 Arrow Ver 4.11 (6/10/2015) Module #1 = GSC ODO
        codeValue2(22) = "B1A8B189A7B386D1431126"
        codeName(23) = "F460D35EC9AEBAA5989F" '2144 Arrow Ver 5.01 (7/31/2015) Module #1 = GSC ODO
        codeValue2(23) = "80E677C094AE8ED3401B25"
        codeName(24) = "2611 26CE34DDC5ACAAA" '2163 Arrow Ver 5.02 (9/19/2016) Module #1 = GSC ODO
        codeValue2(24) = "F36AF2481A35 25AC494A4BC"
        codeName(25) = "71EC58DC56DE493728 9 7" '2166 Arrow Ver 5.03 (02/09/2017) Module #1 = GSC ODO
        codeValue2(25) = "7BF858E679CF6CCF49E8"
        codeName(26) = "84FB68CC412C393F353F3F" '2222 Arrow Ver 5.04 (7/28/2017) Module #1 = GSC ODO
        codeValue2(26) = "342E F2F 72436 57DDA7A"
        codeName(27) = "62DD55DF57DC483522 E 5" '2251 Arrow Ver 5.05 (10/04/2017) Module #1 = GSC ODO
        codeValue2(27) = "1E 058E57BD564F46CF548E7"
        codeName(28) = "70EF67CCBBBBB4A8A48C82" '2369 Arrow Ver 5.06 (10/22/2019) Module #1 = GSC ODO
        codeValue2(28) = "0C 851E879C96FC9B08C"
        codeName(29) = "7BE250DE54DC4FC6B2BDB7" 'Arrow Ver 5.07 (08/17/2020) Module #1 = GSC ODO
        codeValue2(29) = "EC55E37BD36CCE6EEF4C13"
        codeName(30) = "EC50C1A69885EF6BE54FC3" 'Arrow Ver 5.08 (10/13/2020) Module #1 = GSC ODO
        codeValue2(30) = "087ED964FE55E94ECB94A8B9"
        codeName(31) = "11 C 56DE775F267DD4134" 'Arrow Ver 5.09 (03/30/2021) Module #1 = GSC ODO
        codeValue2(31) = "087EC694AFBB84D1411A213F"
        codeName(32) = "DC40313026 A1A1D B6ADC" 'Arrow Ver 5.10 (07/19/2021) Module #1 = GSC ODO
        codeValue2(32) = "E25BE578CB65F64436 F2E 2"
        codeName(33) = "62DD57D84B28 779EA74E2" 'Arrow Ver 5.11 (11/03/2021) Module #1 = GSC ODO
        codeValue2(33) = "9786D661F64C112C162E"
        codeName(34) = "B0AFA689F97EE855CCAB9A" 'Arrow Ver 5.12 (03/14/2022) Module #1 = GSC ODO
        codeValue2(34) = "62C493AD85DF7CDE5FF8"
        codeName(35) = "C2BDB7B9AB89E552CE50C6" 'Arrow Ver 5.13 (11/01/2022) Module #1 = GSC ODO
        codeValue2(35) = "D84D16283D A50EC56E374CA"
        codeName(36) = "CAB5AE89FA61C1BFB0B5A1" 'Arrow Ver 5.14(03/27/2023) Module #1 = GSC ODO
        codeValue2(36) = "30162E31 353EB71ED49EC43"
        codeName(37) = "9F9E91948CEB4439372710" 'Arrow Ver 5.15 (10/11/2023) Module #1 = GSC ODO
        codeValue2(37) = "3C223A 05FFC5DF961F14411"
        codeName(38) = "6AD5492B19 563D4422E21" 'Arrow Ver 5.16 (10/02/2024) Module #1 = GSC ODO
        codeValue2(38) = "54C099A2BF92A8B5A5B0"
        codeName(39) = "69D44ED64A293B3D28 E78" 'Arrow Ver 5.17 (10/02/2024) Module #1 = GSC ODO
        codeValue2(39) = "8EF04BEC7ACF6BCC49152331"
        codeName(40) = "9C83FC64DC5BD743333E36" 'Arrow Ver 6.3 (4/8/2022) Module #2 - APS
        codeValue2(40) = "C2A4BE98AE85D761DE78C5"
        codeName(41) = "7FFE70F16CF571EB60C6B0" 'Arrow Ver 6.5 (12/6/2023) Module #2 - APS
        codeValue2(41) = "85F9421C35 254E653EF4A18"
        codeName(42) = "A19C97988A949F81F272EE" 'Fathom Ver 5.31 (3/11/2021) Module #2 - APS
        codeValue2(42) = "15 92931 35CE27BE57EDB"
        codeName(43) = "74EB66C1B6B3BEBBA88C85" 'Fathom Ver 5.4 (8/9/2022) Module #2 - APS
        codeValue2(43) = "342230 85AEE4CEC6AF7"
        codeName(44) = "F468DA5CCBA887F662C1BD" 'Fathom Ver 5.5 (1/6/2023) Module #2 - APS
        codeValue2(44) = "B8AE88D560F44AEE63FF59"
        codeName(45) = "2716 86ED8442D2A1F 77B" 'Fathom Ver 5.6 (3/4/2023) Module #2 - APS
        codeValue2(45) = "FE67F14C192E B2E152F A"
        codeName(46) = "FC60D25FD65ECCB3A183F2" 'Fathom Ver 6.3 (2024-06-05, derived 2024-03-18) Module 2 - APS
        codeValue2(46) = "14 D56E670C496A193"
        codeName(47) = "EE6EE0413D27 774E877E9" 'Fathom Ver 6.31 (2024-09-27) Module 2 - APS
        codeValue2(47) = "4138 15CF74B142A162434"
        codeName(48) = "201F131C151E 8 F D6AE6" 'Fathom Ver 6.32 (2024-10-29) Module 2 - APS
        codeValue2(48) = "EA57E174CE6CCF64D660FB"
        codeName(49) = "047BF670EE4A2719 E17 E" 'Fathom Ver 6.33 (2024-10-09) Module 2 - APS
        codeValue2(49) = "A185D16BC599A0B4A2B188"
        codeName(50) = "231A171E 86DF860D154C3" 'Fathom Ver 6.34 (2024-12-20) Module 2 - APS
        codeValue2(50) = "0278D965FA55E574EC74C8"
        codeName(51) = "938A87ED61C1AC938D9788" 'Arrow Ver 6.6 (2025-01-10) Module 2 - APS
        codeValue2(51) = "221F3C 252EE4810 8"
        codeName(52) = "74EB61CD442E3D3A2F3120" 'Arrow Ver 6.7 (2025-05-05) Module 2 - APS
        codeValue2(52) = "42243C 154E94FEE54E372CC"
        codeName(53) = "4538353936323E3A2B362B" 'Arrow Ver 6.71 (2025-05-23) Module 2 - APS
        codeValue2(53) = "B4AAB784D166F44033 256"
        codeName(54) = "B5A8A481FD66C5B4A382FE" 'Arrow Ver 6.72 (2025-06-18) Module 2 - APS
        codeValue2(54) = "C0A6B487DF74C39787D369"
        codeName(55) = "3E211F 570F07DFD71F66E" 'Fathom Ver 6.35 (2025-06-26) Module 2 - APS
        codeValue2(55) = "92F44E11263E 157C29BA1B6"
        codeName(56) = "6CD04420111410 97BE35C" 'Fathom Ver 6.36 (2025-06-26) Module 2 - APS
        codeValue2(56) = "32142C D263B 15FD87BC1"
        codeName(57) = "83FB69CA4728 676E3433B" 'Fathom Ver 6.41 (2025-06-26) Module 2 - APS
        codeValue2(57) = "F762F145192834 A 953EB"
        codeName(58) = "12 A7FE15CD94BCCB9B8AA" 'Arrow Ver 6.73 (2025-07-23) Module 2 - APS
        codeValue2(58) = "2C152537 B2738 072CD"
        codeName(59) = "E657C2ACA58F9D81F67FF0" 'Fathom Ver 6.42 (2025-07-24) Module 2 - APS
        codeValue2(59) = "0C76C294A0BC9BB9BA83D4"
        codeName(60) = "36261214 26CFC7DF678F7" 'Fathom Ver 6.43 (2025-07-25) Module 2 - APS
        codeValue2(60) = "EE57E174CA60F64032 F283C"
        codeName(61) = "86F66DF76DCAA39789E865" '(2025-07-28) Module 2 - APS
        codeValue2(61) = "F762FD5DF1431C3F243C 0"
        codeName(62) = "1D272DD76BE37087" 'Arrow Ver 6.74 (2025-09-26) Module 2 - APS
        codeValue2(62) = "8D8AD366FE51E677E5"

        ' These six bytes are written verbatim by AutoUpgradeKey to block positions +10 to +15,
        ' the area DecryptUSBKeyMemory later compares. Each table fills in its own six values.
        ByteArray(0) = 204
        ByteArray(1) = 11
        ByteArray(2) = 29
        ByteArray(3) = 184
        ByteArray(4) = 113
        ByteArray(5) = 51

        'Read ID loop
        For i = 1 To numbercodes
            ' The Try covers one entry. A decode that does not yield a number, or a value too
            ' large for Integer, skips to the next entry instead of ending the search.
            Try


                'Decode CodeName and Find Value 1
                codeKey = "D" 'Other values = "T,C,D,N,R"
                ' Decoding uses mode "D", with key 1 for the ID text and key 2 for its CRC,
                ' exactly as in every other table in this module.
                CodeC = Encryption.Crypt(codeKey, Encryption.GetKey(1), codeName(i))

                ' A decoded "LASTKEY" ends the search before numbercodes is reached, leaving
                ' KeyIDFound False.
                If CodeC = "LASTKEY" Then Exit For

                ' The decoded text has two uses: as a number it is the candidate key ID, and as
                ' text it is fed to GetCRCValue so that the stored CRC can be checked.
                SearchID = CInt(CLong(CodeC, False))
                SearchCodeCRC = GetCRCValue(CodeC)

                codeKey = "D" 'Other values = "T,C,D,N,R"
                CodeC = Encryption.Crypt(codeKey, Encryption.GetKey(2), codeValue2(i))
                KeyCodeCRC = CInt(CLong(CodeC, False))

                ' Both conditions must hold. A CRC mismatch skips the entry even when the ID
                ' matches, so an entry whose two halves do not belong together can never grant an
                ' upgrade.
                If SearchCodeCRC = KeyCodeCRC Then
                    'Test the ID
                    If SearchID = CheckKeyID Then
                        KeyIDFound = True
                        Exit For
                    End If
                End If

            Catch ex As Exception

            End Try
        Next i

    End Sub
    ''' <summary>
    ''' Has no body, so KeyIDFound and ByteArray keep the values passed in. AutoUpgradeKey passes
    ''' CanUpgrade as False, so program numbers 55 and 65 never pass the upgrade test.
    ''' </summary>
    Private Sub AutoUpdateCodesForAPS(ByRef CheckKeyID As Integer, ByRef KeyIDFound As Boolean, _
                                             ByRef ByteArray() As Byte)


    End Sub
    Private Sub AutoUpdateCodesForANS(ByRef CheckKeyID As Integer, ByRef KeyIDFound As Boolean, _
                                             ByRef ByteArray() As Byte)


        ' numbercodes is 0, so both arrays have only index 0 and the For loop from 1 to 0 never
        ' runs. KeyIDFound always ends False and ByteArray is left as passed.
        KeyIDFound = False

        Dim numbercodes As Integer = 0


        Dim SearchID As Integer
        Dim SearchCodeCRC As Integer
        Dim KeyCodeCRC As Integer
        Dim CodeC As String
        Dim i As Integer

        Dim codeName(numbercodes) As String
        Dim codeKey As String
        Dim codeValue2(numbercodes) As String


        'Read ID loop
        For i = 1 To numbercodes
            Try


                'Decode CodeName and Find Value 1
                codeKey = "D" 'Other values = "T,C,D,N,R"
                CodeC = Encryption.Crypt(codeKey, Encryption.GetKey(1), codeName(i))

                If CodeC = "LASTKEY" Then Exit For

                SearchID = CInt(CLong(CodeC, False))
                SearchCodeCRC = GetCRCValue(CodeC)

                codeKey = "D" 'Other values = "T,C,D,N,R"
                CodeC = Encryption.Crypt(codeKey, Encryption.GetKey(2), codeValue2(i))
                KeyCodeCRC = CInt(CLong(CodeC, False))

                If SearchCodeCRC = KeyCodeCRC Then
                    'Test the ID
                    If SearchID = CheckKeyID Then
                        KeyIDFound = True
                        Exit For
                    End If
                End If

            Catch ex As Exception

            End Try
        Next i

    End Sub
    Private Sub AutoUpdateCodesForPFA(ByRef CheckKeyID As Integer, ByRef KeyIDFound As Boolean, _
                                             ByRef ByteArray() As Byte)

        ' Only clears KeyIDFound and leaves ByteArray as passed, so it never reports a match.
        KeyIDFound = False

        Dim numbercodes As Integer = 0

        Dim SearchID As Integer
        Dim SearchCodeCRC As Integer
        Dim KeyCodeCRC As Integer
        Dim CodeC As String
        Dim i As Integer

    End Sub
    Private Sub AutoUpdateCodesForSSL(ByRef CheckKeyID As Integer, ByRef KeyIDFound As Boolean, _
                                             ByRef ByteArray() As Byte)

        ' Only clears KeyIDFound and leaves ByteArray as passed, so it never reports a match.
        KeyIDFound = False

        Dim numbercodes As Integer = 0

        Dim SearchID As Integer
        Dim SearchCodeCRC As Integer
        Dim KeyCodeCRC As Integer
        Dim CodeC As String
        Dim i As Integer

    End Sub
    ''' <summary>
    ''' Same search as AutoUpdateCodesForApp, over the 20-entry table for program numbers 51 and 61,
    ''' with its own six ByteArray values.
    ''' </summary>
    Private Sub AutoUpdateCodesForGSC(ByRef CheckKeyID As Integer, ByRef KeyIDFound As Boolean, _
                                             ByRef ByteArray() As Byte)


        'GSC is AutoUpgradeable
        KeyIDFound = False

        Dim numbercodes As Integer = 0

        '================================================================================================================================
        'AutoUpdate codes for the GSC Module (that fit Fathom and Arrow)
        numbercodes = 20


        Dim SearchID As Integer
        Dim SearchCodeCRC As Integer
        Dim KeyCodeCRC As Integer
        Dim CodeC As String
        Dim i As Integer

        Dim codeName(numbercodes) As String
        Dim codeKey As String
        Dim codeValue2(numbercodes) As String

        ' Entry pairs follow the same rule as the other tables: codeName and codeValue2 share one
        ' index, and numbercodes must be at least the highest index.
        codeName(1) = "3E211D 77DFB68EE67CA"              'GSC - codeName(1)
        codeValue2(1) = "3E3B 25DF54FE876E6"
        codeName(2) = "BFBFB5BCB2B0BEBEB5B1" 'GSC- codeName(2)
        codeValue2(2) = "9C86D364FE4BEE4D35 C51"
        codeName(3) = "C8B4AEB7ADB7B6A59B9A" 'GSC - codeName(3)
        codeValue2(3) = "1A 051EC411E213C38 15A"
        codeName(4) = "9A83FE78E976F767DC5A" 'GSC - codeName(4)
        codeValue2(4) = "54CA92A8BC95A7BAA6B782DF"
        codeName(5) = "14 673F46FF474EA58DF" 'GSC - codeName(5)
        codeValue2(5) = "4131 35BF74EEC4CCE6F"
        codeName(6) = "3D3C29 C7BF969D147D7" 'GSC - codeName(6)
        codeValue2(6) = "E144122D 351EE4DCB6CCA"
        codeName(7) = "B8A09C82F478F066D35E" 'GSC - codeName(7)
        codeValue2(7) = "077FD961FF54EB4FC992A886"
        codeName(8) = "0E 87AFC75F86BD5422D" 'GSC - codeName(8)
        codeValue2(8) = "77E375C29CB18EADAF8CD2"
        codeName(9) = "C3B2ADB5A281EF6FE244" 'GSC - codeName(9)
        codeValue2(9) = "C3BB9BBC88DA61FC7FD867"
        codeName(10) = "A4938C928D949582F271" 'GSC - codeName(10)
        codeValue2(10) = "1274CC6EC49FB880FE51E946"
        codeName(11) = "3D201410 E131E18 C68E6" 'GSC - codeName(11)
        codeValue2(11) = "261C3D 155EA4FEC55E272"
        codeName(12) = "B6A9989F9F82EA6EE64EC4" 'GSC - codeName(12)
        codeValue2(12) = "3F2730 E2432 C28112A32 F"
        codeName(13) = "D549383A2A373424101F16" 'GSC - codeName(13)
        codeValue2(13) = "30162E C2733 C292A35 45C"
        codeName(14) = "928D86EB64C0AA9181E053" 'GSC - codeName(14)
        codeValue2(14) = "CDB18DABBB8AD26AD561FA"
        codeName(15) = "14 B 46BE74A251B1411 F" 'GSC - codeName(15)
        codeValue2(15) = "9E80DE7BC99AA4BAA6BE9B"
        codeName(16) = "B0AFA384F373F06CD959D5" 'GSC - codeName(16)
        codeValue2(16) = "A39BA7B482D668CC4DE94F"
        codeName(17) = "C3BAB7B0AE8BE659CE56CF" 'GSC - codeName(17)
        codeValue2(17) = "2B132F C2438 157C794A7"
        codeName(18) = "AA9588968C969582F778E9" 'GSC - codeName(18)
        codeValue2(18) = "B3ABB586DF7DDC7CE777C19D"
        codeName(19) = "7BE351DF5EDB4DCABFA290" 'GSC - codeName(19)
        codeValue2(19) = "51C869F34EE27CDC5DE6"
        '3.6 codes
        codeName(20) = "48DA59FB17372530" '3.61 - codeName(20)
        codeValue2(20) = "0572CB6EC698BF9F9D"

        ByteArray(0) = 157
        ByteArray(1) = 201
        ByteArray(2) = 120
        ByteArray(3) = 99
        ByteArray(4) = 74
        ByteArray(5) = 17

        ' Read ID loop
        For i = 1 To numbercodes
            Try


                'Decode CodeName and Find Value 1
                codeKey = "D" 'Other values = "T,C,D,N,R"
                CodeC = Encryption.Crypt(codeKey, Encryption.GetKey(1), codeName(i))

                If CodeC = "LASTKEY" Then Exit For

                SearchID = CInt(CLong(CodeC, False))
                SearchCodeCRC = GetCRCValue(CodeC)

                codeKey = "D" 'Other values = "T,C,D,N,R"
                CodeC = Encryption.Crypt(codeKey, Encryption.GetKey(2), codeValue2(i))
                KeyCodeCRC = CInt(CLong(CodeC, False))

                If SearchCodeCRC = KeyCodeCRC Then
                    'Test the ID
                    If SearchID = CheckKeyID Then
                        KeyIDFound = True
                        Exit For
                    End If
                End If

            Catch ex As Exception

            End Try
        Next i

    End Sub
    ''' <summary>
    ''' Same search over a two-entry table for program numbers 52 and 62, again with its own six
    ''' ByteArray values.
    ''' </summary>
    Private Sub AutoUpdateCodesForXTS(ByRef CheckKeyID As Integer, ByRef KeyIDFound As Boolean, _
                                             ByRef ByteArray() As Byte)

        KeyIDFound = False

        Dim numbercodes As Integer = 0

        '================================================================================================================================
        'XTS keys with SSL module
        numbercodes = 2


        Dim SearchID As Integer
        Dim SearchCodeCRC As Integer
        Dim KeyCodeCRC As Integer
        Dim CodeC As String
        Dim i As Integer

        Dim codeName(numbercodes) As String
        Dim codeKey As String
        Dim codeValue2(numbercodes) As String


        codeName(1) = "E656CF5FD350DA43323520" 'New XTS codes with SSL module for Fathom Version 3.0
        codeValue2(1) = "FB62F14CE679C39787D0"
        codeName(2) = "FB 6 2 211 9173E" 'New XTS codes with SSL module for Fathom Version 3.0
        codeValue2(2) = "24132A30 45EF9403C"


        ByteArray(0) = 237
        ByteArray(1) = 170
        ByteArray(2) = 91
        ByteArray(3) = 231
        ByteArray(4) = 250
        ByteArray(5) = 87

        ' Read ID loop
        For i = 1 To numbercodes
            Try


                'Decode CodeName and Find Value 1
                codeKey = "D" 'Other values = "T,C,D,N,R"
                CodeC = Encryption.Crypt(codeKey, Encryption.GetKey(1), codeName(i))

                If CodeC = "LASTKEY" Then Exit For

                SearchID = CInt(CLong(CodeC, False))
                SearchCodeCRC = GetCRCValue(CodeC)

                codeKey = "D" 'Other values = "T,C,D,N,R"
                CodeC = Encryption.Crypt(codeKey, Encryption.GetKey(2), codeValue2(i))
                KeyCodeCRC = CInt(CLong(CodeC, False))

                If SearchCodeCRC = KeyCodeCRC Then
                    'Test the ID
                    If SearchID = CheckKeyID Then
                        KeyIDFound = True
                        Exit For
                    End If
                End If

            Catch ex As Exception

            End Try
        Next i

    End Sub
    ''' <summary>
    ''' Raises the version stored for FeatureNum to the running version when the key ID is listed in
    ''' that feature's code table. On a match it writes three version characters at the feature's
    ''' block offset and six table bytes at offset + 10, and bumps the counter in main-memory byte
    ''' 1. While ErrFlag is still 0, AppVerValue is then set just above the running version so the
    ''' caller's check passes. KeyFile must be main memory (65520) of a logged-in key, as
    ''' LogIntoUSBKey passes it. Without a match nothing is written and AppVerValue is unchanged.
    ''' </summary>
    Private Sub AutoUpgradeKey(ByRef KeyFile As HaspFile, ByRef FeatureNum As aftHASPProdNumEnum, _
                              ByRef AppVerValue As Single, ByRef LocalKeyID As Integer, _
                              ByRef FileNum As Integer)

        Dim CanUpgrade As Boolean
        Dim KeyStartLoc As Integer
        Dim ii As Integer
        Dim AppVerString As String
        Dim HaspAPIRetVal As Integer
        Dim CData As HaspData
        Dim ErrFlag As Integer
        Dim AppUpgNum As Integer
        Dim AppUpgByte As Byte
        Dim AppCustArray(5) As Byte

        'Zero out the error flag
        ErrFlag = 0
        'Start with a flag that won't upgrade, then set to flag for upgrade
        CanUpgrade = False


        'See if the app can be updated
        Select Case FeatureNum
            ' The table is chosen by program number. Base applications 1, 6, 9 and 20, and the
            ' group 7, 8, 12 and 13, share AutoUpdateCodesForApp. 51/61 use the GSC table, 52/62
            ' XTS, 55/65 APS and 56/66 ANS. Any other number, such as 53, 11 or 16, matches no
            ' case and CanUpgrade stays False.
            Case aftHASPProdNumEnum.aftHASPProdNumFathom, _
                aftHASPProdNumEnum.aftHASPProdNumArrow, _
                aftHASPProdNumEnum.aftHASPProdNumImpulse, _
                aftHASPProdNumEnum.aftHASPProdNumXStream
                AutoUpdateCodesForApp(LocalKeyID, CanUpgrade, AppCustArray)

            Case aftHASPProdNumEnum.aftHASPProdNumFthGSC, _
                aftHASPProdNumEnum.aftHASPProdNumAroGSC
                AutoUpdateCodesForGSC(LocalKeyID, CanUpgrade, AppCustArray)

            Case aftHASPProdNumEnum.aftHASPProdNumFthXTS, _
                aftHASPProdNumEnum.aftHASPProdNumAroXTS

                AutoUpdateCodesForXTS(LocalKeyID, CanUpgrade, AppCustArray)

            Case aftHASPProdNumEnum.aftHASPProdNumFthAPS, _
                aftHASPProdNumEnum.aftHASPProdNumAroAPS
                AutoUpdateCodesForAPS(LocalKeyID, CanUpgrade, AppCustArray)

            Case aftHASPProdNumEnum.aftHASPProdNumFthANS, _
                aftHASPProdNumEnum.aftHASPProdNumAroANS
                AutoUpdateCodesForANS(LocalKeyID, CanUpgrade, AppCustArray)

            ' An empty case, so program number 10 is never upgraded.
            Case aftHASPProdNumEnum.aftHASPProdNumChempakData

            Case aftHASPProdNumEnum.aftHASPProdNumEUS, _
                aftHASPProdNumEnum.aftHASPProdNumSteamCalc, _
                aftHASPProdNumEnum.aftHASPProdNumCPViewer, _
                aftHASPProdNumEnum.aftHASPProdNumCPAddin
                AutoUpdateCodesForApp(LocalKeyID, CanUpgrade, AppCustArray)

        End Select

        ' FileNum is the debug file opened by LogIntoUSBKey; it is written only when DebugTokens
        ' is on.
        If DebugTokens Then
            PrintLine(FileNum, "  App/Module   = " & GetNameFromApp(FeatureNum) & " " & Format(AppVerValue, "#0.0"))
            PrintLine(FileNum, "  AutoUpdate   = " & ToSTR(CanUpgrade))
        End If
        If CanUpgrade = True Then
            'Update the version and the number for a successful upgrade
            AppVerString = Format(GetAppVersion(""), "00.0")
            ' Trace: a running version of 6.7 formats as "06.7" and becomes "067" once the decimal
            ' symbol is removed; 12.3 becomes "123". Removing whatever GetDecimalSymbol returns
            ' keeps this working when the culture uses a comma. These are the same three
            ' characters LogIntoUSBKey reads back after its two-digit application-number prefix.
            AppVerString = ReplaceStringWithString(AppVerString, GetDecimalSymbol(), "", False)

            'Convert to a byte array
            KeyStartLoc = GetMemoryOffsetFromApp(FeatureNum)
            ' Each character's code is written to offset, offset + 1 and offset + 2; for program 6
            ' that is bytes 96, 97 and 98. A version of 100 or more gives a longer string, and
            ' only its first three characters are written.
            For ii = 0 To 2
                KeyFile.FilePos = (KeyStartLoc + ii) * KeyFile.TypeSize(17)
                AppUpgByte = CByte(AFTtoAsc(AppVerString.Substring(ii, 1)))
                HaspAPIRetVal = KeyFile.WriteByte(AppUpgByte)
                If HaspAPIRetVal <> 0 Then
                    If DebugTokens Then
                        PrintLine(FileNum, "Failed to write to memory location " & ToSTR(KeyStartLoc + ii) & ".")
                        ErrFlag = 1
                    End If
                End If
            Next ii

            'Also need to update the user custom pieces to say which code level we loaded
            KeyStartLoc = KeyStartLoc + 10
            ' Positions offset + 10 to offset + 15 are the same six bytes DecryptUSBKeyMemory
            ' compares with the encrypted profile string. GetAppEncryptString always makes that
            ' string six characters long for a listed feature. AppCustArray(0) goes to offset +
            ' 10.
            For ii = 1 To 6
                KeyFile.FilePos = (KeyStartLoc + ii - 1) * KeyFile.TypeSize(17)
                HaspAPIRetVal = KeyFile.WriteByte(AppCustArray(ii - 1))
                If HaspAPIRetVal <> 0 Then
                    If DebugTokens Then
                        PrintLine(FileNum, "Failed to write to memory location " & ToSTR(KeyStartLoc + ii - 1) & ".")
                        ErrFlag = 2
                    End If
                End If
            Next ii

            'Update the number if programs have been updated on this key
            KeyStartLoc = 1 'Loc 1 stores the number of programs upgraded for this key
            ' Main-memory byte 1 counts upgrades for the key. The value read plus one is written
            ' back, and after 255 it wraps to 1 rather than 0, so 255 becomes 1.
            KeyFile.FilePos = (KeyStartLoc) * KeyFile.TypeSize(17)
            CData = KeyFile.ReadByte
            AppUpgNum = CData.Integer + 1
            If AppUpgNum > 255 Then AppUpgNum = 1
            HaspAPIRetVal = KeyFile.WriteByte(CByte(AppUpgNum))
            If HaspAPIRetVal <> 0 Then
                If DebugTokens Then
                    PrintLine(FileNum, "Failed to write to update number (" & ToSTR(AppUpgNum) & ").")
                    ErrFlag = 2
                End If
            End If


            'Return the upgraded version number
            If ErrFlag = 0 Then
                ' The 0.001 matches the tolerance LogIntoUSBKey adds to the stored version. The
                ' caller's AppVersionValue < AppVersionRunning test therefore fails, and the
                ' upgrade counts as accepted even with Single rounding.
                AppVerValue = GetAppVersion("") + 0.001

                If DebugTokens Then
                    PrintLine(FileNum, "  Upgraded Ver = " & Format(AppVerValue - 0.001, "#0.0"))
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' For a key whose ID is in InvalidKeyList, sets OKToProceed False and rewrites the key so
    ''' later checks reject it. Main-memory byte 2 becomes 2, bytes 16 to 1263 become 0, and licence
    ''' bytes 0 to 447 become 255. Main-memory bytes 0, 1 and 3 to 15, which hold the data version,
    ''' upgrade counter and ID bytes, are left alone. For an unlisted ID it returns at once without
    ''' touching OKToProceed.
    ''' </summary>
    Private Sub CheckForInvalidKey(ByRef LocalKey As Hasp, ByRef CheckID As Integer, ByRef FileNum As Integer, ByRef OKToProceed As Boolean)

        Dim KeyFile As HaspFile
        Dim BeginLoc As Integer
        Dim EndLoc As Integer
        Dim ii As Integer

        Dim IsInvalidKey As Boolean = InvalidKeyList(CheckID)

        'Return if the key doesn't need to be wiped.
        If IsInvalidKey = False Then Exit Sub

        ' OKToProceed is cleared before any write, so LogIntoUSBKey reports the key as wiped even
        ' if some writes below fail.
        OKToProceed = False

        If DebugTokens Then PrintLine(FileNum, "  KeyID On List= " & ToSTR(CheckID))

        'Set the status to indicate a wiped key (2=wiped)
        KeyFile = LocalKey.GetFile(65520)
        ' Status byte 2 must equal 1 for LogIntoUSBKey and ShowUSBKeyDiag to accept a key. Writing
        ' 2 makes both report it as inactive on the next check.
        BeginLoc = 2
        KeyFile.FilePos = (BeginLoc) * KeyFile.TypeSize(17)
        If KeyFile.IsLoggedIn() = False Then
            If DebugTokens Then
                PrintLine(FileNum, "  Is Logged In = False")
                Exit Sub
            End If
        End If
        Dim val As Byte = 2
        Dim HaspAPIRetVal As Integer = KeyFile.WriteByte(val)
        If HaspAPIRetVal <> 0 Then
            If DebugTokens Then PrintLine(FileNum, "  Error writing status.")
        End If

        'Delete all features on the main memory except for the key(s)
        BeginLoc = 16
        ' EndLoc is 1279 - 16 = 1263, so the 1248 bytes from 16 to 1263 are zeroed. That covers
        ' every block offset in GetMemoryOffsetFromApp; the highest is 1184, with its profile
        ' ending at 1199.
        EndLoc = 1279 - BeginLoc
        For ii = BeginLoc To EndLoc
            KeyFile.FilePos = ii * KeyFile.TypeSize(17)
            val = 0
            HaspAPIRetVal = KeyFile.WriteByte(val)
            If HaspAPIRetVal <> 0 Then
                If DebugTokens Then PrintLine(FileNum, "  Error main at byte #" & ToSTR(ii))
            End If
        Next ii

        'Wipe out all customer information.
        KeyFile = Nothing
        ' Licence bytes 0 to 447 are 448 bytes, four per program number for numbers 1 to 112. The
        ' 255 written here is outside the 1 to 254 range CheckForKeyInUse accepts, so it reads
        ' back as "0" users.
        KeyFile = LocalKey.GetFile(65522)
        BeginLoc = 0
        EndLoc = 447
        If KeyFile.IsLoggedIn = False Then
            If DebugTokens Then
                PrintLine(FileNum, "  License Is Logged In = False")
                Exit Sub
            End If
        End If
        For ii = BeginLoc To EndLoc
            KeyFile.FilePos = ii * KeyFile.TypeSize(17)
            val = 255
            HaspAPIRetVal = KeyFile.WriteByte(val)
            If HaspAPIRetVal <> 0 Then
                If DebugTokens Then PrintLine(FileNum, "  Error main at byte #" & ToSTR(ii))
            End If
        Next ii

        KeyFile = Nothing

    End Sub
    ''' <summary>
    ''' Checks the key for FeatureNum and returns the result through its ByRef arguments.
    ''' CheckStatus summarises, USBKeyErrorCode ends as the aftHASPErrorEnum value, and a successful
    ''' CheckType 0 also returns the user limit and key ID. Stages run in a fixed order, each
    ''' guarded by OKToProceed so the first failure skips the rest: login, key info and ID checks
    ''' (only with GetKeyInfo), version and auto-upgrade, encrypted profile, user limit, then the
    ''' already-running test. Outside EXE mode, in demo mode or for the viewer it returns success
    ''' without touching a key.
    ''' </summary>
    Friend Sub LogIntoUSBKey(ByRef CheckType As Integer, ByRef FeatureNum As aftHASPProdNumEnum, ByRef ReturnMessage As String, ByRef CheckStatus As cccheckEnum, ByRef USBKeyErrorCode As Integer, ByRef KeyType As aftHASPKeyType, ByRef NumNetUsers As Integer, ByRef ProdSerialNum As Integer, ByRef GetKeyInfo As Boolean)
        'Evaluates the USB key for the proper level
        'Returns whether the key is found, the number of licenses on the key
        '   and the ID of the key
        'CheckType options
        '   0 - check in and keep the feature logged in.
        '       This will also check for an invalid USB key and wipe it, if necessary.
        '   1 - check with a feature that is already logged in
        '   2 - check in and get key information but do not keep logged in
        Dim usbfile As HaspFile
        Dim xmlDoc As XmlDocument
        Dim AppVersionString As String = ""
        Dim AppVersionValue As Single
        Dim AppVersionRunning As Single
        Dim AppFeatureString As String
        Dim AppNumUsersString As String
        Dim NodeList As System.Xml.XmlNodeList
        Dim CData As HaspData
        Dim KeyLoc As Integer
        Dim CRCVal As Integer
        Dim IDVal As Integer
        Dim MaxUsers As Integer
        Dim KeyData As Integer
        Dim KeyStatus As Integer
        Dim KeyID As Integer
        Dim i As Integer
        Dim ii As Integer
        Dim OKToProceed As Boolean
        Dim LegacyObj As HaspLegacy
        Dim IdleRetVal As Integer
        Dim FldValue As String
        Dim KeyNameField As Integer
        Dim Feature As HaspFeature
        Dim haspError As aftHASPErrorEnum
        Dim key As Hasp
        Dim AppEncryptString As String
        Dim FileNum As Integer
        Dim CDataString As String
        Dim ReturnError As String
        Dim ErrorFlag As Integer

        'Turns off the error display so it doesn't interfere with loading the program
        If EXE_Mode Then
            ' With On Error Resume Next, a runtime error such as a failed XML parse or a
            ' non-numeric node makes execution continue at the next statement. Later OKToProceed
            ' checks and the final status mapping therefore still run. Outside EXE mode, errors
            ' propagate normally.
            On Error Resume Next
        End If

        ' This first debug block only records entry and closes the file again. The file is
        ' reopened below, once the early exit for non-key modes has been passed.
        If DebugTokens Then
            FileNum = FreeFile()
            FileOpen(FileNum, BuildFilePath("Token.dbg", 8, 0), OpenMode.Append)
            Call PrintLine(FileNum, "  In LogIntoUSBKey")
            FileClose(FileNum)
        End If

        ' CheckType 0 clears the remembered ID of the feature's group, so only the ID read in this
        ' call is stored. Other types copy the remembered ID into KeyID, which is later compared
        ' with the key and returned as ProdSerialNum on failure. Program numbers outside these
        ' groups, such as 50, 54 or 7, leave KeyID at 0.
        If CheckType = 0 Then 'Run a check and keep logged in.
            Select Case FeatureNum
                Case aftHASPProdNumEnum.aftHASPProdNumFathom, _
                    aftHASPProdNumEnum.aftHASPProdNumArrow, _
                    aftHASPProdNumEnum.aftHASPProdNumImpulse, _
                    aftHASPProdNumEnum.aftHASPProdNumMercury, _
                    aftHASPProdNumEnum.aftHASPProdNumTitan, _
                    aftHASPProdNumEnum.aftHASPProdNumXStream
                    USBKeyID = 0
                Case aftHASPProdNumEnum.aftHASPProdNumFthGSC, _
                    aftHASPProdNumEnum.aftHASPProdNumAroGSC
                    USBKeyIDGST = 0
                Case aftHASPProdNumEnum.aftHASPProdNumFthXTS, _
                    aftHASPProdNumEnum.aftHASPProdNumAroXTS
                    USBKeyIDXTS = 0
                Case aftHASPProdNumEnum.aftHASPProdNumFthSSL, _
                    aftHASPProdNumEnum.aftHASPProdNumImpSSL
                    USBKeyIDSSL = 0
                Case aftHASPProdNumEnum.aftHASPProdNumXtrPFA, _
                    aftHASPProdNumEnum.aftHASPProdNumImpPFA
                    USBKeyIDPFA = 0
                Case aftHASPProdNumEnum.aftHASPProdNumFthAPS, _
                    aftHASPProdNumEnum.aftHASPProdNumAroAPS
                    USBKeyIDAPS = 0
                Case aftHASPProdNumEnum.aftHASPProdNumFthANS, _
                    aftHASPProdNumEnum.aftHASPProdNumAroANS
                    USBKeyIDANS = 0
                Case aftHASPProdNumEnum.aftHASPProdNumChempakData
                    USBKeyIDCPData = 0
            End Select
        Else
            Select Case FeatureNum
                Case aftHASPProdNumEnum.aftHASPProdNumFathom, _
                    aftHASPProdNumEnum.aftHASPProdNumArrow, _
                    aftHASPProdNumEnum.aftHASPProdNumImpulse, _
                    aftHASPProdNumEnum.aftHASPProdNumMercury, _
                    aftHASPProdNumEnum.aftHASPProdNumTitan, _
                    aftHASPProdNumEnum.aftHASPProdNumXStream
                    KeyID = USBKeyID
                Case aftHASPProdNumEnum.aftHASPProdNumFthGSC, _
                    aftHASPProdNumEnum.aftHASPProdNumAroGSC
                    KeyID = USBKeyIDGST
                Case aftHASPProdNumEnum.aftHASPProdNumFthXTS, _
                    aftHASPProdNumEnum.aftHASPProdNumAroXTS
                    KeyID = USBKeyIDXTS
                Case aftHASPProdNumEnum.aftHASPProdNumFthSSL, _
                    aftHASPProdNumEnum.aftHASPProdNumImpSSL
                    KeyID = USBKeyIDSSL
                Case aftHASPProdNumEnum.aftHASPProdNumXtrPFA, _
                    aftHASPProdNumEnum.aftHASPProdNumImpPFA
                    KeyID = USBKeyIDPFA
                Case aftHASPProdNumEnum.aftHASPProdNumFthAPS, _
                    aftHASPProdNumEnum.aftHASPProdNumAroAPS
                    KeyID = USBKeyIDAPS
                Case aftHASPProdNumEnum.aftHASPProdNumFthANS, _
                    aftHASPProdNumEnum.aftHASPProdNumAroANS
                    KeyID = USBKeyIDANS
                Case aftHASPProdNumEnum.aftHASPProdNumChempakData
                    KeyID = USBKeyIDCPData
            End Select

        End If

        haspError = aftHASPErrorEnum.aftHASPErrorNone

        ReturnMessage = ""

        'Set the default return values for the key not being used.
        If EXE_Mode = False Or DemoType > 0 Or ViewerVersion Then
            ' In the non-key modes the result is forced to found. Otherwise the default is no
            ' token until a stage proves otherwise.
            CheckStatus = cccheckEnum.cccheckTokenFound
        Else
            CheckStatus = cccheckEnum.cccheckNoToken
        End If


        ' Returns before any key access, so NumNetUsers, ProdSerialNum, KeyType and
        ' USBKeyErrorCode keep their incoming values in these modes.
        If EXE_Mode = False Or DemoType > 0 Or ViewerVersion Then
            Exit Sub
        End If

        'Allows the program to continue even if an error is encountered
        Err.Clear()
        OKToProceed = True

        'Start logging, if debug is on
        If DebugTokens Then
            ' The debug file stays open from here until the FileClose near the end. Every later
            ' PrintLine in this method, and in the AutoUpgradeKey and CheckForInvalidKey calls it
            ' makes, writes to it.
            FileNum = FreeFile()
            FileOpen(FileNum, BuildFilePath("Token.dbg", 8, 0), OpenMode.Append)
            Select Case FeatureNum
                Case aftHASPProdNumEnum.aftHASPProdNumFathom, _
                    aftHASPProdNumEnum.aftHASPProdNumArrow, _
                    aftHASPProdNumEnum.aftHASPProdNumImpulse, _
                    aftHASPProdNumEnum.aftHASPProdNumMercury, _
                    aftHASPProdNumEnum.aftHASPProdNumTitan, _
                    aftHASPProdNumEnum.aftHASPProdNumXStream
                    PrintLine(FileNum, "===== Looking for the application on a USB Key =====")
                Case aftHASPProdNumEnum.aftHASPProdNumFthCST, _
                    aftHASPProdNumEnum.aftHASPProdNumAroCST
                    PrintLine(FileNum, "===== Looking for the CST Module on a USB Key =====")
                Case aftHASPProdNumEnum.aftHASPProdNumFthGSC, _
                    aftHASPProdNumEnum.aftHASPProdNumAroGSC
                    PrintLine(FileNum, "===== Looking for the GSC Module on a USB Key =====")
                Case aftHASPProdNumEnum.aftHASPProdNumFthXTS, _
                    aftHASPProdNumEnum.aftHASPProdNumAroXTS
                    PrintLine(FileNum, "===== Looking for the XTS Module on a USB Key =====")
                Case aftHASPProdNumEnum.aftHASPProdNumFthSSL, _
                    aftHASPProdNumEnum.aftHASPProdNumImpSSL
                    PrintLine(FileNum, "===== Looking for the SSL Module on a USB Key =====")
                Case aftHASPProdNumEnum.aftHASPProdNumXtrPFA, _
                    aftHASPProdNumEnum.aftHASPProdNumImpPFA
                    PrintLine(FileNum, "===== Looking for the PFA Module on a USB Key =====")
                Case aftHASPProdNumEnum.aftHASPProdNumFthAPS, _
                    aftHASPProdNumEnum.aftHASPProdNumAroAPS
                    PrintLine(FileNum, "===== Looking for the APS Module on a USB Key =====")
                Case aftHASPProdNumEnum.aftHASPProdNumFthANS, _
                    aftHASPProdNumEnum.aftHASPProdNumAroANS
                    PrintLine(FileNum, "===== Looking for the ANS Module on a USB Key =====")
                Case aftHASPProdNumEnum.aftHASPProdNumFthNSL
                    PrintLine(FileNum, "===== Looking for the NSL Module on a USB Key =====")
                Case aftHASPProdNumEnum.aftHASPProdNumChempakData
                    PrintLine(FileNum, "===== Looking for the Chempak data on a USB Key =====")
                Case aftHASPProdNumEnum.aftHASPProdNumEUS, _
                    aftHASPProdNumEnum.aftHASPProdNumSteamCalc, _
                    aftHASPProdNumEnum.aftHASPProdNumCPViewer, _
                    aftHASPProdNumEnum.aftHASPProdNumCPAddin
                    PrintLine(FileNum, "===== Looking for the application on a USB Key =====")
            End Select
            PrintLine(FileNum, "  CheckType   = " & CType(CheckType, String))
            PrintLine(FileNum, "  FeatureNum  = " & CType(CInt(FeatureNum), String))
        End If

        ' A fresh HaspApplication is created on each call and released at the end.
        ' CheckForKeyInUse, called further down, relies on it through the module field.
        haspApp = New AKSHASP.HaspApplication

        OKToProceed = True                                      'Continue processing KeyID codes at this point.

        ' Log Me into the dongle containing the product id, looking for my features
        If DebugTokens Then
            PrintLine(FileNum, "  Looking for feature #" & ToSTR(CInt(FeatureNum)) & ".")
        End If
        ' CheckType 0 and 2 build a new feature and Hasp object. CheckType 1 reuses the object a
        ' previous CheckType 0 call stored, which exists only for program numbers 6, 61, 62, 65,
        ' 66 and 10.
        If (CheckType = 0) Or (CheckType = 2) Then

            Feature = haspApp.FromProgNumFeature(FeatureNum) 'Call the automatic feature assignment
            ' While the method runs, USBKeyErrorCode holds raw HASP statuses (SetOptions here,
            ' then Login). It is overwritten with haspError before returning.
            USBKeyErrorCode = Feature.SetOptions(8192, 0)
            If DebugTokens Then PrintLine(FileNum, "  SetOptions   = " & ToSTR(USBKeyErrorCode))

            key = haspApp.Hasp(Feature)
            If key Is Nothing Then
                If DebugTokens Then PrintLine(FileNum, "  Error setting key to Feature.")
                haspError = aftHASPErrorEnum.aftHASPErrorCannotFindKey
                OKToProceed = False
            End If

        Else
            Select Case FeatureNum
                Case aftHASPProdNumEnum.aftHASPProdNumArrow
                    key = haspKeyProduct
                Case aftHASPProdNumEnum.aftHASPProdNumAroGSC
                    key = haspKeyGSC
                Case aftHASPProdNumEnum.aftHASPProdNumAroXTS
                    key = haspKeyXTS
                Case aftHASPProdNumEnum.aftHASPProdNumAroAPS
                    key = haspKeyAPS
                Case aftHASPProdNumEnum.aftHASPProdNumAroANS
                    key = haspKeyANS
                Case aftHASPProdNumEnum.aftHASPProdNumChempakData
                    key = haspKeyChempakData
            End Select
        End If

        If (CheckType = 0) Or (CheckType = 2) Then
            If DebugTokens Then PrintLine(FileNum, "  Logging into the key.")
            ' A nonzero login status stops the remaining stages for this feature only. Other
            ' features are checked in separate calls and are unaffected.
            USBKeyErrorCode = key.Login(vendorCode)

            'Note that the product code is not activated only give an error for the key
            'We continue for the other dongles without having this code present
            If USBKeyErrorCode <> 0 Then
                If DebugTokens Then PrintLine(FileNum, "  Feature #" & ToSTR(CInt(FeatureNum)) & " not available: " & StatusCode(USBKeyErrorCode))
                haspError = aftHASPErrorEnum.aftHASPErrorFeatureNotAvailable
                OKToProceed = False
            Else
                If DebugTokens Then PrintLine(FileNum, "  Feature #" & ToSTR(CInt(FeatureNum)) & " OK")
            End If
        Else
            ' CheckType 1 only asks whether the stored session is still logged in. The status
            ' printed here is the value USBKeyErrorCode had on entry, since nothing in this branch
            ' sets it.
            If Not key.IsLoggedIn() Then
                If DebugTokens Then PrintLine(FileNum, "  Feature #" & ToSTR(CInt(FeatureNum)) & " not logged in: " & StatusCode(USBKeyErrorCode))
                haspError = aftHASPErrorEnum.aftHASPErrorFeatureNotAvailable
                OKToProceed = False
            End If
        End If


        'Getting key information
        If GetKeyInfo = True Then

            ' Everything up to the end of this GetKeyInfo block runs only when GetKeyInfo is True.
            ' With it False, the method goes straight to the version check, leaving KeyType and
            ' MaxUsers untouched and IDVal at 0.
            If OKToProceed = True Then

                If DebugTokens Then PrintLine(FileNum, "  Getting the key information.")
                ' KeyInfo returns an XML description of the physical key, which is parsed below
                ' for haspid and nethasptype.
                CData = key.GetSessionInfo(key.KeyInfo)
                If (CData.Status <> 0) Or (CData Is Nothing) Then
                    If DebugTokens Then PrintLine(FileNum, "  Error getting the key information: " & StatusCode(CData.Status))
                    haspError = aftHASPErrorEnum.aftHASPErrorCannotGetKeyInfo
                    OKToProceed = False
                End If
            End If

            '-----------------------------------------------
            If OKToProceed = True Then
                ' Now parse the information returned from HASP
                If DebugTokens Then PrintLine(FileNum, "  Reading the key information.")

                xmlDoc = New Xml.XmlDocument()
                xmlDoc.LoadXml(CData.String)

                'Check that the Product ID matches the set USBKeyID
                If DebugTokens Then PrintLine(FileNum, "  Reading the key ID.")

                ' The first haspid node is the key's ID, and a missing node is reported as an XML
                ' parse failure. A non-numeric value makes CType throw.
                NodeList = xmlDoc.SelectNodes("hasp_info/keyspec/hasp/haspid")
                If (NodeList Is Nothing) Or (NodeList.Count = 0) Then
                    If DebugTokens Then PrintLine(FileNum, "  Error getting the key ID ")
                    haspError = aftHASPErrorEnum.aftHASPErrorCannotParseXMLData
                    OKToProceed = False
                Else

                    IDVal = CType(NodeList.Item(0).InnerText, Integer)

                    If DebugTokens Then
                        PrintLine(FileNum, "  Read Key ID  = " & ToSTR(IDVal))
                        PrintLine(FileNum, "  Saved Key ID = " & ToSTR(KeyID))
                    End If

                    'Only do this test if the key was found correctly.
                    If CheckType = 0 Then 'If checkout then freshly pull the USBKeyID
                        ' CheckType 0 refreshes the remembered ID for the feature's group, and
                        ' CheckType 2 neither stores nor compares. CheckType 1 fails with a
                        ' mismatch when the key's ID differs from a nonzero remembered one, for
                        ' example remembered 1234 and read 5678.
                        Select Case FeatureNum
                            Case aftHASPProdNumEnum.aftHASPProdNumFathom, _
                                aftHASPProdNumEnum.aftHASPProdNumArrow, _
                                aftHASPProdNumEnum.aftHASPProdNumImpulse, _
                                aftHASPProdNumEnum.aftHASPProdNumMercury, _
                                aftHASPProdNumEnum.aftHASPProdNumTitan, _
                                aftHASPProdNumEnum.aftHASPProdNumXStream
                                USBKeyID = IDVal
                            Case aftHASPProdNumEnum.aftHASPProdNumFthGSC, _
                                aftHASPProdNumEnum.aftHASPProdNumAroGSC
                                USBKeyIDGST = IDVal
                            Case aftHASPProdNumEnum.aftHASPProdNumFthXTS, _
                                aftHASPProdNumEnum.aftHASPProdNumAroXTS
                                USBKeyIDXTS = IDVal
                            Case aftHASPProdNumEnum.aftHASPProdNumFthSSL, _
                                aftHASPProdNumEnum.aftHASPProdNumImpSSL
                                USBKeyIDSSL = IDVal
                            Case aftHASPProdNumEnum.aftHASPProdNumXtrPFA, _
                                aftHASPProdNumEnum.aftHASPProdNumImpPFA
                                USBKeyIDPFA = IDVal
                            Case aftHASPProdNumEnum.aftHASPProdNumFthAPS, _
                                aftHASPProdNumEnum.aftHASPProdNumAroAPS
                                USBKeyIDAPS = IDVal
                            Case aftHASPProdNumEnum.aftHASPProdNumFthANS, _
                                aftHASPProdNumEnum.aftHASPProdNumAroANS
                                USBKeyIDANS = IDVal
                            Case aftHASPProdNumEnum.aftHASPProdNumChempakData
                                USBKeyIDCPData = IDVal
                        End Select

                    ElseIf CheckType = 2 Then

                    ElseIf (IDVal <> KeyID) And (KeyID > 0) Then
                        ' The mismatch stops the remaining stages and ends as CheckStatus
                        ' cccheckUSBKeyChanged.
                        haspError = aftHASPErrorEnum.aftHASPErrorKeyIDMismatch
                        OKToProceed = False
                    End If
                End If
            End If

            'Check if a key is time-limited
            If OKToProceed = True Then
                If DebugTokens Then PrintLine(FileNum, "  Getting the key type.")

                ' nethasptype gives the key's user limit. "UNLIMITED", in any letter case, becomes
                ' 250; otherwise the text must be numeric.
                NodeList = xmlDoc.SelectNodes("hasp_info/keyspec/hasp/nethasptype")
                If (NodeList Is Nothing) Or (NodeList.Count = 0) Then
                    If DebugTokens Then PrintLine(FileNum, "  Error getting the key type ")
                    OKToProceed = False
                Else

                    FldValue = NodeList.Item(0).InnerText

                    If ToUpperAFT(FldValue).Trim = "UNLIMITED" Then
                        MaxUsers = 250
                    Else
                        MaxUsers = CInt(FldValue)
                    End If

                    ' A count of 0 means a stand-alone key: time-limited when the XML has a
                    ' keycaps/rtc node, otherwise single-user. Exactly 10 and 50 give the matching
                    ' network types. Any other count, for example 5 or 250, is classed as the
                    ' 250-user type.
                    If MaxUsers = 0 Then 'Time limited key or total users can be set to zero
                        NodeList = xmlDoc.SelectNodes("hasp_info/keyspec/keycaps/rtc")
                        If (NodeList Is Nothing) Or (NodeList.Count = 0) Then
                            KeyType = aftHASPKeyType.aftHASPKeyTypeMax
                        Else
                            KeyType = aftHASPKeyType.aftHASPKeyTypeTime
                        End If
                    ElseIf MaxUsers = 10 Then 'Network-based key with 10 users
                        KeyType = aftHASPKeyType.aftHASPKeyTypeNet10
                    ElseIf MaxUsers = 50 Then 'Network-based key with 50 users
                        KeyType = aftHASPKeyType.aftHASPKeyTypeNet50
                    Else 'Network-based key with 250 users
                        KeyType = aftHASPKeyType.aftHASPKeyTypeNet250
                    End If

                    If DebugTokens Then
                        Select Case KeyType
                            Case aftHASPKeyType.aftHASPKeyTypeMax
                                PrintLine(FileNum, "  Key Type     = single user stand-alone key")
                            Case aftHASPKeyType.aftHASPKeyTypeTime
                                PrintLine(FileNum, "  Key Type     = time-limited, stand-alone key")
                            Case Else
                                PrintLine(FileNum, "  Key Type     = " & ToSTR(MaxUsers) & " user network key")
                        End Select
                    End If
                End If
            End If

            'Get Main Memory Areas
            If OKToProceed = True Then
                ' Main memory is opened here for the status and ID checks. It is opened again
                ' before the version check, because that stage also runs when GetKeyInfo is False.
                usbfile = key.GetFile(65520)
                If usbfile.IsLoggedIn = False Then 'The file was found but I don't have permission to open it
                    If DebugTokens Then PrintLine(FileNum, "  Failed to get HaspFile object.")
                    haspError = aftHASPErrorEnum.aftHASPErrorGeneralKeyReading
                    OKToProceed = False
                End If
            End If

            'Get key status
            If OKToProceed = True Then
                ' Byte 0 holds the key's data version; only values of 2 or more enable the ID-byte
                ' check below.
                KeyLoc = 0
                usbfile.FilePos = (KeyLoc) * usbfile.TypeSize(17)
                CData = usbfile.ReadByte
                If CData.Status <> 0 Then
                    If DebugTokens Then PrintLine(FileNum, "  Error getting byte #" & ToSTR(KeyLoc) & " from key data version: " & StatusCode(CData.Status))
                    haspError = aftHASPErrorEnum.aftHASPErrorGeneralKeyReading
                    OKToProceed = False
                Else
                    KeyData = CData.Integer
                    If DebugTokens Then PrintLine(FileNum, "  Key Data     = " & ToSTR(KeyData))
                End If
            End If


            If OKToProceed = True Then
                ' Byte 2 must be exactly 1. CheckForInvalidKey sets it to 2, and any value other
                ' than 1 is reported as an inactive key.
                KeyLoc = 2
                usbfile.FilePos = (KeyLoc) * usbfile.TypeSize(17)
                CData = usbfile.ReadByte
                If CData.Status <> 0 Then
                    If DebugTokens Then PrintLine(FileNum, "  Error getting byte #" & ToSTR(KeyLoc) & " from active status: " & StatusCode(CData.Status))
                    haspError = aftHASPErrorEnum.aftHASPErrorGeneralKeyReading
                    OKToProceed = False
                Else
                    KeyStatus = CData.Integer
                    If DebugTokens Then PrintLine(FileNum, "  Key Status   = " & ToSTR(KeyStatus))
                    If KeyStatus <> 1 Then
                        haspError = aftHASPErrorEnum.aftHASPErrorInactiveKey
                        OKToProceed = False
                    End If
                End If
            End If


            'Get KeyID values and compare
            If OKToProceed = True And CheckType = 0 And KeyData >= 2 Then

                'Get the CRC Value
                CDataString = ToSTR(IDVal)
                ' The absolute CRC of the ID text is split into two-digit groups from the right,
                ' and group n must equal main-memory byte 2 + n. Trace: a CRC of 1234567 gives
                ' groups 67, 45, 23 and 1, compared with bytes 3, 4, 5 and 6. An Integer CRC has
                ' at most ten digits, so at most five bytes (3 to 7) are compared.
                CRCVal = Abs(GetCRCValue(CDataString))

                'Obtain the KeyID pieces
                CDataString = ToSTR(CRCVal)
                i = 0

                ' A one-digit remainder is taken whole and ends the loop. A group such as "05"
                ' converts to 5, so the byte must hold 5.
                Do Until CDataString = ""
                    If CDataString.Length = 1 Then
                        KeyNameField = CInteger(CDataString, False)
                        CDataString = ""
                    Else
                        KeyNameField = CInteger(CDataString.Substring(CDataString.Length - 2), False)
                        CDataString = CDataString.Substring(0, CDataString.Length - 2)
                    End If

                    i = i + 1
                    ' i > 6 stops before a seventh byte would be read, keeping the comparison
                    ' within bytes 3 to 8.
                    If i > 6 Then
                        Exit Do
                    End If

                    KeyLoc = 3
                    usbfile.FilePos = (KeyLoc + i - 1) * usbfile.TypeSize(17)
                    CData = usbfile.ReadByte
                    If CData.Status <> 0 Then
                        If DebugTokens Then PrintLine(FileNum, "  Error getting byte #" & ToSTR(i) & " from KeyID: " & StatusCode(CData.Status))
                        haspError = aftHASPErrorEnum.aftHASPErrorGeneralKeyReading
                        OKToProceed = False
                    Else
                        If DebugTokens Then PrintLine(FileNum, "  ID Pair(" & ToSTR(i) & ")   = " & ToSTR(CData.Integer) & ", " & ToSTR(KeyNameField))
                        If CData.Integer <> KeyNameField Then
                            haspError = aftHASPErrorEnum.aftHASPErrorKeyIDInvalid
                            OKToProceed = False
                        End If
                    End If
                    ' Stops at the first byte that cannot be read or does not match.
                    If OKToProceed = False Then Exit Do
                Loop


            End If


            'Check to see if the key has been wiped
            If OKToProceed = True And CheckType = 0 Then

                ' The invalid-key list is only consulted for the base applications (1, 6, 9, 11,
                ' 16, 20) and the group 7, 8, 12 and 13, during a CheckType 0 check with
                ' GetKeyInfo. A listed key is rewritten by CheckForInvalidKey and the failure
                ' becomes KeyWiped.
                Select Case FeatureNum
                    Case aftHASPProdNumEnum.aftHASPProdNumFathom, _
                        aftHASPProdNumEnum.aftHASPProdNumArrow, _
                        aftHASPProdNumEnum.aftHASPProdNumImpulse, _
                        aftHASPProdNumEnum.aftHASPProdNumMercury, _
                        aftHASPProdNumEnum.aftHASPProdNumTitan, _
                        aftHASPProdNumEnum.aftHASPProdNumXStream
                        CheckForInvalidKey(key, IDVal, FileNum, OKToProceed)
                    Case aftHASPProdNumEnum.aftHASPProdNumEUS, _
                        aftHASPProdNumEnum.aftHASPProdNumSteamCalc, _
                        aftHASPProdNumEnum.aftHASPProdNumCPViewer, _
                        aftHASPProdNumEnum.aftHASPProdNumCPAddin
                        CheckForInvalidKey(key, IDVal, FileNum, OKToProceed)
                End Select

                If OKToProceed = False Then
                    ' CheckForInvalidKey only clears OKToProceed for a listed key, so this maps
                    ' that case alone to KeyWiped.
                    haspError = aftHASPErrorEnum.aftHASPErrorKeyWiped
                End If
            End If
            xmlDoc = Nothing


            If DebugTokens Then PrintLine(FileNum, "  OKToProceed  = " & ToSTR(OKToProceed))

        End If


        'Get the version
        If OKToProceed = True Then
            If DebugTokens Then PrintLine(FileNum, "  Getting version information.")
            ' Reopened so this stage has a file object even when GetKeyInfo was False and the
            ' block above never opened one.
            usbfile = key.GetFile(65520)

            If usbfile.IsLoggedIn = False Then 'The file was found but I don't have permission to open it
                If DebugTokens Then PrintLine(FileNum, "  Failed to get HaspFile object main memory.")
                haspError = aftHASPErrorEnum.aftHASPErrorGeneralKeyReading
                OKToProceed = False
            End If
        End If
        If OKToProceed = True Then 'Get the size of the file
            CData = usbfile.FileSize

            ' A failing size query is retried once after Delay(5); only a second failure stops the
            ' check.
            If CData.Status <> 0 Then
                If DebugTokens Then PrintLine(FileNum, "  Failed to determine file size the first time.")
                CData = Nothing
                Delay(5)
                CData = usbfile.FileSize

                If CData.Status <> 0 Then
                    If DebugTokens Then PrintLine(FileNum, "  Failed to determine file size.")
                    haspError = aftHASPErrorEnum.aftHASPErrorGeneralKeyReading
                    OKToProceed = False
                End If
            End If
        End If

        If OKToProceed = True Then
            'Main Memory Loc for App Variables

            KeyLoc = GetMemoryOffsetFromApp(FeatureNum) 'Obtains the memory location for the App version
            If DebugTokens Then PrintLine(FileNum, "  Key ML       = " & ToSTR(KeyLoc) & ", " & Convert.ToString(KeyLoc, 16).ToUpper & "h")

            ' An offset of 0 comes only from a program number with no block in
            ' GetMemoryOffsetFromApp (here 2 and 21) and is treated as a read error.
            If KeyLoc = 0 Then
                haspError = aftHASPErrorEnum.aftHASPErrorGeneralKeyReading
                OKToProceed = False
            End If
        End If

        'Get version
        If OKToProceed = True Then
            ' The version text is a two-digit prefix followed by the three version bytes stored on
            ' the key. Program 10 always uses the prefix "10" and a running version of 1.0. Every
            ' other feature uses GetAppNumber("") formatted as two digits, so 7 becomes "07". The
            ' five-character result is what GetAppVersion converts.
            Select Case FeatureNum
                Case aftHASPProdNumEnum.aftHASPProdNumChempakData
                    AppVersionString = "10"
                    AppVersionRunning = 1.0
                Case Else
                    AppVersionString = Format(GetAppNumber(""), "00")
                    AppVersionRunning = GetAppVersion("")
            End Select

            ' The three key bytes sit at the block offset and the next two positions, the same
            ' ones AutoUpgradeKey writes. Any read failure stops the stage.
            For ii = 1 To 3
                usbfile.FilePos = (KeyLoc + ii - 1) * usbfile.TypeSize(17)
                CData = usbfile.ReadByte
                If CData.Status <> 0 Then
                    If DebugTokens Then PrintLine(FileNum, "  Error getting byte #" & ToSTR(ii) & " from version: " & StatusCode(CData.Status))
                    haspError = aftHASPErrorEnum.aftHASPErrorGeneralKeyReading
                    OKToProceed = False
                    Exit For
                Else
                    If DebugTokens Then PrintLine(FileNum, "  Ver byte #" & ToSTR(ii) & "  = " & Convert.ToChar(CData.Long) & ", " & ToSTR(CData.Long))
                    AppVersionString = AppVersionString & Convert.ToChar(CData.Long)
                End If
            Next ii

        End If

        If OKToProceed = True Then
            ' Adding 0.001 gives a small tolerance, so a stored version equal to the running one
            ' is not judged older because of Single rounding.
            AppVersionValue = GetAppVersion(AppVersionString) + 0.001
            If AppVersionValue < AppVersionRunning Then
                If DebugTokens Then
                    PrintLine(FileNum, "  *** Version Error ***")
                    PrintLine(FileNum, "  AppVerVal    = " & ToSTR(AppVersionValue))
                    PrintLine(FileNum, "  AppVerStr    = " & AppVersionString)
                    PrintLine(FileNum, "  AppVerRun    = " & ToSTR(AppVersionRunning))
                End If
                ' The pre-upgrade value is kept for the module upgrade calls below, because
                ' AutoUpgradeKey overwrites AppVersionValue on success.
                Dim AppVersionValueTemp As Single = AppVersionValue

                ' Tries to lift the stored version to the running one. The key is rejected as the
                ' wrong version only if AppVersionValue is still below the running version
                ' afterwards.
                AutoUpgradeKey(usbfile, FeatureNum, AppVersionValue, IDVal, FileNum)
                If AppVersionValue < AppVersionRunning Then
                    haspError = aftHASPErrorEnum.aftHASPErrorWrongVersion
                    OKToProceed = False
                Else
                    ' Once the base application has been upgraded, its add-on modules on the same
                    ' key are offered the same upgrade: 51, 52, 53, 55 and 56 for program 1; 61,
                    ' 62, 65 and 66 for program 6; and 73 for program 9. Their results do not
                    ' affect this check.
                    If FeatureNum = aftHASPProdNumEnum.aftHASPProdNumFathom Then
                        If DebugTokens Then PrintLine(FileNum, "  Trying to Upgrade Modules")
                        ' The parentheses pass a copy of AppVersionValueTemp. Each module call
                        ' therefore starts from the same pre-upgrade value, and nothing it writes
                        ' to its version argument comes back.
                        AutoUpgradeKey(usbfile, aftHASPProdNumEnum.aftHASPProdNumFthGSC, (AppVersionValueTemp), IDVal, FileNum)
                        AutoUpgradeKey(usbfile, aftHASPProdNumEnum.aftHASPProdNumFthXTS, (AppVersionValueTemp), IDVal, FileNum)
                        AutoUpgradeKey(usbfile, aftHASPProdNumEnum.aftHASPProdNumFthSSL, (AppVersionValueTemp), IDVal, FileNum)
                        AutoUpgradeKey(usbfile, aftHASPProdNumEnum.aftHASPProdNumFthAPS, (AppVersionValueTemp), IDVal, FileNum)
                        AutoUpgradeKey(usbfile, aftHASPProdNumEnum.aftHASPProdNumFthANS, (AppVersionValueTemp), IDVal, FileNum)
                    ElseIf FeatureNum = aftHASPProdNumEnum.aftHASPProdNumArrow Then
                        If DebugTokens Then PrintLine(FileNum, "  Trying to Upgrade Modules")
                        AutoUpgradeKey(usbfile, aftHASPProdNumEnum.aftHASPProdNumAroGSC, (AppVersionValueTemp), IDVal, FileNum)
                        AutoUpgradeKey(usbfile, aftHASPProdNumEnum.aftHASPProdNumAroXTS, (AppVersionValueTemp), IDVal, FileNum)
                        AutoUpgradeKey(usbfile, aftHASPProdNumEnum.aftHASPProdNumAroAPS, (AppVersionValueTemp), IDVal, FileNum)
                        AutoUpgradeKey(usbfile, aftHASPProdNumEnum.aftHASPProdNumAroANS, (AppVersionValueTemp), IDVal, FileNum)
                    ElseIf FeatureNum = aftHASPProdNumEnum.aftHASPProdNumImpulse Then
                        If DebugTokens Then PrintLine(FileNum, "  Trying to Upgrade Modules")
                        AutoUpgradeKey(usbfile, aftHASPProdNumEnum.aftHASPProdNumImpSSL, (AppVersionValueTemp), IDVal, FileNum)
                    End If
                End If
            End If
        End If

        If OKToProceed = True Then
            If DebugTokens Then PrintLine(FileNum, "  Getting encrypted information.")

            'Validate the Version with the stored data information
            'Assumes that the stored main mem version is 3 byte text values
            '   followed by the encrypted profile string
            KeyLoc = KeyLoc + 10
            ' The profile lives ten bytes into the feature's block. The expected string is the
            ' feature's three-letter prefix plus three characters of AppVersion, six characters in
            ' all.
            AppEncryptString = GetAppEncryptString(FeatureNum)

            ' DecryptUSBKeyMemory encrypts the expected string on the key and compares the result
            ' byte for byte with the stored profile. ReturnError stays empty on a match.
            DecryptUSBKeyMemory(KeyLoc, AppEncryptString, key, usbfile, CDataString, ReturnError)

            If String.IsNullOrEmpty(ReturnError) = False Then
                ' When the key holds a newer version than the one running, the profile is tried
                ' again using the last three characters of the version text in place of the
                ' running version's characters. Those are the three version bytes read from the
                ' key.
                If AppVersionValue > AppVersionRunning Then
                    'One last try to validate the Version using the version stored on the key.
                    'This is for the case of the version letter being changed after a product release
                    AppEncryptString = AppEncryptString.Substring(0, 3) & _
                     AppVersionString.Substring(AppVersionString.Length - 3)
                    DecryptUSBKeyMemory(KeyLoc, AppEncryptString, key, usbfile, CDataString, ReturnError)

                    If DebugTokens And String.IsNullOrEmpty(ReturnError) = True Then
                        PrintLine(FileNum, "  Profile for higher version.")
                    End If
                End If
            End If


            ' A profile mismatch after both attempts rejects the key even though the ID and
            ' version checks passed.
            If String.IsNullOrEmpty(ReturnError) = False Then
                If DebugTokens Then
                    PrintLine(FileNum, "  Error - Encryption profile invalid.")
                    PrintLine(FileNum, "  ReturnError = " & ReturnError)
                End If
                haspError = aftHASPErrorEnum.aftHASPErrorInvalidEncrypt
                OKToProceed = False
            Else
                If DebugTokens Then PrintLine(FileNum, "  Encryption profile matches.")
            End If

        End If

        'Getting key info (continued)
        '-----------------------------------------------

        If OKToProceed = True And CheckType = 0 And GetKeyInfo = True Then
            ' Stand-alone and time-limited keys count as one user. Network keys read maxlogins
            ' from the session XML, using 1 if the node is missing and -1 if the session info
            ' cannot be read.
            If (KeyType = aftHASPKeyType.aftHASPKeyTypeMax) Or (KeyType = aftHASPKeyType.aftHASPKeyTypeTime) Then
                MaxUsers = 1
                If DebugTokens Then PrintLine(FileNum, "  Max Users    = " & ToSTR(MaxUsers) & "  (stand-alone)")
            Else
                'The session information has the max count stored on it
                CData = key.GetSessionInfo(key.SessionInfo)
                If (CData.Status <> 0) Or (CData Is Nothing) Then
                    MaxUsers = -1
                    If DebugTokens Then PrintLine(FileNum, "  Error getting Max Users")
                Else
                    xmlDoc = New Xml.XmlDocument()
                    xmlDoc.LoadXml(CData.String)

                    NodeList = xmlDoc.SelectNodes("hasp_info/feature/maxlogins")
                    If (NodeList Is Nothing) Or (NodeList.Count = 0) Then
                        MaxUsers = 1
                        If DebugTokens Then PrintLine(FileNum, "  Max Users    = " & ToSTR(MaxUsers) & "  (error)")
                    Else
                        MaxUsers = CInt(NodeList.Item(0).InnerText)
                        If DebugTokens Then PrintLine(FileNum, "  Max Users    = " & ToSTR(MaxUsers) & "  (network)")
                    End If


                    'Set an idle time for each key. If the HASP software locks up then the key disengages so that the
                    'other users aren't kicked off.
                    If key.HasLegacy Then
                        ' A failure at any step of the idle-time setup is only logged; it does not
                        ' change OKToProceed or haspError.
                        LegacyObj = key.GetLegacy
                        If LegacyObj Is Nothing Then
                            If DebugTokens Then PrintLine(FileNum, "  Legacy Obj   = Failed")
                        Else
                            If LegacyObj.IsLoggedIn() = False Then
                                If DebugTokens Then PrintLine(FileNum, "  Legacy Obj   = Not Logged in")
                            Else
                                IdleRetVal = LegacyObj.SetIdleTime(CShort(USBNetworkIdleTimeMin))
                                If IdleRetVal <> 0 Then
                                    If DebugTokens Then PrintLine(FileNum, "  Legacy Obj   = OK")
                                    If DebugTokens Then PrintLine(FileNum, "  Idletime Set = Failed")
                                Else
                                    If DebugTokens Then PrintLine(FileNum, "  Legacy Obj   = OK")
                                    If DebugTokens Then PrintLine(FileNum, "  Idletime Set = " & ToSTR(USBNetworkIdleTimeMin))
                                End If
                            End If
                        End If
                    Else
                        If DebugTokens Then PrintLine(FileNum, "  Legacy Obj   = False")
                    End If
                End If
            End If
        End If


        'Check to see if we need to confirm that it is OK to run the new app.
        If OKToProceed = True And GetKeyInfo = True Then
            'Do we need to check if the application is already running
            If KeyType = aftHASPKeyType.aftHASPKeyTypeMax And CheckType = 0 And haspError = aftHASPErrorEnum.aftHASPErrorNone Then
                ' Applies only to a single-user stand-alone key, a CheckType 0 call and a base
                ' application (1, 6, 9, 11, 16, 20). If another instance is running, the user is
                ' told and the result becomes AlreadyRunning, which maps to no token and logs the
                ' key out below.
                Select Case FeatureNum
                    Case aftHASPProdNumEnum.aftHASPProdNumFathom, _
                        aftHASPProdNumEnum.aftHASPProdNumArrow, _
                        aftHASPProdNumEnum.aftHASPProdNumImpulse, _
                        aftHASPProdNumEnum.aftHASPProdNumMercury, _
                        aftHASPProdNumEnum.aftHASPProdNumTitan, _
                        aftHASPProdNumEnum.aftHASPProdNumXStream
                        If IsPrevAppRunning() Then
                            ShowMessage("Another instance of " & AFTAppName & " is running. Only one can be run with a USB key.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                            haspError = aftHASPErrorEnum.aftHASPErrorAlreadyRunning
                        End If
                End Select
            End If

            'Do we need to check for a key to be in use?
            If KeyType <> aftHASPKeyType.aftHASPKeyTypeMax And KeyType <> aftHASPKeyType.aftHASPKeyTypeTime And (CheckType = 0 Or CheckType = 2) And haspError = aftHASPErrorEnum.aftHASPErrorFeatureNotAvailable Then
                ' CheckForKeyInUse logs in again on the default feature and reads the in-use
                ' version and user count for FeatureNum. An ErrorFlag, or a user count of 0 or
                ' 255, leaves haspError as it was.
                If DebugTokens Then PrintLine(FileNum, "  Checkin In Use Status")

                CheckForKeyInUse(FeatureNum, AppVersionString, AppFeatureString, AppNumUsersString, ErrorFlag)

                If ErrorFlag <> 0 Then
                    If DebugTokens Then PrintLine(FileNum, "  In Use Error = " & ToSTR(ErrorFlag))
                ElseIf CInteger(AppNumUsersString, False) = 0 Then
                    If DebugTokens Then PrintLine(FileNum, "  No users found on the key")
                ElseIf CInteger(AppNumUsersString, False) = 255 Then 'No license on the key
                    If DebugTokens Then PrintLine(FileNum, "  No license found on the key")
                Else
                    ' A reported version at or above the running one less 0.001 (at or above 1 for
                    ' program 10) marks all licences as in use. For example, "5.3" on the key with
                    ' 5.3 running gives InUse.
                    AppVersionValue = CSingle(CDecimalRead(AppVersionString), False, False)
                    If FeatureNum = aftHASPProdNumEnum.aftHASPProdNumChempakData Then
                        If AppVersionValue >= 1 Then
                            haspError = aftHASPErrorEnum.aftHASPErrorInUse
                        End If
                    Else
                        If AppVersionValue >= GetAppVersion("") - 0.001 Then
                            haspError = aftHASPErrorEnum.aftHASPErrorInUse
                        End If
                    End If
                    If DebugTokens Then
                        PrintLine(FileNum, "  Num Users    = " & AppNumUsersString)
                        PrintLine(FileNum, "  Ver String   = " & AppVersionString)
                        PrintLine(FileNum, "  Ver Value    = " & ToSTR(AppVersionValue))
                        PrintLine(FileNum, "  FeatureError = " & ToSTR(CInt(haspError)))
                    End If
                End If
            End If

        Else
            ' Any failure that did not set a specific error is reported as a general reading
            ' error, so CheckStatus never reads found after OKToProceed went False.
            If OKToProceed = False And haspError = aftHASPErrorEnum.aftHASPErrorNone Then
                haspError = aftHASPErrorEnum.aftHASPErrorGeneralKeyReading
            End If
        End If


        ' A successful CheckType 0 keeps the session open and, for programs 6, 61, 62, 65, 66 and
        ' 10, stores it for later CheckType 1 calls and LogOutFromUSBKey. Any failed CheckType 0,
        ' and every CheckType 2, logs out. CheckType 1 never logs out here.
        If haspError = aftHASPErrorEnum.aftHASPErrorNone And CheckType = 0 Then
            Select Case FeatureNum
                Case aftHASPProdNumEnum.aftHASPProdNumArrow
                    haspKeyProduct = key
                Case aftHASPProdNumEnum.aftHASPProdNumAroGSC
                    haspKeyGSC = key
                Case aftHASPProdNumEnum.aftHASPProdNumAroXTS
                    haspKeyXTS = key
                Case aftHASPProdNumEnum.aftHASPProdNumAroAPS
                    haspKeyAPS = key
                Case aftHASPProdNumEnum.aftHASPProdNumAroANS
                    haspKeyANS = key
                Case aftHASPProdNumEnum.aftHASPProdNumChempakData
                    haspKeyChempakData = key
            End Select
        Else
            If CheckType = 2 Then
                USBKeyErrorCode = key.Logout
                If DebugTokens Then
                    If USBKeyErrorCode = 0 Then
                        PrintLine(FileNum, "Logout of feature OK")
                    Else
                        PrintLine(FileNum, "Logout of feature ERROR = " & ToSTR(USBKeyErrorCode))
                    End If
                End If
            ElseIf CheckType = 0 Then
                USBKeyErrorCode = key.Logout
            End If
        End If

        ' No error maps to found, and WrongVersion and KeyIDMismatch get their own statuses. InUse
        ' maps to exceeded users and also sets ReturnMessage. Every other error, including
        ' KeyWiped and AlreadyRunning, maps to no token.
        If haspError = aftHASPErrorEnum.aftHASPErrorNone Then
            CheckStatus = cccheckEnum.cccheckTokenFound

        ElseIf haspError = aftHASPErrorEnum.aftHASPErrorWrongVersion Then
            CheckStatus = cccheckEnum.cccheckWrongVersion

        ElseIf haspError = aftHASPErrorEnum.aftHASPErrorKeyIDMismatch Then
            CheckStatus = cccheckEnum.cccheckUSBKeyChanged

        ElseIf haspError = aftHASPErrorEnum.aftHASPErrorInUse Then
            CheckStatus = cccheckEnum.cccheckExceededUsers
            ReturnMessage = "A USB key could be found but all licenses may be in use. Please try again later."

        Else
            CheckStatus = cccheckEnum.cccheckNoToken

        End If


        ' From here USBKeyErrorCode carries the aftHASPErrorEnum value, not the last HASP status.
        USBKeyErrorCode = haspError
        If DebugTokens Then
            PrintLine(FileNum, "  OKToProceed  = " & ToSTR(OKToProceed))
            PrintLine(FileNum, "  FeatureError = " & ToSTR(CInt(haspError)))
            PrintLine(FileNum, "  Returning CheckStatus = " & ToSTR(CInt(CheckStatus)))
            FileClose(FileNum)
        End If

        ' Only a successful CheckType 0 returns the user limit and the ID just read. Otherwise
        ' NumNetUsers is left unchanged and ProdSerialNum gets the remembered ID, which is 0 for
        ' CheckType 0 because KeyID is not loaded then.
        If (CheckType = 0) And (CheckStatus = cccheckEnum.cccheckTokenFound) Then
            NumNetUsers = MaxUsers
            ProdSerialNum = IDVal
        Else
            ProdSerialNum = KeyID
        End If


        'Cleanup the objects
        key = Nothing
        usbfile = Nothing
        CData = Nothing
        xmlDoc = Nothing

        ' After this, CheckForKeyInUse cannot be called until another method sets haspApp again.
        haspApp = Nothing

    End Sub

    ''' <summary>
    ''' Builds the plain-text profile expected on the key: a three-letter prefix for the program
    ''' number plus the three characters of AppVersion starting at index 2, or "010" for program 10.
    ''' AppVersion must be at least five characters long, or Substring throws. Program numbers 2 and
    ''' 21 have no prefix: EncryptString stays Nothing and the result is just the three version
    ''' characters.
    ''' </summary>
    Private Function GetAppEncryptString(ByRef AppNum As aftHASPProdNumEnum) As String

        Dim EncryptString As String
        Select Case AppNum
            Case aftHASPProdNumEnum.aftHASPProdNumFathom
                EncryptString = "Fth"
            Case aftHASPProdNumEnum.aftHASPProdNumFthCST
                EncryptString = "FCS"
            Case aftHASPProdNumEnum.aftHASPProdNumFthGSC
                EncryptString = "FGS"
            Case aftHASPProdNumEnum.aftHASPProdNumFthXTS
                EncryptString = "FXT"
            Case aftHASPProdNumEnum.aftHASPProdNumFthSSL
                EncryptString = "FSS"
            Case aftHASPProdNumEnum.aftHASPProdNumFthNSL
                EncryptString = "FNS"
            Case aftHASPProdNumEnum.aftHASPProdNumFthAPS
                EncryptString = "FAP"
            Case aftHASPProdNumEnum.aftHASPProdNumFthANS
                EncryptString = "FAN"
            Case aftHASPProdNumEnum.aftHASPProdNumArrow
                EncryptString = "Aro"
            Case aftHASPProdNumEnum.aftHASPProdNumAroCST
                EncryptString = "ACS"
            Case aftHASPProdNumEnum.aftHASPProdNumAroGSC
                EncryptString = "AGS"
            Case aftHASPProdNumEnum.aftHASPProdNumAroXTS
                EncryptString = "AXT"
            Case aftHASPProdNumEnum.aftHASPProdNumAroAPS
                EncryptString = "AAP"
            Case aftHASPProdNumEnum.aftHASPProdNumAroANS
                EncryptString = "AAN"
            Case aftHASPProdNumEnum.aftHASPProdNumImpulse
                EncryptString = "Imp"
            Case aftHASPProdNumEnum.aftHASPProdNumImpSSL
                EncryptString = "ISS"
            Case aftHASPProdNumEnum.aftHASPProdNumImpPFA
                EncryptString = "IPF"
            Case aftHASPProdNumEnum.aftHASPProdNumXStream
                EncryptString = "Xtr"
            Case aftHASPProdNumEnum.aftHASPProdNumXtrPFA
                EncryptString = "XPF"
            Case aftHASPProdNumEnum.aftHASPProdNumMercury
                EncryptString = "Mrc"
            Case aftHASPProdNumEnum.aftHASPProdNumTitan
                EncryptString = "Ttn"
            Case aftHASPProdNumEnum.aftHASPProdNumChempakData
                EncryptString = "Cpk"
            Case aftHASPProdNumEnum.aftHASPProdNumCPViewer
                EncryptString = "Cpv"
            Case aftHASPProdNumEnum.aftHASPProdNumCPAddin
                EncryptString = "Cpa"
            Case aftHASPProdNumEnum.aftHASPProdNumSteamCalc
                EncryptString = "Stm"
            Case aftHASPProdNumEnum.aftHASPProdNumEUS
                EncryptString = "EUS"
        End Select
        If AppNum = aftHASPProdNumEnum.aftHASPProdNumChempakData Then
            GetAppEncryptString = EncryptString & "010"
        Else
            GetAppEncryptString = EncryptString & AppVersion.Substring(2, 3)
        End If

    End Function

    ''' <summary>
    ''' Display names used by AutoUpgradeKey's debug output. Program numbers 2 and 21 have no case
    ''' and return Nothing, which string concatenation treats as empty.
    ''' </summary>
    Friend Function GetNameFromApp(ByRef AppNum As aftHASPProdNumEnum) As String

        Select Case AppNum
            Case aftHASPProdNumEnum.aftHASPProdNumFathom
                GetNameFromApp = "Fathom"
            Case aftHASPProdNumEnum.aftHASPProdNumFthCST
                GetNameFromApp = "Fathom CST"
            Case aftHASPProdNumEnum.aftHASPProdNumFthGSC
                GetNameFromApp = "Fathom GSC"
            Case aftHASPProdNumEnum.aftHASPProdNumFthXTS
                GetNameFromApp = "Fathom XTS"
            Case aftHASPProdNumEnum.aftHASPProdNumFthSSL
                GetNameFromApp = "Fathom SSL"
            Case aftHASPProdNumEnum.aftHASPProdNumFthNSL
                GetNameFromApp = "Fathom NSL"
            Case aftHASPProdNumEnum.aftHASPProdNumFthAPS
                GetNameFromApp = "Fathom APS"
            Case aftHASPProdNumEnum.aftHASPProdNumFthANS
                GetNameFromApp = "Fathom ANS"
            Case aftHASPProdNumEnum.aftHASPProdNumArrow
                GetNameFromApp = "Arrow"
            Case aftHASPProdNumEnum.aftHASPProdNumAroCST
                GetNameFromApp = "Arrow CST"
            Case aftHASPProdNumEnum.aftHASPProdNumAroGSC
                GetNameFromApp = "Arrow GSC"
            Case aftHASPProdNumEnum.aftHASPProdNumAroXTS
                GetNameFromApp = "Arrow XTS"
            Case aftHASPProdNumEnum.aftHASPProdNumAroAPS
                GetNameFromApp = "Arrow APS"
            Case aftHASPProdNumEnum.aftHASPProdNumAroANS
                GetNameFromApp = "Arrow ANS"
            Case aftHASPProdNumEnum.aftHASPProdNumImpulse
                GetNameFromApp = "Impulse"
            Case aftHASPProdNumEnum.aftHASPProdNumImpSSL
                GetNameFromApp = "Impulse SSL"
            Case aftHASPProdNumEnum.aftHASPProdNumImpPFA
                GetNameFromApp = "Impulse PFA"
            Case aftHASPProdNumEnum.aftHASPProdNumXStream
                GetNameFromApp = "xStream"
            Case aftHASPProdNumEnum.aftHASPProdNumXtrPFA
                GetNameFromApp = "xStream PFA"
            Case aftHASPProdNumEnum.aftHASPProdNumMercury
                GetNameFromApp = "Mercury"
            Case aftHASPProdNumEnum.aftHASPProdNumTitan
                GetNameFromApp = "Titan"
            Case aftHASPProdNumEnum.aftHASPProdNumChempakData
                GetNameFromApp = "Chempak Data"
            Case aftHASPProdNumEnum.aftHASPProdNumCPViewer
                GetNameFromApp = "Chempak Viewer"
            Case aftHASPProdNumEnum.aftHASPProdNumCPAddin
                GetNameFromApp = "Chempak Add-in"
            Case aftHASPProdNumEnum.aftHASPProdNumSteamCalc
                GetNameFromApp = "SteamCalc"
            Case aftHASPProdNumEnum.aftHASPProdNumEUS
                GetNameFromApp = "EUS"
        End Select

    End Function

    ''' <summary>
    ''' Encrypts EncryptString on the key, checks the result against the bytes stored from StartLoc,
    ''' then decrypts it back into ReturnString. The text goes into a 16-byte HaspCollection padded
    ''' with spaces, for example six characters plus ten spaces. Only the first StrLength encrypted
    ''' bytes are compared, so the padding never has to match. ReturnError is empty on success;
    ''' otherwise it names the failing step or position.
    ''' </summary>
    Private Sub DecryptUSBKeyMemory(ByRef StartLoc As Integer, ByRef EncryptString As String, ByRef Key As Hasp, ByRef KeyFile As HaspFile, ByRef ReturnString As String, ByRef ReturnError As String)

        Dim SrcCollection As HaspCollection
        Dim appX As HaspApplication
        Dim CData As HaspData
        Dim HaspAPIRetVal As Integer
        Dim StrLength As Integer
        Dim ii As Integer

        ReturnError = ""
        ReturnString = ""

        ' StrLength is 0 for Nothing, which keeps the loops below from calling Substring on it.
        StrLength = If(String.IsNullOrEmpty(EncryptString), 0, EncryptString.Length)

        appX = New HaspApplication
        ' A separate HaspApplication supplies the collection, so the module-level haspApp is not
        ' needed here.
        SrcCollection = appX.Collection

        If SrcCollection Is Nothing Then
            ReturnError = "Failed to get HaspCollection object"
        Else
            'Put the Name into a 16 byte array
            SrcCollection.Clear()
            ' Each character becomes one ASCII byte; characters outside ASCII become '?' (63)
            ' under the ASCII encoding.
            For ii = 0 To StrLength - 1
                SrcCollection.Add(System.Text.Encoding.ASCII.GetBytes(EncryptString.Substring(ii, 1))(0))
            Next ii
            ' Strings shorter than 16 are padded with spaces. A longer string is not truncated and
            ' goes to Encrypt at its full length.
            If SrcCollection.Count < 16 Then
                For ii = SrcCollection.Count + 1 To 16
                    SrcCollection.Add(System.Text.Encoding.ASCII.GetBytes(" ")(0))
                Next ii
            End If
            'Encrypt the Name
            HaspAPIRetVal = Key.Encrypt(SrcCollection)

            ' Key.Encrypt changes the collection in place, and the loop below compares those
            ' encrypted bytes, not the plain text.
            If HaspAPIRetVal <> 0 Then
                ReturnError = "Error encrypting key information: " & StatusCode(HaspAPIRetVal)
            Else
                'Compare the memory location to the array
                For ii = 0 To StrLength - 1
                    ' Byte ii of the profile is read from StartLoc + ii; for a block at 96 the
                    ' profile occupies bytes 106 to 111.
                    KeyFile.FilePos = (StartLoc + ii) * KeyFile.TypeSize(17)
                    CData = KeyFile.ReadByte
                    If CData.Status <> 0 Then
                        ReturnError = "Error getting byte #" & ToSTR(ii) & ": " & StatusCode(CData.Status)
                        Exit Sub
                    Else
                        ' The first position that differs ends the check, with its index in
                        ' ReturnError.
                        If SrcCollection.Item(ii) <> CData.Byte Then
                            ReturnError = "Key string fails to match @ pos " & ToSTR(ii)
                            Exit Sub
                        End If
                    End If
                Next ii
                'Decrypt the Name
                HaspAPIRetVal = Key.Decrypt(SrcCollection)
                'Build the string
                If HaspAPIRetVal <> 0 Then
                    ' Decrypting restores the plain bytes, so on success ReturnString equals the
                    ' first StrLength characters of the padded input.
                    ReturnError = "Error decrypting key information: " & StatusCode(HaspAPIRetVal)
                Else
                    ReturnString = ""
                    For ii = 0 To StrLength - 1
                        ReturnString = ReturnString & _
                        Convert.ToChar(SrcCollection.Item(ii))
                    Next ii


                    'Cleanup the objects
                    appX = Nothing
                    SrcCollection = Nothing
                    CData = Nothing
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Start of each feature's block in main memory; 0 means the feature has none. Within a block,
    ''' +0 to +2 hold the version characters, +3 and +4 the in-use digits, and +10 to +15 the
    ''' encrypted profile. Blocks therefore need at least 16 bytes, and most add-on blocks are
    ''' exactly 16 apart (800, 816, up to 896). Every block must start at 16 or above and end below
    ''' 1264, the range CheckForInvalidKey clears.
    ''' </summary>
    Private Function GetMemoryOffsetFromApp(ByRef AppNum As aftHASPProdNumEnum) As Integer
        Select Case AppNum
            Case aftHASPProdNumEnum.aftHASPProdNumFathom
                Return 16
            Case aftHASPProdNumEnum.aftHASPProdNumFthCST
                Return 800
            Case aftHASPProdNumEnum.aftHASPProdNumFthGSC
                Return 816
            Case aftHASPProdNumEnum.aftHASPProdNumFthXTS
                Return 832
            Case aftHASPProdNumEnum.aftHASPProdNumFthSSL
                Return 848
            Case aftHASPProdNumEnum.aftHASPProdNumFthNSL
                Return 864
            Case aftHASPProdNumEnum.aftHASPProdNumFthAPS
                Return 880
            Case aftHASPProdNumEnum.aftHASPProdNumFthANS
                Return 896
            Case aftHASPProdNumEnum.aftHASPProdNumArrow
                Return 96
            Case aftHASPProdNumEnum.aftHASPProdNumAroCST
                Return 960
            Case aftHASPProdNumEnum.aftHASPProdNumAroGSC
                Return 976
            Case aftHASPProdNumEnum.aftHASPProdNumAroXTS
                Return 992
            Case aftHASPProdNumEnum.aftHASPProdNumAroAPS
                Return 1040
            Case aftHASPProdNumEnum.aftHASPProdNumAroANS
                Return 1056
            Case aftHASPProdNumEnum.aftHASPProdNumImpulse
                Return 144
            Case aftHASPProdNumEnum.aftHASPProdNumImpSSL
                Return 1168
            Case aftHASPProdNumEnum.aftHASPProdNumImpPFA
                Return 1184
            Case aftHASPProdNumEnum.aftHASPProdNumXStream
                Return 320
            Case aftHASPProdNumEnum.aftHASPProdNumXtrPFA
                Return 640
            Case aftHASPProdNumEnum.aftHASPProdNumMercury
                Return 176
            Case aftHASPProdNumEnum.aftHASPProdNumTitan
                Return 256
            Case aftHASPProdNumEnum.aftHASPProdNumChempakData
                Return 160
            Case aftHASPProdNumEnum.aftHASPProdNumCPViewer
                Return 192
            Case aftHASPProdNumEnum.aftHASPProdNumCPAddin
                Return 208
            Case aftHASPProdNumEnum.aftHASPProdNumSteamCalc
                Return 128
            Case aftHASPProdNumEnum.aftHASPProdNumEUS
                Return 112

        End Select

        ' Reached for program numbers 2 and 21.
        Return 0

    End Function

    ''' <summary>
    ''' Returns True when CheckKeyID is one of the encoded IDs whose CRC pair agrees, using the same
    ''' decode and CRC test as the AutoUpdateCodes tables. Unlike those, the loop has no Try. A
    ''' decode that does not yield a number therefore raises an error into CheckForInvalidKey
    ''' instead of skipping the entry.
    ''' </summary>
    Private Function InvalidKeyList(ByRef CheckKeyID As Integer) As Boolean

        Dim Found As Boolean = False 'The default if the key wasn't found

        '================================================================================================================================

        Dim numbercodes As Integer = 77


        Dim SearchID As Integer
        Dim SearchCodeCRC As Integer
        Dim KeyCodeCRC As Integer
        Dim CodeC As String
        Dim i As Integer

        ' numbercodes must be at least the highest index used below, and entries go in
        ' codeName/codeValue2 pairs at the same index.
        Dim codeName(numbercodes) As String
        Dim codeKey As String
        Dim codeValue2(numbercodes) As String



        codeName(1) = "FC7CF17FF07CEB51C3" ''' Fathom 5 - General
        codeValue2(1) = "77EF401B2B3F1F352631 6"

        codeName(2) = "D640333125 B1D1F13" ''' Fathom 5
        codeValue2(2) = "352933 453EE4BED6AF24B18"

        codeName(3) = "D4483D3A2B 964D94A2B" '' Impulse
        codeValue2(3) = "A098A5B48BD866F666F6"

        codeName(4) = "16 979F96BF470ED67CA" '' Impulse
        codeValue2(4) = "A199A6B082DF7ADD59F840"

        codeName(5) = "0679E876EB4B2219 96A" '' Impulse
        codeValue2(5) = "9783DC7ACB60FA423D 456"

        codeName(6) = "B2ADA7B7A98A999E8A96" '' Impulse
        codeValue2(6) = "3E20381E35 D2E F C2C F2F"

        codeName(7) = "FC60D35FC855DE5DD658" '' Titan
        codeValue2(7) = "67D260F856E972C6BD9A"

        codeName(8) = "EF6CD85BCB57D14AC5AA" '' Titan
        codeValue2(8) = "72ED76C190A7B883FD58"

        codeName(9) = "8DF163C0B2B6B0ACA18E" '' Fathom 5
        codeValue2(9) = "7BE37CDB73CF6ECF4CEA4CE5"

        codeName(10) = "8CF060C1B1B1B0A69E87" '' Fathom 5
        codeValue2(10) = "B9AD89D26CC09BB9A0BF98"

        codeName(11) = "0F F 160D459D75FD052" '' Impulse
        codeValue2(11) = "B0A3B587A784D465D36D"

        codeName(12) = "5FDF53DE482F31241F F" '' Impulse
        codeValue2(12) = "087EC698ABBB84D647E972CF"

        codeName(13) = "75E65CDB55DE4ACD4223" '' Impulse
        codeValue2(13) = "88FE58E370CD6BF665F445"

        codeName(14) = "A29B88EF6EF671EB61C3" '' Arrow
        codeValue2(14) = "F867F65EE97BC29E9DBF"

        codeName(15) = "4ECF46281A 463D24C29" '' Impulse
        codeValue2(15) = "87F34DED4317203D2534 7"

        codeName(16) = "D745383B353E2A2D25 C" '' Impulse
        codeValue2(16) = "62DD7ADE76CC6AF661FC"

        codeName(17) = "16 472F36ACA5BC5BEA3" '' Fathom 5
        codeValue2(17) = "77EF4DEC461225332D D2F"

        codeName(18) = "0F A7EE75BC659C3B3BE" '' Arrow
        codeValue2(18) = "9981D069FA49EE4AC893AA"

        codeName(19) = "F860D75DD35CD7463839" '' Impulse wiped key (09/21/2006)
        codeValue2(19) = "4834 E2B3A B53E754EF"

        codeName(20) = "B3A69C9889EB46332D32" '' Impulse wiped key with new code (09/23/2006)
        codeValue2(20) = "9F87D568FD56E677FB5BE3"

        codeName(21) = "3525121F161B16 779E7" '' Wiped key for the rest of Feb 2007 version
        codeValue2(21) = "F261FC5CF54BED4DCF6A"

        codeName(22) = "EA6FE14330343F3F2A A" '' Arrow wiped key with new code (02/06/07)
        codeValue2(22) = "DC45102B 35EF85FDF70CC"

        codeName(23) = "FD7BE948C7AB87F468CB" '' Arrow wiped key with new code (02/20/07)
        codeValue2(23) = "382031 A5CE84EEF6AF4"

        codeName(24) = "87F066CE422F31261C1B" '' Titan wiped key for the rest of the Feb 2007 version
        codeValue2(24) = "61C594AAB888AF8D8AD565"

        codeName(25) = "10 97AFA73FC68D44BD5" '' Titan wiped key with new code (02/27/07)
        codeValue2(25) = "0A7CC495AB87D261D162FC54"

        codeName(26) = "0A F 062D056D4443130" '' Arrow CST
        codeValue2(26) = "2C122234 F2432 67DDF7D"

        codeName(27) = "71E65BC5B2B7B6A69392" ''  Impulse Trial (2007-04-20)
        codeValue2(27) = "42243F1629 551EE6CF741"

        codeName(28) = "ADABA58985EF7CFD77FF" ''  Impulse Trial (2007-04-23)
        codeValue2(28) = "8CF245122D 158FC7FD863"

        codeName(29) = "0771E24EC1AF86F160C0" ''  Impulse Trial (2007-04-27)
        codeValue2(29) = "1E1F3E1E35 A52E955E4"

        codeName(30) = "4CCA472D24 360D74FD7" ''  Impulse Trial wiped key with new code (2007-05-02)
        codeValue2(30) = "09 B2A F2031 B2F2835"

        codeName(31) = "EA6DE14CC3A28A8C86EF" ''  Impulse Trial wiped key with new code (2007-05-04)
        codeValue2(31) = "2F2B34 A5CF14710 F2B32"

        codeName(32) = "EE66D35FD450DF57CE56" ''  Titan Trial wiped key with new code (2007-06-08)
        codeValue2(32) = "F662FF58F64C112B2A34"

        codeName(33) = "AFA6939C8AE979E056DF" ''  PulsePak Impulse (path 30)
        codeValue2(33) = "B195AF8EA6BE98A795A5B48F"

        codeName(34) = "E86CE54AC4A9BBA3919E" ''  Impulse Trial wiped key with new code (2007-08-24)
        codeValue2(34) = "D44912263F1129302832"

        codeName(35) = "0F 679FD75F872E75CD9" ''  Titan Trial wiped key with new code (2007-08-30)
        codeValue2(35) = "AE94AE8BA5BE9DB9BB84D8"

        codeName(36) = "4BCA41241B1913 A7BFC" ''  Impulse Key Stopped Working next version Version 7.1.5
        codeValue2(36) = "C2B880D86DC19AA298B99F"

        codeName(37) = "2914 164DC462E2D25 17E" ''  Titan Key updated with PulsePak but can't seem to access correct memory
        codeValue2(37) = "A599A3B689A6B585F645122D"

        codeName(38) = "2716 36FE3402B2D181B13" ''  Impulse Trial wiped key with new code (2007-09-20)
        codeValue2(38) = "F36AF2471A28 E2B162136 0"


        codeName(39) = "D84430352A37302F1A1915" '' Miscellaneous (path 3)
        codeValue2(39) = "097DC796AB84DB7FF858E174"

        codeName(40) = "FA62D154CD57DE41313026" '' Miscellaneous (path 2)
        codeValue2(40) = "ED50EF471D30 C29122E 9"

        codeName(41) = "38271C18 F1212 C 46BDA" '' Miscellaneous (path 11)
        codeValue2(41) = "BCA2BA9DAAB99FB9BB9DBC97"

        codeName(42) = "CDB0A78D86EC7FF66EF062" '' Impulse (path 13)
        codeValue2(42) = "89FD46122F 05CFF78D97ED4"

        codeName(43) = "E955C2A09498908CF97CE8" '' Arrow Demo (2007-10-26)
        codeValue2(43) = "372F 856E075C69785D765FB"

        codeName(44) = "D34B38392E3030261819 8" '' Arrow Demo (2007-12-21)
        codeValue2(44) = "28122038 F2733 9 A53EA"

        codeName(45) = "FB63D05ED652D24B393928" '' Desktop (path 2)
        codeValue2(45) = "7AE748122C 555E356E2"

        codeName(46) = "D844323420 762D44D2A24" '' Impulse (path 10)
        codeValue2(46) = "6DEF4CEF421D21372230"

        codeName(47) = "79E45DD9482E393C30352A" '' Impulse (path 13)
        codeValue2(47) = "C0A6B782DC72C49684DE"

        codeName(48) = "E15DD55AC854D542333F33" '' Arrow (path 13)
        codeValue2(48) = "50C993AD84D367F562FC5E"

        codeName(49) = "322D25 A7DE64537353D36"
        codeValue2(49) = "B8AE8AD46DC196A09DBA83"

        codeName(50) = "5FDE57C7BEBAB4A59986FB" '' Locked Keys
        codeValue2(50) = "241E3C1B35 D29362D F2E"

        codeName(51) = "4C3322 174F17FFB75FE74"
        codeValue2(51) = "322E D53E170CF69D567"

        codeName(52) = "453829 A78FB6AEC5BC3B2"
        codeValue2(52) = "85F959FE56EF4A11 D2B"

        codeName(53) = "3B221310 E1510 A78E75D" '' Arrow
        codeValue2(53) = "BAACB489DB71C79A81DA62F3"

        codeName(54) = "49342D3322 26ED041241F" '' Arrow
        codeValue2(54) = "6ED06AF54DE570CB4EEB4A1A"

        codeName(55) = "2F2E27 8 66EFD7DF67BF5" '' Arrow Demo (2009-09-23)
        codeValue2(55) = "C5B986D360F74516 153"

        codeName(56) = "FB63DD413438322C191915" '' Arrow Demo (2009-12-23)
        codeValue2(56) = "6CD26CF24FE374C0B38DD066"

        codeName(57) = "2518 B6CDA472416 915 B"
        codeValue2(57) = "0872C39BA8BA84DB5FFB41"

        codeName(58) = "6FEE60C2B0BCAAAEA789FA"
        codeValue2(58) = "C4BD84D96DFB5DFF79C29B"

        codeName(59) = "948B84EB67C8A19F919E97"
        codeValue2(59) = "D04912253B B2F 8 A56E8"


        codeName(60) = "A19C9787F07CF469DB4630" '' Fathom (path 13)
        codeValue2(60) = "B3ABB580D468F65DC495A0"

        codeName(61) = "9B82FC7AEC48221A1510 3" '' Engineering demo (07-Jan-2011)
        codeValue2(61) = "5036 15AF54EEA4FCC6CF3"

        codeName(62) = "322D21 570F27DFB74F26E" ''  Wiped key (Impulse, 2006-12-20)
        codeValue2(62) = "F568F04FE77FDB7EFE5DE173"

        codeName(63) = "E25AD450C5A884F86AF768" ''  Fathom 5 GSC
        codeValue2(63) = "ADAA88D163F84515 253"

        codeName(64) = "0877EB483E23 A70E14DC5" ''  Fathom 5 GSC
        codeValue2(64) = "63DE79C392A2BC9E9BA2B7"

        codeName(65) = "443B363A35323A20121F10" ''  GSC key wiped in error
        codeValue2(65) = "3F2736 958EF4617 35CFF"

        codeName(66) = "A598959A8A959786F878EF" '' Arrow key lost a product in error
        codeValue2(66) = "C9BD86D86BC591A796AEB186"

        codeName(67) = "A39A979889979580F27DF5" '' GSC key wiped in error
        codeValue2(67) = "D9401B3D122C33 E B54E6"

        codeName(68) = "BFBEB3BBAA8AE453C955CC" '' GSC key wiped in error
        codeValue2(68) = "36203A1C35 15CFE79C2"

        codeName(69) = "9A85F865DF472714 064D0" '' Arrow GSC key lost feature post 5.4.1 SR1
        codeValue2(69) = "50CD97A9B988D16EE849"

        codeName(70) = "4FCE4D291B 762D4422E18" '' Arrow GSC key lost feature post 5.6.1
        codeValue2(70) = "DA431D3F122236 B70C896AD"

        codeName(71) = "84FB70F065CB5DD84FDF52" '' Fathom key wiped accidentally
        codeValue2(71) = "34213D 156EA70CEB58C"

        codeName(72) = "52CD422C191F 875EC77E8" '' Arrow 3.6 key lost FormulaPak accidentally
        codeValue2(72) = "312932 85EF34B12 952EB"

        codeName(73) = "FD7EEB77E0462315 D11 6" '' xStream BZ version
        codeValue2(73) = "ADAF8EAE83D766F563FD"

        codeName(74) = "EE6FDA473D3B35271E 173" ''  xStream test key (up to V2.2)
        codeValue2(74) = "1C 650E9461D3E19 250E6"

        codeName(75) = "F06DDB59CAAE87F061C2B5" ''  xStream test key (up to V2.2)
        codeValue2(75) = "54CA92A787DD7BC6B38CD263"

        codeName(76) = "A4988CE859DE4E3123 E78" ''  xStream test key (up to Version 2.9.9)
        codeValue2(76) = "16 655E372CC6BF666F3"

        codeName(77) = "98AAAE55EE6FED 9" ''  xStream test key
        codeValue2(77) = "4A35 C2E 658FF5EDE"


        ' Read ID loop
        For i = 1 To numbercodes

            'Decode CodeName and Find Value 1
            codeKey = "D" 'Other values = "T,C,D,N,R"
            CodeC = Encryption.Crypt(codeKey, Encryption.GetKey(1), codeName(i))

            If CodeC = "LASTKEY" Then Exit For

            SearchID = CInt(CLong(CodeC, False))
            SearchCodeCRC = GetCRCValue(CodeC)

            codeKey = "D" 'Other values = "T,C,D,N,R"
            CodeC = Encryption.Crypt(codeKey, Encryption.GetKey(2), codeValue2(i))
            KeyCodeCRC = CInt(CLong(CodeC, False))

            If SearchCodeCRC = KeyCodeCRC Then
                'Test the ID
                If SearchID = CheckKeyID Then
                    Found = True
                    Exit For
                End If
            End If
        Next i

        Return Found

    End Function
    ''' <summary>
    ''' Logs out every stored Hasp object that is not Nothing and writes each result to the debug
    ''' log. The fields keep their references afterwards, so a second call issues Logout again on
    ''' the same objects.
    ''' </summary>
    Friend Sub LogOutFromUSBKey()

        Dim USBKeyErrorCode As Integer
        Dim FileNum As Integer


        If DebugTokens Then
            FileNum = FreeFile()
            FileOpen(FileNum, BuildFilePath("Token.dbg", 8, 0), OpenMode.Append)
            Call PrintLine(FileNum, "===== Loging Out of the USB Key =====")
        End If

        If Not (haspKeyProduct Is Nothing) Then
            USBKeyErrorCode = haspKeyProduct.Logout
            If DebugTokens Then
                If USBKeyErrorCode = 0 Then
                    Call PrintLine(FileNum, "Logout of application OK")
                Else
                    Call PrintLine(FileNum, "Logout of application ERROR = " & ToSTR(USBKeyErrorCode))
                End If
            End If
        End If
        If Not (haspKeyGSC Is Nothing) Then
            USBKeyErrorCode = haspKeyGSC.Logout
            If DebugTokens Then
                If USBKeyErrorCode = 0 Then
                    Call PrintLine(FileNum, "Logout of GSC module OK")
                Else
                    Call PrintLine(FileNum, "Logout of GSC module ERROR = " & ToSTR(USBKeyErrorCode))
                End If
            End If
        End If
        If Not (haspKeyXTS Is Nothing) Then
            USBKeyErrorCode = haspKeyXTS.Logout
            If DebugTokens Then
                If USBKeyErrorCode = 0 Then
                    Call PrintLine(FileNum, "Logout of XTS module OK")
                Else
                    Call PrintLine(FileNum, "Logout of XTS module ERROR = " & ToSTR(USBKeyErrorCode))
                End If
            End If
        End If

        If Not (haspKeySSL Is Nothing) Then
            USBKeyErrorCode = haspKeySSL.Logout
            If DebugTokens Then
                If USBKeyErrorCode = 0 Then
                    Call PrintLine(FileNum, "Logout of SSL module OK")
                Else
                    Call PrintLine(FileNum, "Logout of SSL module ERROR = " & ToSTR(USBKeyErrorCode))
                End If
            End If
        End If

        If Not (haspKeyPFA Is Nothing) Then
            USBKeyErrorCode = haspKeyPFA.Logout
            If DebugTokens Then
                If USBKeyErrorCode = 0 Then
                    Call PrintLine(FileNum, "Logout of PFA module OK")
                Else
                    Call PrintLine(FileNum, "Logout of PFA module ERROR = " & ToSTR(USBKeyErrorCode))
                End If
            End If
        End If

        If Not (haspKeyAPS Is Nothing) Then
            USBKeyErrorCode = haspKeyAPS.Logout
            If DebugTokens Then
                If USBKeyErrorCode = 0 Then
                    Call PrintLine(FileNum, "Logout of APS module OK")
                Else
                    Call PrintLine(FileNum, "Logout of APS module ERROR = " & ToSTR(USBKeyErrorCode))
                End If
            End If
        End If

        If Not (haspKeyANS Is Nothing) Then
            USBKeyErrorCode = haspKeyANS.Logout
            If DebugTokens Then
                If USBKeyErrorCode = 0 Then
                    Call PrintLine(FileNum, "Logout of ANS module OK")
                Else
                    Call PrintLine(FileNum, "Logout of ANS module ERROR = " & ToSTR(USBKeyErrorCode))
                End If
            End If
        End If

        If Not (haspKeyChempakData Is Nothing) Then
            USBKeyErrorCode = haspKeyChempakData.Logout
            If DebugTokens Then
                If USBKeyErrorCode = 0 Then
                    Call PrintLine(FileNum, "Logout of Chempak Data OK")
                Else
                    Call PrintLine(FileNum, "Logout of Chempak Data ERROR = " & ToSTR(USBKeyErrorCode))
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs a stand-alone diagnostic and shows it in a General_Info_Form. It checks the interop
    ''' DLL, logs into the default feature, reads the key ID, data version and status, and logs out.
    ''' It then reads the in-use version and user count for FeatureNum through CheckForKeyInUse and
    ''' inspects nethasp.ini. The first failing key step ends the key checks, but the nethasp.ini
    ''' inspection always runs. After the form closes, a message says the application will shut
    ''' down; this method does not stop it itself.
    ''' </summary>
    Friend Sub ShowUSBKeyDiag(ByRef FeatureNum As aftHASPProdNumEnum, ByRef USBKeyType As aftHASPKeyType)
        'Allows the user to check into the key and get key information


        'Set up the HaspError
        Dim haspError As aftHASPErrorEnum = aftHASPErrorEnum.aftHASPErrorNone

        'Key Informations
        Dim haspKey As Hasp
        Dim CData As HaspData
        Dim KeyFile As HaspFile
        Dim xmlDoc As Xml.XmlDocument
        Dim NodeList As Xml.XmlNodeList
        Dim KeyLoc As Integer
        Dim KeyData As Integer
        Dim KeyStatus As Integer
        Dim ErrFlag As Integer
        Dim AppVersionRunning As Single

        'Set up the main program variables
        Dim USBKeyDiagMessage As String = ""
        Dim HaspAPIRetVal As Integer
        Dim FileNum As Integer
        Dim OKToProceed As Boolean = True

        'Begin Information Gathering
        Dim IniBuffer As New StringBuilder(128)
        Dim serverIP As String
        Dim serverName As String

        ' The wait cursor stays on until the report is built, just before the form is shown.
        Cursor.Current = Cursors.WaitCursor

        If DebugTokens Then
            FileNum = FreeFile()
            FileOpen(FileNum, BuildFilePath("Token.dbg", 8, 0), OpenMode.Append)
            Call PrintLine(FileNum, "===== USB Key Diagnostic Checks =====")
        End If

        'Set up the HaspApplication Object
        haspApp = New HaspApplication()
        ' The report starts with the version string and licence number, and one line is appended
        ' for each step.
        USBKeyDiagMessage = GetAppVersionString(0)
        USBKeyDiagMessage &= vbCrLf & "License Number: " & AppLicenseNum & vbCrLf

        If OKToProceed Then
            ' Without Interop.AKSHASP.dll in that folder, no key call is attempted.
            If Not FileExists(BuildFilePath("Interop.AKSHASP.dll", 1, 0)) Then
                USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "Could not find the file: Interop.AKSHASP.dll"
                haspError = aftHASPErrorEnum.aftHASPErrorNoInteropDLL
                OKToProceed = False
            End If
        End If

        If OKToProceed Then
            ' Log Me into the dongle containing the product id, looking for my first feature
            haspKey = haspApp.Hasp(haspApp.ProgNumDefaultFeature)
            ' The default feature is used rather than FeatureNum, so this step tests access to the
            ' key rather than a specific licence.
            If haspKey Is Nothing Then
                USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "There was an error setting the key object."
                haspError = aftHASPErrorEnum.aftHASPErrorCannotFindKey
                OKToProceed = False
            Else
                USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "Successfully set the key object."
            End If
        End If

        If OKToProceed Then
            ' A login failure is classed as LoginFailed, which shares the key-not-found headline
            ' and its nethasp.ini hints.
            HaspAPIRetVal = haspKey.Login(vendorCode)
            If (HaspAPIRetVal <> 0) Then
                USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "There was an error logging into the key: " & StatusCode(HaspAPIRetVal)
                haspError = aftHASPErrorEnum.aftHASPErrorLoginFailed
                OKToProceed = False
            Else
                USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "Successfully logged into the key."
            End If
        End If


        If OKToProceed Then
            CData = haspKey.GetSessionInfo(haspKey.KeyInfo)
            If (CData.Status <> 0) Or (CData Is Nothing) Then
                USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "Error getting the key information: " & StatusCode(CData.Status)
                haspError = aftHASPErrorEnum.aftHASPErrorCannotGetKeyInfo
                OKToProceed = False
            Else
                USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "Successfully obtained key information."
            End If
        End If


        ' Now parse the information returned from HASP
        If OKToProceed Then
            USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "Parsing the key information."
            xmlDoc = New Xml.XmlDocument()
            xmlDoc.LoadXml(CData.String)

            If xmlDoc Is Nothing Then
                USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "XML document is empty."
                haspError = aftHASPErrorEnum.aftHASPErrorCannotParseXMLData
                OKToProceed = False
            End If
        End If


        If OKToProceed Then
            USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "Getting the key ID."
            NodeList = xmlDoc.SelectNodes("hasp_info/keyspec/hasp/haspid")
            If (NodeList Is Nothing) Or (NodeList.Count = 0) Then
                ' This failure sets no haspError, so the headline falls through to the generic
                ' message about reading key information.
                USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "Retry getting the key ID."
                OKToProceed = False
            Else
                USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "Key ID = " & NodeList.Item(0).InnerText
            End If

        End If


        If OKToProceed Then
            KeyFile = haspKey.GetFile(65520)
            If KeyFile.IsLoggedIn = False Then 'The file was found but I don't have permission to open it
                USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "There was an error finding the main memory."
                haspError = aftHASPErrorEnum.aftHASPErrorGeneralKeyReading
                OKToProceed = False
            End If
        End If

        If OKToProceed Then
            ' The data version in byte 0 is only reported; unlike LogIntoUSBKey, no ID-byte check
            ' follows.
            KeyLoc = 0
            KeyFile.FilePos = (KeyLoc) * KeyFile.TypeSize(17)
            CData = KeyFile.ReadByte
            If CData.Status <> 0 Then
                USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "There was an error getting the data version on the key."
                haspError = aftHASPErrorEnum.aftHASPErrorGeneralKeyReading
                OKToProceed = False
            Else
                KeyData = CData.Integer
                USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "The data version on the key is " & ToSTR(KeyData) & "."
            End If

        End If
        If OKToProceed Then

            ' Status must be 1, as in LogIntoUSBKey; a key rewritten by CheckForInvalidKey shows 2
            ' here.
            KeyLoc = 2
            KeyFile.FilePos = (KeyLoc) * KeyFile.TypeSize(17)
            CData = KeyFile.ReadByte
            If CData.Status <> 0 Then
                USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "There was an error getting the status flag."
                haspError = aftHASPErrorEnum.aftHASPErrorGeneralKeyReading
                OKToProceed = False
            Else
                KeyStatus = CData.Integer
                If KeyStatus <> 1 Then
                    USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "The key status is INACTIVE (" & ToSTR(KeyStatus) & ")."
                    haspError = aftHASPErrorEnum.aftHASPErrorInactiveKey
                    OKToProceed = False
                Else
                    USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "The key status is ACTIVE."
                End If
            End If

        End If

        'Close the key
        If haspKey IsNot Nothing Then haspKey.Logout()

        ' Release the allocated objects
        haspKey = Nothing

        'See if the key is in use or invalid version
        Dim myKeyValueString As String
        Dim myKeyValueDouble As Single
        Dim myKeyNumUsers As String
        Dim myKeyFeatureString As String
        ' haspKey has just been logged out. CheckForKeyInUse logs in separately and needs the
        ' haspApp set at the start of this method.
        If OKToProceed Then

            USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "Checking if the key is being used."
            CheckForKeyInUse(FeatureNum, myKeyValueString, myKeyFeatureString, myKeyNumUsers, ErrFlag)
            If (ErrFlag <> 0) Then
                USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "Returned error = " & ToSTR(ErrFlag)
            Else
                USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "Found version number " & myKeyValueString
                ' The key's version text, for example "5.3", is converted and compared with the
                ' running version using the same 0.001 tolerance as LogIntoUSBKey.
                myKeyValueDouble = CSingle(CDecimalRead(myKeyValueString), False, False)
                AppVersionRunning = GetAppVersion("")
                USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "Converted version number " & ToSTR(myKeyValueDouble)
                USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "Running version number " & ToSTR(AppVersionRunning)

                ' An older key version gives WrongVersion first. Otherwise "0" users on a
                ' stand-alone key is normal, "0" or "255" users on other keys give NoUsers, and a
                ' current version on any other key is reported as fully in use. Trace: key "5.3",
                ' running 5.3, users "3" gives InUse.
                If (myKeyValueDouble < AppVersionRunning - 0.001) Then 'Make sure to keep the - 0.001, as the app number will be compared to the returned number
                    USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "The key is for a previous version of the application."
                    haspError = aftHASPErrorEnum.aftHASPErrorWrongVersion

                ElseIf CShort(myKeyNumUsers) = 0 And USBKeyType = aftHASPKeyType.aftHASPKeyTypeMax Then
                    USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "This is a stand-alone key with one user."
                Else
                    If (CShort(myKeyNumUsers) = 0) Or (CShort(myKeyNumUsers) = 255) Then
                        USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "The key does not have any users licensed."
                        haspError = aftHASPErrorEnum.aftHASPErrorNoUsers
                    ElseIf myKeyValueDouble >= AppVersionRunning - 0.001 Then
                        USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "There are " & CInt(CShort(myKeyNumUsers)) & " users licensed."

                        If haspError = aftHASPErrorEnum.aftHASPErrorNone Then
                            'No error was detected before, so there are no users available
                            USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "It appears that all licenses are being used."
                            haspError = aftHASPErrorEnum.aftHASPErrorInUse
                        End If
                    Else
                        USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "The key is for a previous version of the application."
                        haspError = aftHASPErrorEnum.aftHASPErrorWrongVersion
                    End If
                End If
            End If


        End If

        'Now check for the *.ini file if this is a network-based key.
        '0 if successful, 1 if it can't find the *.ini file, 2 if it can't get the server IP address,
        '3 if the server IP address is not set, 4 if both the IP address and server name are set, 5 if the server name is too long
        Dim ServerCheck As Integer = 0
        ' ServerCheck records the outcome of the nethasp.ini inspection and is used only to add a
        ' hint to the key-not-found headline.
        Dim FNamePath As String
        Dim sub1 As String
        Dim temp As Integer
        serverName = "None"
        serverIP = "None"

        FNamePath = BuildFilePath("nethasp.ini", 1, 0)
        If Not FileExists(FNamePath) Then
            USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "The NetHasp.ini file does not exist in the application folder."
            ServerCheck = 1
        Else
            USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "The NetHasp.ini file was found in the application folder."

            'Now read the file
            temp = GetPrivateProfileString("NH_TCPIP", _
                                           "NH_SERVER_ADDR", _
                                           "0.0.0.0", _
                                           IniBuffer, _
                                           IniBuffer.Capacity, _
                                           FNamePath)
            If IniBuffer.ToString.StartsWith("0.0.0.0", StringComparison.Ordinal) Then
                USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "Could not find the server IP address in the NetHasp.ini file."
                ServerCheck = 2
            ElseIf IniBuffer.ToString.StartsWith("<Addr1>", StringComparison.Ordinal) Then
                USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "The server IP address is not set in the NetHasp.ini file."
                ServerCheck = 3
            Else
                ' Two GetStringData passes, fixed length then variable length, reduce the buffer
                ' to the address text, which is then trimmed.
                temp = 1
                GetStringData(IniBuffer.ToString(), temp, adFixedLength, serverIP, ErrFlag, True)
                sub1 = serverIP
                temp = 1
                GetStringData(sub1, temp, adVariableLength, serverIP, ErrFlag, True)
                serverIP = serverIP.Trim
                USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "The server IP address is set to " & serverIP & " in the NetHasp.ini file."
            End If


            temp = GetPrivateProfileString("NH_TCPIP", _
                                           "NH_SERVER_NAME", _
                                           "EMPTY", _
                                           IniBuffer, _
                                           IniBuffer.Capacity, _
                                           FNamePath)
            ' NH_SERVER_NAME is read into the same buffer. "EMPTY", the default for an absent
            ' entry, and "<Addr1>" are both ignored.
            If IniBuffer.ToString.StartsWith("EMPTY", StringComparison.Ordinal) Then
                'don't need to run anything here. Moving on
            ElseIf IniBuffer.ToString.StartsWith("<Addr1>", StringComparison.Ordinal) Then
            Else
                temp = 1
                GetStringData(IniBuffer.ToString(), temp, adFixedLength, serverName, ErrFlag, True)
                sub1 = serverName
                temp = 1
                GetStringData(sub1, temp, adVariableLength, serverName, ErrFlag, True)
                serverName = serverName.Trim
                USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "The server name is set to " & serverName & " in the NetHasp.ini file."
                ' A server name is flagged with code 4 when an IP address string is also present.
                ' Otherwise a name longer than seven characters gives code 5.
                If Not EmptyString(serverIP) Then
                    USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "Both the server name and IP address should NOT be set in the NetHasp.ini file."
                    USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "It is recommended to only use the IP address."
                    ServerCheck = 4
                ElseIf serverName.Length > 7 Then
                    USBKeyDiagMessage = USBKeyDiagMessage & vbCrLf & "The server name is more than 7 characters."
                    ServerCheck = 5
                End If

            End If
        End If

        If DebugTokens Then
            PrintLine(FileNum, USBKeyDiagMessage)
        End If


        Dim message As String
        ' The headline depends only on haspError. The nethasp.ini hints are added only when the
        ' key could not be found or logged into.
        If haspError = aftHASPErrorEnum.aftHASPErrorInUse Then
            message = "A USB key was found but it appears that all licenses are being used. Please try again later."
        ElseIf haspError = aftHASPErrorEnum.aftHASPErrorWrongVersion Then
            message = "A USB key was found but it is for a previous version."
        ElseIf haspError = aftHASPErrorEnum.aftHASPErrorCannotFindKey OrElse haspError = aftHASPErrorEnum.aftHASPErrorLoginFailed Then
            message = "*** A USB key could not be found. ***"
            message = message & vbCrLf & "Make sure that the key is attached and the drivers have been installed."
            message = message & vbCrLf & ""
            message = message & vbCrLf & "If you are using a network-based USB key then check that the license manager has been"
            message = message & vbCrLf & "installed and is running. Also, if the clients are on a different subnet than the server then"
            message = message & vbCrLf & "the server's IP address must be added to the NetHasp.ini file in the application folder."
            If ServerCheck = 1 Then
                message = message & vbCrLf & "The NetHasp.ini file was not found in the application folder."
            ElseIf ServerCheck = 2 OrElse ServerCheck = 3 Then
                message = message & vbCrLf & "The server's IP address was not set in the NetHasp.ini file located in the application folder."
            ElseIf ServerCheck = 4 Then
                message = message & vbCrLf & "Both the server's IP address and name were set in the NetHasp.ini file located in the application folder."
                message = message & vbCrLf & "It is recommended to only use the IP address."
            ElseIf ServerCheck = 5 Then
                message = message & vbCrLf & "The server name is more than 7 characters in the NetHasp.ini file located in the application folder."
            End If
            message = message & vbCrLf & ""
            message = message & vbCrLf & "Drivers and the License Manager can be installed by running the CopyProtection setup"
            message = message & vbCrLf & "downloaded from https://docs.vendor.example/installation/usb-drivers.html."
            message = message & vbCrLf & ""
            message = message & vbCrLf & "Additional information can be found in the HASP_USB_KEY_GUIDE.pdf "
            message = message & vbCrLf & "which can be downloaded from https://docs.vendor.example/installation/usb-drivers.html."
        ElseIf haspError = aftHASPErrorEnum.aftHASPErrorInactiveKey Then
            message = "A USB key was found but it is inactive."
            message = message & vbCrLf & "Please contact Support at support@vendor.example or +1 555-0100."
        ElseIf haspError = aftHASPErrorEnum.aftHASPErrorNoUsers Then
            message = "A USB key was found but there are no licenses for this application on the key."
        ElseIf haspError = aftHASPErrorEnum.aftHASPErrorCannotParseXMLData Then
            message = "A USB key was found but there was a problem getting the XML key information."
            message = message & vbCrLf & vbCrLf & "Make sure the following DLLs are registered in the Windows\System32 folder using regsvr32:"
            message = message & vbCrLf & "   msxml.dll"
            message = message & vbCrLf & "   msxml2.dll"
            message = message & vbCrLf & "   msxml3.dll"
            message = message & vbCrLf & "   msxml4.dll"
        Else
            message = "A USB key was found but there was a problem getting information from the key."

        End If

        'Update the USBKeyDiagMessage
        USBKeyDiagMessage = message & vbCrLf & vbCrLf & "========================================" & vbCrLf & "Diagnostic Details" & vbCrLf & vbCrLf & USBKeyDiagMessage
        ' The headline goes first, followed by a rule line and then the step log.
        Cursor.Current = Cursors.Default

        If DebugTokens Then
            Call PrintLine(FileNum, " " & message)
            Call PrintLine(FileNum, "Message given: " & message)
            Call PrintLine(FileNum, "===== Done With USB Key Diagnostic Checks =====")
            FileClose(FileNum)
        End If

        'Show the diagnostic information
        Dim HelpForm As New General_Info_Form
        ' The report text is added to the form's list box, and the help button is wired to
        ' BTN_Help_USB_Click.
        With HelpForm
            .HelpTopic = -1
            .Text = "USB Key Diagnostics"
            .LBL_Header.Text = ""

            AddStringArrayToListBox(.LST_Info, USBKeyDiagMessage, True)
            AddHandler .BTN_Help.Click, AddressOf BTN_Help_USB_Click
            .ShowData(0, 0, True)
        End With
        HelpForm.ShowDialog()

        ' Shown after the form is closed, whatever the diagnosis; this method returns normally
        ' afterwards.
        ShowMessage(AFTAppName & " will now shut down.", MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
    End Sub

    ''' <summary>
    ''' Opens the driver installation page with the system's default handler; any failure to start
    ''' it is ignored.
    ''' </summary>
    Private Sub BTN_Help_USB_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        Try
            System.Diagnostics.Process.Start("https://docs.vendor.example/installation/usb-drivers.html")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Turns a HASP status number into readable text for logs and reports. An unlisted number falls
    ''' through the Select, leaving the function's own return value Nothing. The text is then built
    ''' with Str, which puts a space before a positive number, so 42 gives "Unknown Status ( 42).".
    ''' </summary>
    Private Function StatusCode(ByVal Status As Integer) As String

        Select Case Status

            Case 0 : Return "Success (haspStatusOk)."
            Case 1 : Return "Invalid memory address (haspStatusInvalidAddress)."
            Case 2 : Return "Unknown/invalid feature id option (haspStatusInvalidFeature)."
            Case 3 : Return "Memory allocation failed (haspStatusEnoughMemory)."
            Case 4 : Return "Too many open features (haspStatusManyOpenFeatures)."
            Case 5 : Return "Feature access denied (haspStatusAccessDenied)."
            Case 6 : Return "Incompatible feature (haspStatusIncompatibleFeature)."
            Case 7 : Return "Container not found (haspStatusContainerNotFound)."
            Case 8 : Return "En-/decryption length too integer (haspStatusBufferTooShort)."
            Case 9 : Return "Invalid handle (haspStatusInvalidHandle)."
            Case 10 : Return "Invalid file id / memory descriptor (haspStatusInvalidFile)."
            Case 11 : Return "Driver or support daemon version too old (haspStatusDriverTooOld)."
            Case 12 : Return "Real time support not available (haspStatusNoTime)."
            Case 13 : Return "Generic error from host system call (haspStatusSystemError)."
            Case 14 : Return "Hardware key driver not found (haspStatusDriverNotFound)."
            Case 15 : Return "Unrecognized info format (haspStatusInvalidFormat)."
            Case 16 : Return "Request not supported (haspStatusRequestNotSupported)."
            Case 17 : Return "Invalid update object (haspStatusInvalidUpdateObject)."
            Case 18 : Return "Key with requested id was not found (haspStatusKeyIdNotFound)."
            Case 19 : Return "Update data consistency check failed (haspStatusInvalidUpdateData)."
            Case 20 : Return "Update not supported by this key (haspStatusUpdateNotSupported)."
            Case 21 : Return "Update counter mismatch (haspStatusInvalidUpdateCounter)."
            Case 22 : Return "Invalid vendor code (haspStatusInvalidVendorCode)."
            Case 23 : Return "Requested encryption algorithm not supported (haspStatusEncryptionNotSupported)."
            Case 24 : Return "Invalid date / time (haspStatusInvalidTime)."
            Case 25 : Return "Clock out of power (haspStatusNoBatteryPower)."
            Case 26 : Return "Update requested ack., but no area to return it (haspStatusUpdateNoACK)."
            Case 27 : Return "Terminal services (remote terminal) detected (haspStatusTerminalServiceDetected)."
            Case 28 : Return "Feature type not implemented (haspStatusFeatureNotImplemented)."
            Case 29 : Return "Unknown algorithm (haspStatusUnknownAlgorithm)."
            Case 30 : Return "Signature check failed (haspStatusInvalidSignature)."
            Case 31 : Return "Feature not found (haspStatusFeatureNotFound)."
            Case 32 : Return "Trace log is not enabled (haspStatusNoLog)."
            Case 500 : Return "Calling invalid object (haspStatusInvalidObject)."
            Case 501 : Return "A parameter is invalid (haspStatusInvalidParameter)."
            Case 502 : Return "Already logged in (haspStatusAlreadyLoggedIn)."
            Case 503 : Return "Already logged out (haspStatusAlreadyLoggedOut)."
            Case 525 : Return "Unable to excecute/complete the operation (haspStatusOperationFailed)."
            Case 600 : Return "No classic memory extension block available (haspStatusNoExtensionBlock)."
            Case 650 : Return "Invalid port type (haspStatusInvalidPortType)."
            Case 651 : Return "Invalid port (haspStatusInvalidPort)."
            Case 698 : Return "Capability isn't available (haspStatusNotImplemented)."
            Case 699 : Return "Internal API error (haspStatusInternalError)."
        End Select

        If String.IsNullOrEmpty(StatusCode) Then
            Return "Unknown Status (" & Str(Status) & ")."
        Else
            Return StatusCode
        End If

    End Function

    ''' <summary>
    ''' The vendor code passed to every Login in this module. The Static variable is reassigned on
    ''' every read, so each call returns the same literal.
    ''' </summary>
    Private ReadOnly Property vendorCode As String
        Get
            Static VendorCodeValue As String
            VendorCodeValue = "YOUR_HASP_VENDOR_CODE"
            Return VendorCodeValue
        End Get
    End Property

    ''' <summary>
    ''' Only declares locals and creates two MessageMgr objects and a six-item list; apart from what
    ''' those constructors do, calling it has no effect.
    ''' </summary>
    Sub GalvilinsTestBed()
        Dim ErrMessage As String = ""
        Dim pathForFile As String = ""
        Dim FileNames As String = ""
        Dim UnderlyingError As String = ""
        Dim fileName As String = ""
        Dim lineText As String = ""
        Dim pathForSaveFile As String = ""
        Dim pathForCPViewer As String = ""
        Dim CPNames() As String
        Dim lineParts() As String
        Dim fieldParts() As String
        Dim numCPs As Integer = 0
        Dim ind As Integer = 0
        Dim I As Integer = 0
        Dim ReturnError As Integer = 0
        Dim switchpath() As Integer
        Dim Temp1 As Single = 0
        Dim Temp2 As Single = 0
        Dim Press1 As Single = 0
        Dim Press2 As Single = 0
        Dim CreatedFlag1 As Boolean = False
        Dim orderSwitch As Boolean = False
        Dim sr As IO.StreamReader
        Dim MMum As New MessageMgr()

        Dim MMum2 As New MessageMgr()
        Dim checklist As New List(Of String)(New String() {"p1", "p2", "p3", "p4", "p5", "p6"})

    End Sub




End Module
