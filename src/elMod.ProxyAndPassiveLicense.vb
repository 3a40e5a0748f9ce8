' Gathers proxy settings, locates the registration file and runs the passive trial-license path,
' sharing results through module-level fields. Proxy host and port come first from the system
' proxy for the licensing host. Values in the global registration INI file then override them.
' PassiveLicenseImport reads the trial file found by elTrialFileExists and initializes both
' licensing objects. It then derives an expiry from the file's last-write time, loads feature
' versions, calls PassiveGetVirtualBypass and runs two clock-rollback checks before reporting
' success. Smaller helpers reformat dates, validate emails and keys, report usage, and wrap one
' shared set of cipher parameters.
Imports System.IO
Imports EGIS.ShapeFileLib
Imports System.Text
Partial Module elMod

    ''' <summary>
    ''' Fills the shared proxy fields and elProxyInfo. errmsg stays "OK" unless an exception occurs;
    ''' it then holds the exception message, and the summary is still built in Finally from whatever
    ''' fields were set before the failure.
    ''' </summary>
    Friend Sub elGetProxyInfo(ByRef errmsg As String)
        Dim sb As New System.Text.StringBuilder(256)
        Try
            errmsg = "OK"
            Dim proxy As System.Net.IWebProxy
            Dim proxyUri As Uri
            proxy = System.Net.WebRequest.GetSystemWebProxy
            ' GetProxy returns the destination URI itself when no proxy applies, so a host equal
            ' to the target means a direct connection and the proxy fields are left as they were.
            proxyUri = proxy.GetProxy(New Uri("https://my.nalpeiron.com"))
            If ToUpperEL(proxyUri.Host) = "MY.NALPEIRON.COM" Then
            Else
                elProxyIP = proxyUri.Host
                elProxyPort = proxyUri.Port
            End If
            proxy = Nothing
            proxyUri = Nothing
            Dim proxy1 As Boolean = False
            Dim Section As String = "Proxy Server"
            Dim Key As String = "IP"
            Dim dvalue As String = ""
            Dim lpFileName As String = elGlobalRegFile
            ' One StringBuilder is reused for every key, and each read overwrites its contents up
            ' to its capacity. A non-blank IP in the INI file overrides the system proxy host.
            GetPrivateProfileString(Section, Key, dvalue, sb, sb.Capacity, lpFileName)
            If sb.ToString.Trim <> "" Then elProxyIP = sb.ToString

            Section = "Proxy Server"
            Key = "Password"
            dvalue = ""
            lpFileName = elGlobalRegFile
            GetPrivateProfileString(Section, Key, dvalue, sb, sb.Capacity, lpFileName)
            ' Password is trimmed and always assigned, so an empty INI entry clears it; the
            ' username below is assigned untrimmed.
            elProxyPassword = sb.ToString.Trim

            Section = "Proxy Server"
            Key = "UserName"
            dvalue = ""
            lpFileName = elGlobalRegFile
            GetPrivateProfileString(Section, Key, dvalue, sb, sb.Capacity, lpFileName)
            elProxyUsername = sb.ToString

            Section = "Proxy Server"
            Key = "Port"
            dvalue = ""
            lpFileName = elGlobalRegFile
            GetPrivateProfileString(Section, Key, dvalue, sb, sb.Capacity, lpFileName)
            ' Port is replaced only when the INI entry is non-blank, so the system proxy port
            ' survives an empty entry.
            If sb.ToString.Trim <> "" Then elProxyPort = sb.ToString

        Catch ex As Exception
            errmsg = ex.Message
        Finally
            ' Runs on both success and failure, so elProxyInfo always reflects the final field
            ' values and status. The summary carries the password as stored, while the debug log
            ' writes asterisks whenever one is set.
            elProxyInfo = ""
            elProxyInfo &= "Proxy Server Address = " & elProxyIP & vbCrLf
            elProxyInfo &= "Proxy Server Port = " & elProxyPort & vbCrLf
            elProxyInfo &= "Proxy Server UserName = " & elProxyUsername & vbCrLf
            elProxyInfo &= "Proxy Server Password = " & elProxyPassword & vbCrLf
            elProxyInfo &= "Proxy Server Status = " & errmsg
            If DebugTokens = True Then
                Dim TokenDebug As Integer = FreeFile()
                ' Debug lines are appended to Token.dbg, not overwritten; FreeFile supplies an
                ' unused file number that FileClose releases.
                FileOpen(TokenDebug, CommonFiles.BuildFilePath("Token.dbg", 8, 0), OpenMode.Append)
                PrintLine(TokenDebug, "  Proxy Server Address = " & elProxyIP)
                PrintLine(TokenDebug, "  Proxy Server Port = " & elProxyPort)
                PrintLine(TokenDebug, "  Proxy Server UserName = " & elProxyUsername)
                PrintLine(TokenDebug, "  Proxy Server Password = " & If(elProxyPassword = "", "", "********"))
                PrintLine(TokenDebug, "  Proxy Server Status = " & errmsg)
                FileClose(TokenDebug)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns True once elGlobalRegFile exists. If it is missing, the first existing candidate is
    ''' copied into it, checked in order: a shared application-data path, the application folder,
    ''' then a fixed ProgramData path. The roaming Licensing folder is created first so the copy has
    ''' a directory. Because the target was found absent just before, File.Copy's refusal to
    ''' overwrite does not come into play. Any exception is shown and reported as False.
    ''' </summary>
    Public Function elRegFilePathExists() As Boolean
        Try
            Dim agPath As String
            agPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Mimerix\Licensing\Registration.txt"
            Dim bPath As String = My.Application.Info.DirectoryPath & "\registration.txt"
            ' Upper-casing does not affect the match, because Windows file paths are
            ' case-insensitive.
            Dim cPath As String = ToUpperEL("C:\ProgramData") & ToUpperEL("\BrimeRia") & ToUpperEL("\registration.txt")
            If File.Exists(elGlobalRegFile) Then
                Return True
            ElseIf File.Exists(agPath) Then
                If Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & ToUpperEL(My.Application.Info.CompanyName) & "\Licensing") = False Then
                    Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & ToUpperEL(My.Application.Info.CompanyName) & "\Licensing")
                End If
                File.Copy(agPath, elGlobalRegFile)
                Return True
            ElseIf File.Exists(bPath) Then
                If Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & ToUpperEL(My.Application.Info.CompanyName) & "\Licensing") = False Then
                    Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & ToUpperEL(My.Application.Info.CompanyName) & "\Licensing")
                End If
                File.Copy(bPath, elGlobalRegFile)
                Return True
            ElseIf File.Exists(cPath) Then
                If Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & ToUpperEL(My.Application.Info.CompanyName) & "\Licensing") = False Then
                    Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & ToUpperEL(My.Application.Info.CompanyName) & "\Licensing")
                End If
                File.Copy(cPath, elGlobalRegFile)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ShowMessage(ex, Nothing, "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Rearranges a space-separated date into year-month-day time; for example "Fri Jan 02 08:30:00
    ''' 2015" becomes "2015-01-02 08:30:00". Tokens are classified regardless of position. A token
    ''' with a colon is the time, a three-letter month name maps to a two-digit number, a two-digit
    ''' number is the day and a four-digit number is the year. Weekday names are skipped.
    ''' </summary>
    Public Function FormatDate(ByVal s As String) As String
        Dim ss() As String = s.Split(New Char() {" "c})
        Dim dy As String = ""
        Dim mn As String = ""
        Dim yr As String = ""
        Dim hr As String = ""
        For Each i In ss
            If i.Contains(":") Then
                hr = i
            ElseIf i.ToUpper = "JAN" Then
                mn = "01"
            ElseIf i.ToUpper = "FEB" Then
                mn = "02"
            ElseIf i.ToUpper = "MAR" Then
                mn = "03"
            ElseIf i.ToUpper = "APR" Then
                mn = "04"
            ElseIf i.ToUpper = "MAY" Then
                mn = "05"
            ElseIf i.ToUpper = "JUN" Then
                mn = "06"
            ElseIf i.ToUpper = "JUL" Then
                mn = "07"
            ElseIf i.ToUpper = "AUG" Then
                mn = "08"
            ElseIf i.ToUpper = "SEP" Then
                mn = "09"
            ElseIf i.ToUpper = "OCT" Then
                mn = "10"
            ElseIf i.ToUpper = "NOV" Then
                mn = "11"
            ElseIf i.ToUpper = "DEC" Then
                mn = "12"
            ElseIf i.Length = 2 And IsNumeric(i) Then
                dy = i.Trim
            ElseIf i.Length = 4 And IsNumeric(i) Then
                yr = i.Trim
            ElseIf i.ToUpper = "SUN" Then

            ElseIf i.ToUpper = "MON" Then

            ElseIf i.ToUpper = "TUE" Then

            ElseIf i.ToUpper = "WED" Then

            ElseIf i.ToUpper = "THU" Then

            ElseIf i.ToUpper = "FRI" Then

            ElseIf i.ToUpper = "SAT" Then

            Else
                ' Any unclassified token, including an empty one produced by two adjacent spaces,
                ' makes the whole input come back unchanged.
                Return s
            End If
        Next
        ' Parts never found stay empty, so input without a time ends in a space and input without
        ' a year starts with a dash.
        Return yr & "-" & mn & "-" & dy & " " & hr

    End Function
    ''' <summary>
    ''' Matches the whole string, because of the \A and \Z anchors, and ignores case. The local part
    ''' must be dot-separated atoms, and the domain must be dotted labels of letters, digits and
    ''' inner hyphens. Quoted local parts and bracketed IP domains do not match, and a Nothing
    ''' argument makes IsMatch throw.
    ''' </summary>
    Public Function IsEmail(ByVal email As String) As Boolean
        Dim regex As New System.Text.RegularExpressions.Regex( _
            "\A(?:[a-z0-9!#$%&'*+/=?^_`{|}~-]+(?:\.[a-z0-9!#$%&'*+/=?^_`{|}~-]+)*@(?:[a-z0-9](?:[a-z0-9-]*[a-z0-9])?\.)+[a-z0-9](?:[a-z0-9-]*[a-z0-9])?)\Z", _
            System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        Return regex.IsMatch(email)
    End Function
    ''' <summary>
    ''' Decides by trimmed length alone: 32 or 18 characters pass whatever they contain, and a
    ''' Nothing key throws on Trim.
    ''' </summary>
    Public Function IsKey(ByVal key As String) As Boolean
        If key.Trim.Length = 32 Or key.Trim.Length = 18 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Reports usage with the current user name and the installed UI culture name. The Version and
    ''' Build slots get the major and minor version of the assembly defining My.Application,
    ''' followed by a fixed edition code and "Activated". The result code lands in ShaferError.
    ''' </summary>
    Public Sub ApplicationSendInfo()
        Dim assem As System.Reflection.Assembly = My.Application.GetType().Assembly
        Dim culture As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InstalledUICulture
        ShaferError = ApplicationSendInfo(My.User.Name, culture.Name, assem.GetName.Version.Major.ToString, assem.GetName.Version.Minor.ToString, "ENT", "Activated")
    End Sub

    ''' <summary>
    ''' Encodes each text argument as UTF-8 and passes Nothing for any empty one. On a zero result
    ''' it sends the cache; a non-zero result returns early with nothing sent. planName is always
    ''' empty here, so the plan argument is always Nothing.
    ''' </summary>
    Friend Function ApplicationSendInfo(ByVal Username As String, ByVal AppLanguage As String, ByVal Version As String, _
    ByVal Build As String, ByVal Edition As String, ByVal LicenseStatus As String) As Integer
        Dim ReturnVal As Integer = 0
        Dim cookie As UInteger = 0
        Dim planName As String = ""
        Dim btPName As Byte() = Encoding.UTF8.GetBytes(If(planName = Nothing, "", planName))
        Dim btUsername As Byte() = Encoding.UTF8.GetBytes(If(Username = Nothing, "", Username))
        Dim btAppLanguage As Byte() = Encoding.UTF8.GetBytes(If(AppLanguage = Nothing, "", AppLanguage))
        Dim btVersion As Byte() = Encoding.UTF8.GetBytes(If(Version = Nothing, "", Version))
        Dim btBuild As Byte() = Encoding.UTF8.GetBytes(If(Build = Nothing, "", Build))
        Dim btEdition As Byte() = Encoding.UTF8.GetBytes(If(Edition = Nothing, "", Edition))
        Dim btLicenseStatus As Byte() = Encoding.UTF8.GetBytes(If(LicenseStatus = Nothing, "", LicenseStatus))
        ReturnVal = Shafer.NSASysInfo( _
                If(Username = "", Nothing, btUsername), _
                If(AppLanguage = "", Nothing, btAppLanguage), _
                If(Version = "", Nothing, btVersion), _
                If(Build = "", Nothing, btBuild), _
                If(Edition = "", Nothing, btEdition), _
                If(LicenseStatus = "", Nothing, btLicenseStatus), _
                If(planName = "", Nothing, btPName), cookie)
        If ReturnVal <> 0 Then
            Return ReturnVal
        End If
        ' Receives the same cookie variable given to NSASysInfo, plus the username bytes even when
        ' the username was empty.
        Shafer.NSASendCache(btUsername, cookie)
        Return ReturnVal
    End Function
    ''' <summary>
    ''' Builds a CRLF-separated list of display names for four specific process names found running
    ''' on this machine; an empty string means none were found. GetProcessesByName compares against
    ''' the name without the .exe extension.
    ''' </summary>
    Public Function elAFTAppsRunning() As String
        Dim ls As Process()
        Dim appsRunning As String = ""
        ls = Process.GetProcessesByName("Fathom")
        If ls.Length > 0 Then
            appsRunning &= "AFT Fathom" & vbCrLf
        End If
        ls = Process.GetProcessesByName("Impulse")
        If ls.Length > 0 Then
            appsRunning &= "AFT Impulse" & vbCrLf
        End If
        ls = Process.GetProcessesByName("Arrow")
        If ls.Length > 0 Then
            appsRunning &= "AFT Arrow" & vbCrLf
        End If
        ls = Process.GetProcessesByName("xStream")
        If ls.Length > 0 Then
            appsRunning &= "AFT xStream" & vbCrLf
        End If
        Return appsRunning
    End Function
    ''' <summary>
    ''' Encrypts with the shared parameters, then writes each character of the result as its hex
    ''' code. Codes use the ANSI code page from Asc and are not zero-padded; for example "Ab" gives
    ''' "4162".
    ''' </summary>
    Public Function EncryptAndHex(ByVal Data As String) As String
        Data = RijndaelSimple.Encrypt(Data, "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 2, "1234567890123456", 128)
        Dim sReturn As String = ""
        While Data.Length > 0
            Dim s1 As String = Hex(Asc(Data.Substring(0, 1).ToString))
            sReturn &= s1
            Data = Data.Substring(1, Data.Length - 1)
        End While
        Return sReturn

    End Function
    ''' <summary>
    ''' Encrypt and Decrypt take identical parameters, so Decrypt reverses Encrypt.
    ''' PassiveLicenseImport also uses Encrypt output as a registry value name, so an earlier entry
    ''' is found only if the same input encrypts to the same text each time.
    ''' </summary>
    Public Function Encrypt(ByVal Data As String) As String
        Return RijndaelSimple.Encrypt(Data, "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 2, "1234567890123456", 128)
    End Function
    Public Function Decrypt(ByVal Data As String) As String
        Return RijndaelSimple.Decrypt(Data, "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 2, "1234567890123456", 128)
    End Function


    ''' <summary>
    ''' Runs the trial-license path and returns True only after every check passes, appending a
    ''' progress or error line to ReturnMessages at each step. The caller must pass a non-null list.
    ''' The order is: read the trial file, initialize the libraries once, import if needed, compute
    ''' the expiry and confirm status. Then come feature versions, the virtual-machine check and two
    ''' clock checks.
    ''' </summary>
    Friend Function PassiveLicenseImport(ByRef ReturnMessages As List(Of String)) As Boolean
        Dim initFlag As Boolean
        Dim lcStatus As Integer = 0
        Dim lRet As Integer = 0
        Dim LicenseString As String = ""
        ' Added before any check, so this line appears even when the trial file is later not
        ' found.
        ReturnMessages.Add("trial.dll and trial license exist.")

        Try
            If Not Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\BrimeRia") Then
                Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\BrimeRia")
            End If
            If Not Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\BrimeRia\Trial") Then
                Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\BrimeRia\Trial")
            End If
            If elTrialFileExists() Then
                ' The whole trial file becomes the license text passed to ImportLicense. Its
                ' last-write date, formatted yyyy-MM-dd, serves as both the displayed license code
                ' and the date argument for init and import.
                Dim s As New IO.StreamReader(elTrialFilePath)
                LicenseString &= s.ReadToEnd
                s.Close()
                Dim f As IO.FileInfo = New IO.FileInfo(elTrialFilePath)
                Dim dt As Date = f.LastWriteTime
                elLicenseCode = "Trial: " & Format(dt, "yyyy-MM-dd")
                elPassiveFileDate = Format(dt, "yyyy-MM-dd")
                ReturnMessages.Add("trial file date: " & elPassiveFileDate)
                ' Initialization runs only until a pass succeeds, since elPassiveinitialized is
                ' set only when lRet is non-negative. After this block lRet holds the second
                ' init's result; on later passes it is still 0 from its declaration.
                If elPassiveinitialized = False Then
                    lRet = oShaferPassive.init(CustomerID, ProductID, SecurityConstantX, SecurityConstantY, SecurityConstantZ, elPassiveFileDate, initFlag)
                    lRet = oShafer.init(CustomerID, ProductID, SecurityConstantX, SecurityConstantY, SecurityConstantZ, initFlag)
                End If
                oShaferPassive.GetComputerID(elPassiveComputerID)
                ReturnMessages.Add("License lib Initialized.")
                If lRet < 0 Then
                    ReturnMessages.Add(PassiveGetError(lRet))
                    Return False
                Else
                    elPassiveinitialized = True
                    lRet = oShaferPassive.GetLicenseStatus(lcStatus)
                    elPassiveStatus = CType(lcStatus, ShaferPassive.LicenseStatus).ToString
                    ' A status of -1 triggers import of the file text. Any other status continues
                    ' unless GetLicenseStatus itself returned below -1, which fails without adding
                    ' a message.
                    If lcStatus = -1 Then
                        lRet = oShaferPassive.ImportLicense(elPassiveFileDate, lcStatus, LicenseString)
                        ReturnMessages.Add("License import.")
                    ElseIf lRet < -1 Then
                        Return False
                    End If
                End If
                If lRet < 0 Then
                    ReturnMessages.Add(PassiveGetError(lRet))
                    Return False
                Else
                    Dim featureString As String = ""
                    Dim FeaturesList As List(Of String)
                    ' The features field is a semicolon list whose first entry, if numeric, is the
                    ' trial length in days, capped at 30; a missing field gives 10. For example
                    ' "45;VIRTUALOK" yields 30 days and sets elVirtualOK, while "X;Y" falls back
                    ' to 10 days.
                    lRet = oShaferPassive.GetAAFieldValue("AFTFeatures", featureString)
                    FeaturesList = New List(Of String)
                    If featureString Is Nothing Then
                        FeaturesList.Add(10)
                    Else
                        FeaturesList.AddRange(featureString.Split(";"c))
                    End If
                    Dim ExpirationDate As Date
                    If IsNumeric(FeaturesList(0)) Then
                        If CInt(FeaturesList(0)) > 30 Then
                            FeaturesList(0) = "30"
                        End If
                        ' Days are added to the file's last-write time dt, not to now; a file
                        ' written at time T with "14" expires at T plus 14 days.
                        ExpirationDate = CDate(dt).AddDays(CInt(FeaturesList(0)))
                    Else
                        ExpirationDate = CDate(dt).AddDays(10)
                    End If
                    If FeaturesList.Contains("VIRTUALOK") Then
                        elVirtualOK = True
                    End If
                    elPassiveExpirationDate = Format(ExpirationDate, "yyyy-MM-dd")
                    ReturnMessages.Add("Expiration Date: " & elPassiveExpirationDate)
                    ' Expiry is judged against the current clock, which is why the control-file
                    ' and registry checks below test for a clock moved backwards.
                    If ExpirationDate > Now Then
                        lRet = oShaferPassive.GetLicenseStatus(lcStatus)
                        elPassiveStatus = CType(lcStatus, ShaferPassive.LicenseStatus).ToString
                        If lRet = 0 Then
                            ReturnMessages.Add("License Status: " & CType(lcStatus, ShaferPassive.LicenseStatus).ToString)
                            elLicenseActivated = True
                            elLicenseStandalone = True
                            ' elGetFeatures fills elFeatures. Each feature's version is read from
                            ' the field named by its AAVersion and retried with "xS" replaced by
                            ' "XS" when the first read parses as 0. The value is stored through
                            ' Val, so non-numeric text becomes 0.
                            elGetFeatures()
                            Dim s1 As String = ""
                            For Each sKey As String In elFeatures.Keys
                                lRet = oShaferPassive.GetAAFieldValue(elFeatures(sKey).AAVersion, s1)
                                If Val(s1) = 0 Then
                                    lRet = oShaferPassive.GetAAFieldValue(elFeatures(sKey).AAVersion.Replace("xS", "XS"), s1)
                                End If
                                elFeatures(sKey).Version = Val(s1)
                            Next
                            ' May set elVirtualOK and fills the virtual-machine strings reported
                            ' next; its return value is not used here.
                            PassiveGetVirtualBypass()
                            ReturnMessages.Add("Virtual Machine: " & elVirtualString)
                            ReturnMessages.Add("Virtual Machine Code: " & elVirtualCode)
                            ReturnMessages.Add("Virtual Machine Code Match: " & elVirtualCodeMatch)
                            ReturnMessages.Add("Virtual Machine OK: " & elVirtualOK)
                            ' Passes on a physical machine or when virtual machines are allowed by
                            ' the features list or the bypass list; any other case names the
                            ' detected machine and fails.
                            If elVirtualString = "NONE DETECTED" Then

                            ElseIf elVirtualOK Then

                            Else

                                ReturnMessages.Add("Virtual Machine restricted: " & elVirtualString)
                                Return False
                            End If
                            ' The control file's creation time is moved to now on each run that
                            ' reaches this point. A later run that finds it at or after the
                            ' current time treats the clock as set back. The file must exist in
                            ' the application folder, since setting the time on a missing file
                            ' throws into the outer Catch.
                            Dim Installed As FileInfo = New FileInfo(My.Application.Info.DirectoryPath & "\control.aft")
                            If Installed.CreationTime < Now Then
                                Installed.CreationTime = Now
                            Else
                                ReturnMessages.Add("Clock set back 1")
                                Return False
                            End If
                            Try
                                ' The value name is the encrypted trial-file date, and the data is
                                ' the encrypted time of the last successful check. A stored time
                                ' at or after now fails, and an earlier readable time is
                                ' refreshed. No stored value creates the key and stores now, while
                                ' text that is not a date fails. Exceptions here, such as a failed
                                ' decrypt, become "Data corruption" instead of reaching the outer
                                ' handler.
                                Dim storedDate As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Util2", Encrypt(elPassiveFileDate), "")
                                If storedDate <> "" Then
                                    storedDate = Decrypt(storedDate)
                                End If
                                If IsDate(storedDate) Then
                                    If CDate(storedDate) < Now Then
                                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Util2", Encrypt(elPassiveFileDate), Encrypt(Now.ToString))
                                    Else
                                        ReturnMessages.Add("Clock set back 2")
                                        Return False
                                    End If
                                Else
                                    If storedDate = "" Then
                                        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Util2")
                                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Util2", Encrypt(elPassiveFileDate), Encrypt(Now.ToString))
                                    Else
                                        ReturnMessages.Add("Date check fail")
                                        Return False
                                    End If
                                End If
                            Catch ex As Exception
                                ReturnMessages.Add("Data corruption")
                                Return False
                            End Try
                            Return True
                        Else
                            ReturnMessages.Add(PassiveGetError(lRet))
                            Return False
                        End If
                    Else
                        ' An expired trial reports the expired-product status name instead of a
                        ' library error.
                        ReturnMessages.Add(CodeBase.ShaferPassive.LicenseStatus.PROD_PRODEXPIRED.ToString)
                        Return False
                    End If
                End If
            Else
                ReturnMessages.Add("Trial file not found.")
                Return False
            End If
        Catch ex As Exception
            ' On any unexpected exception the library is closed and files in a trial folder under
            ' roaming data are deleted, ignoring any failure to delete.
            ReturnMessages.Add("Error: " & ex.Message & vbCrLf)
            CodeBase.ShaferPassive.PSLLibClose()
            Try
                Kill(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\AFTTrial\*.*")
            Catch exx As Exception

            End Try
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Caches the trial path in elTrialFilePath, and once it is set returns True without touching
    ''' the disk. Otherwise it accepts exactly one file with the trial extension in the application
    ''' folder; zero or several leave the path empty and return False.
    ''' </summary>
    Public Function elTrialFileExists() As Boolean
        Try
            If elTrialFilePath = "" Then
                Dim AppDir As New DirectoryInfo(My.Application.Info.DirectoryPath)
                Dim trialFiles() As FileInfo
                trialFiles = AppDir.GetFiles("*.afttrial")
                If trialFiles.Count = 1 Then
                    elTrialFilePath = trialFiles(0).FullName
                    Return True
                ElseIf trialFiles.Count > 1 Then
                    Return False
                Else
                    Return False
                End If
            Else
                Return True
            End If
        Catch ex As Exception
            ShowMessage(ex, Nothing, "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Formats a library error as "(code) message"; code -5, for instance, gives "(-5) " followed
    ''' by the library's text.
    ''' </summary>
    Friend Function PassiveGetError(errorCode As Integer) As String
        Dim errorString As String = ""
        ShaferPassive.GetErrorMessage(errorCode, errorString)
        Return "(" & errorCode & ") " & errorString
    End Function
    ''' <summary>
    ''' Resets the virtual-machine fields and asks the library for the machine type, mapping Nothing
    ''' or "Physical" to "NONE DETECTED". Returns True when virtual machines are already allowed, or
    ''' when the detected name matches an entry of the license's semicolon-separated bypass list. A
    ''' match also sets elVirtualOK, elVirtualCodeMatch and elLicenseStandalone. If the query
    ''' throws, elVirtualCode stays empty; later failures leave it "No Code".
    ''' </summary>
    Friend Function PassiveGetVirtualBypass() As Boolean
        elVirtualCode = ""
        elVirtualCodeMatch = False
        elVirtualString = ""
        Dim cookie As UInteger = 0
        Dim sMachineName As String = ""
        Try
            oShafer.NSLGetVMInfo(cookie, sMachineName)
            elVirtualString = sMachineName
            If elVirtualString Is Nothing Then
                elVirtualString = "NONE DETECTED"
            End If
            If elVirtualString = "Physical" Then
                elVirtualString = "NONE DETECTED"
            End If
        Catch ex As Exception
            Return False
        End Try
        ' Declared as Object, so AddRange and the loop below are late-bound calls on the List.
        Dim virtualBypass As Object = New List(Of String)
        Dim avbString As String = ""
        elVirtualCode = "No Code"
        Try
            If elVirtualOK = True Then
                elVirtualCode = ""
                Return True
            End If
            ShaferError = oShaferPassive.GetAAFieldValue("VirtualBypass", avbString)
            If avbString Is Nothing Then
                Return False
            End If
            virtualBypass.AddRange(avbString.Split(";"c))
            For Each element As String In virtualBypass
                ' Only the list entry is trimmed, and both sides are upper-cased; an entry " Box1
                ' " matches a detected "box1".
                If element.ToUpper.Trim = elVirtualString.ToUpper.ToString Then
                    elVirtualOK = True
                    elVirtualCodeMatch = True
                    elLicenseStandalone = True
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function
End Module
