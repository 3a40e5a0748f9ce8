' Manages the software eLicense through the shared oShafer object: it reads the registration file
' into a registration string, fetches a license from the server, initializes the library and
' validates the license status, checks features out and in, and returns seats on exit.
' Module-level state ties the calls together: ShaferError holds the latest library return code,
' elDLLInitialized gates one-time initialization and shutdown, and elLicenseStandalone (set only
' by elCheckLicenseStatus) decides whether CheckoutFeature and elEnd take the standalone or the
' network path. elLoadRegistrationInfo must run first, because it fills elLicenseCode,
' elRegistraionString and elSessionName, which the later steps read.
Partial Module elMod

    Public Sub FeatureError(ByVal sFeatureNum As String, ByVal sError As String)
        Try
            ' The error is reported only when both the text and the feature number differ from the
            ' previous ones, so repeating either value suppresses the report: after ("S01","x"), a
            ' call with ("S02","x") is not reported because the text matches.
            If LastFeatureError <> sError And LastFeatureErrorNum <> sFeatureNum Then
                oShafer.Exception(LicenseCodeComputerUser, sFeatureNum, sError)
            End If
            ' The last values are stored whether or not a report was sent, so each call becomes
            ' the comparison point for the next one; any exception, including one from the report,
            ' is swallowed.
            LastFeatureError = sError
            LastFeatureErrorNum = sFeatureNum
        Catch ex As Exception

        End Try
    End Sub

    Friend Property elProxyInfo As String

    ''' <summary>
    ''' Returns True at the first feature in elFeatures whose second output from GetFeatureStatus is
    ''' above zero; the status code itself is ignored, and an empty collection gives False. elEnd
    ''' uses this to decide whether the whole license can be returned.
    ''' </summary>
    Public Function IsAnyFeatueCheckedOut() As Boolean
        Dim iNumLicenses As Integer
        Dim featStatus As Integer
        For Each FeatureItem As Feature In elFeatures.Values
            featStatus = oShafer.GetFeatureStatus(FeatureItem.Code, iNumLicenses)
            If iNumLicenses > 0 Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Same test as IsAnyFeatueCheckedOut, but limited to the features in elFeaturesCurrent.
    ''' </summary>
    Public Function IsCurrentAppFeatueCheckedOut() As Boolean
        Dim iNumLicenses As Integer
        Dim featStatus As Integer
        For Each FeatureItem As Feature In elFeaturesCurrent.Values
            featStatus = oShafer.GetFeatureStatus(FeatureItem.Code, iNumLicenses)
            If iNumLicenses > 0 Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' A standalone license only queries the feature's status, while a network license actually
    ''' checks out a floating seat. On both paths a nonzero library code produces the library's
    ''' error text, and a zero code whose status is not FEATSTATUS_AUTH produces the status text
    ''' from elGetFeatureStatus. The message then has "NSL" replaced by a space and the feature name
    ''' and number appended, for example "No Seats Available  Name (S01)". Because of this,
    ''' ModuleNumber must be a key in elFeatures.
    ''' </summary>
    Public Function CheckoutFeature(ByVal ModuleNumber As String, ByRef errmsg As String) As Boolean
        Dim iMsgEXIT As Integer
        Dim numLic As Integer
        If elLicenseStandalone Then
            ' On this path the second output is compared with FEATSTATUS_AUTH, so it is treated as
            ' a feature status rather than a seat count.
            iMsgEXIT = oShafer.GetFeatureStatus(ModuleNumber, numLic)
            If iMsgEXIT <> 0 Then
                Dim st As Shafer.ErrorCodes
                st = ShaferError
                ' GetErrorMessage writes the text into errmsg; its own return value replaces
                ' iMsgEXIT, which is not read again.
                iMsgEXIT = Shafer.GetErrorMessage(iMsgEXIT, errmsg)
                errmsg = errmsg.Replace("NSL", " ") & "  " & elFeatures.Item(ModuleNumber).Name & " (" & ModuleNumber & ")"
                Return False
            Else
                If numLic <> Shafer.FEATSTATUS.FEATSTATUS_AUTH Then
                    errmsg = elGetFeatureStatus(numLic)
                    errmsg = errmsg.Replace("NSL", " ") & "  " & elFeatures.Item(ModuleNumber).Name & " (" & ModuleNumber & ")"
                    Return False
                Else
                    errmsg = ""
                    Return True
                End If
            End If
        Else
            ' On a network license the checkout runs against elLicenseCode and consumes a seat
            ' until CheckinFeature or elEnd checks it back in.
            iMsgEXIT = oShafer.CheckoutFloatingFeature(elLicenseCode, ModuleNumber, numLic)
            If iMsgEXIT <> 0 Then
                Dim st As Shafer.ErrorCodes
                st = ShaferError
                iMsgEXIT = Shafer.GetErrorMessage(iMsgEXIT, errmsg)
                errmsg = errmsg.Replace("NSL", " ") & "  " & elFeatures.Item(ModuleNumber).Name & " (" & ModuleNumber & ")"
                Return False
            Else
                If numLic <> Shafer.FEATSTATUS.FEATSTATUS_AUTH Then
                    errmsg = elGetFeatureStatus(numLic)
                    errmsg = errmsg.Replace("NSL", " ") & "  " & elFeatures.Item(ModuleNumber).Name & " (" & ModuleNumber & ")"
                    Return False
                Else
                    errmsg = ""
                    Return True
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Checks a floating feature back in for elLicenseCode and returns False on any nonzero library
    ''' code.
    ''' </summary>
    Public Function CheckinFeature(ByVal ModuleNumber As String, ByVal errmsg As String) As Boolean
        Dim iMsgEXIT As Integer = oShafer.CheckinFloatingFeature(elLicenseCode, ModuleNumber)
        Dim numLic As Integer
        If iMsgEXIT <> 0 Then
            Dim sError As String = ""
            Dim st As Shafer.ErrorCodes
            st = ShaferError
            iMsgEXIT = Shafer.GetErrorMessage(iMsgEXIT, errmsg)
            Return False
        Else
            If numLic <> 1 Then
                errmsg = elGetFeatureStatus(numLic)
                Return False
            Else
                errmsg = ""
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Builds and shows a dialog with the days remaining, then sets elExpirationDateWarned so
    ''' callers can tell the warning has already been shown. The wording depends on the value: above
    ''' 1 gives "You have N days remaining", exactly 1 gives the singular form, and below 1 gives
    ''' "You have no days remaining".
    ''' </summary>
    Public Sub TimeWarning(ByVal FeatureNum As USBKey_Mod.aftHASPProdNumEnum, ByVal ExpirationDays As Integer)
        Dim Msg As String
        Dim fDays As Single
        Dim daystring As String = ""
        ' The input is an Integer, so rounding to one decimal leaves it unchanged; for example, 5
        ' stays 5 and is shown as "5".
        fDays = Math.Round(CDbl(ExpirationDays), 1, MidpointRounding.ToEven)
        If fDays > 1 Then
            daystring = "You have " & CommonStrings.ToSTR(fDays) & " days"
        ElseIf fDays = 1 Then
            daystring = "You have 1 day"
        ElseIf fDays < 1 Then
            daystring = "You have no days"
        ElseIf fDays < 0 Then

        End If
        daystring &= " remaining"
        Msg = daystring & " before the Software License used by " & USBKey_Mod.GetNameFromApp(FeatureNum) & " expires. " & vbCrLf & vbCrLf
        Msg &= "Contact Mimerix/AFT or your local representative for help renewing your license."

        ' The expiration date is today plus ExpirationDays + 1, formatted month-day-year; with
        ' ExpirationDays = 3 it falls four days after today, while "Days left" still shows 3.
        Msg &= vbCrLf & vbCrLf & "Expiration date: " & Format(DateAdd(DateInterval.Day, ExpirationDays + 1, Now), "MM-dd-yyyy") & vbCrLf
        Msg &= "Today's date: " & Format(Now(), "MM-dd-yyyy") & vbCrLf
        Msg &= "Days left: " & ExpirationDays & vbCrLf & vbCrLf
        ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Information)
        elExpirationDateWarned = True
    End Sub

    ''' <summary>
    ''' When DebugTokens is set, appends msg as one line to Token.dbg. It returns msg plus CRLF
    ''' whether or not logging succeeds, so a failure to write the file never changes the result.
    ''' </summary>
    Public Function AppendMessage(ByVal msg As String) As String
        Try
            If DebugTokens Then
                Dim FileNum As Integer = FreeFile()
                FileOpen(FileNum, CommonFiles.BuildFilePath("Token.dbg", 8, 0), OpenMode.Append)
                PrintLine(FileNum, msg)
                FileClose(FileNum)
            End If
            Return msg & vbCrLf
        Catch ex As Exception
            Return msg & vbCrLf
        End Try

    End Function


    ''' <summary>
    ''' Turns a feature status into user-facing text. FEATSTATUS_EXPIRED reads "Not Available", and
    ''' any unlisted value reads "Unknown", the same as FEATSTATUS_UNKNOWN. Callers pass an Integer,
    ''' which is converted to the enum.
    ''' </summary>
    Friend Function elGetFeatureStatus(fs As Shafer.FEATSTATUS) As String
        Select Case fs
            Case Shafer.FEATSTATUS.FEATSTATUS_AUTH
                Return "Authorized"
            Case Shafer.FEATSTATUS.FEATSTATUS_DENIED
                Return "No Seats Available"
            Case Shafer.FEATSTATUS.FEATSTATUS_ERROR
                Return "Unknown Error"
            Case Shafer.FEATSTATUS.FEATSTATUS_EXPIRED
                Return "Not Available"
            Case Shafer.FEATSTATUS.FEATSTATUS_UNAUTH
                Return "Not Authorized"
            Case Shafer.FEATSTATUS.FEATSTATUS_UNKNOWN
                Return "Unknown"
            Case Shafer.FEATSTATUS.FEATSTATUS_UNSET
                Return "Not Set"
            Case Else
                Return "Unknown"
        End Select
    End Function

    ''' <summary>
    ''' Does nothing unless the library was initialized. Seat handling runs only when this is the
    ''' last running instance (count at most 1) and elExitInCurrentState is not set. In contrast,
    ''' ApplicationEndNSL and the optional shutdown delay run for every initialized exit.
    ''' </summary>
    Friend Sub elEnd()
        If Not elDLLInitialized Then
            Exit Sub
        End If
        If IsPrevAppRunningCount() <= 1 Then
            Dim sb As New System.Text.StringBuilder()
            ' The StringBuilder has its default capacity of 16, which is enough for the expected
            ' "TRUE"; the comparison ignores case.
            GetPrivateProfileString("Network", "KeepCheckedOut", "", sb, sb.Capacity, elGlobalRegFile)
            If sb.ToString.ToUpper = "TRUE" Then
                elNetowrkKeepCheckedOut = True
            Else
                elNetowrkKeepCheckedOut = False
            End If
            If elExitInCurrentState = True Then
            Else
                If elNetowrkKeepCheckedOut Then
                    Dim Msg As String
                    Msg = "You have selected on the Tools menu to keep your network eLicense checked out (which will make the seat unavailable to others)." & vbCrLf & vbCrLf
                    Msg &= "Do you want to continue and keep your eLicense checked out? " & vbCrLf & vbCrLf & "Select ‘Yes’ to keep your eLicense checked out." & vbCrLf & "Select ‘No’ to return the eLicense." & vbCrLf
                    ' The default button is No, so pressing Enter returns the seat; only an
                    ' explicit Yes keeps elNetowrkKeepCheckedOut set.
                    If ShowMessage(Msg, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, , , MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    Else
                        elNetowrkKeepCheckedOut = False
                    End If
                End If
                If elInitializedForAFT Then
                    ' A standalone license holds no floating seats, so only the tracked feature
                    ' transactions are ended.
                    If elLicenseStandalone Then
                        For Each FeatureItem As String In elFeaturesCurrent.Keys
                            ' A transaction is ended only when a nonzero TXNID shows that one was
                            ' started for this feature.
                            If CUInt(elFeatures.Item(FeatureItem).TXNID) > 0 Then
                                FeatureEnded(FeatureItem)
                            End If
                        Next
                    Else
                        If elNetowrkKeepCheckedOut Then
                        Else
                            For Each FeatureItem As String In elFeaturesCurrent.Keys
                                ' Each feature gets its own Try, so a failed check-in does not
                                ' stop the remaining features from being returned.
                                Try
                                    ' The check-in runs before FeatureEnded, and its code is kept
                                    ' in ShaferError for the test that follows.
                                    ShaferError = oShafer.CheckinFloatingFeature(elLicenseCode, FeatureItem)
                                    If CUInt(elFeatures.Item(FeatureItem).TXNID) > 0 Then
                                        FeatureEnded(FeatureItem)
                                    End If

                                    ' Any nonzero code counts as true here.
                                    ' NSAERROR_NSA_IS_ALREADY_RUNNING is ignored, and other errors
                                    ' are shown only when a return delay is configured.
                                    If ShaferError Then
                                        If ShaferError <> Shafer.ErrorCodes.NSAERROR_NSA_IS_ALREADY_RUNNING Then
                                            Dim sError As String = ""
                                            Dim st As Shafer.ErrorCodes
                                            st = ShaferError
                                            Shafer.GetErrorMessage(st, sError)
                                            If eleLicenseReturnDelay > 0 Then
                                                MsgBox("eLicense error: " & sError, MsgBoxStyle.OkOnly, AppName)
                                            End If
                                        End If
                                    End If
                                Catch ex As Exception

                                End Try
                            Next
                            ' The whole license is returned only when no feature in elFeatures
                            ' still reports seats; this covers all features, not just this
                            ' application's current ones.
                            If IsAnyFeatueCheckedOut() Then
                            Else
                                ShaferError = oShafer.ReturnLicense(elLicenseCode)
                                If ShaferError <> 0 Then
                                    If ShaferError <> Shafer.ErrorCodes.NSAERROR_NSA_IS_ALREADY_RUNNING Then
                                        Dim sError As String = ""
                                        Dim st As Shafer.ErrorCodes
                                        st = ShaferError
                                        Shafer.GetErrorMessage(st, sError)
                                        If eleLicenseReturnDelay > 0 Then
                                            MsgBox("eLicense error: " & sError, MsgBoxStyle.OkOnly, AppName)
                                        End If
                                    End If
                                End If
                            End If
                        End If

                    End If
                End If
            End If
        End If
        ' The session end runs on every initialized exit path, including when other instances are
        ' running or the current state is kept.
        ShaferError = oShafer.ApplicationEndNSL()
        If ShaferError <> 0 Then
            If ShaferError <> Shafer.ErrorCodes.NSAERROR_NSA_IS_ALREADY_RUNNING Then
                Dim sError As String = ""
                Dim st As Shafer.ErrorCodes
                st = ShaferError
                Shafer.GetErrorMessage(st, sError)
                If eleLicenseReturnDelay > 0 Then
                    MsgBox("eLicense error: " & sError, MsgBoxStyle.OkOnly, AppName)
                End If
            End If
        End If
        If eleLicenseReturnDelay > 0 Then
            ' The loop runs from 0 to delay*60 inclusive, sleeping one second each time, so a
            ' delay of 2 waits 121 seconds and shows "0 of 120" up to "120 of 120". DoEvents keeps
            ' the form responsive while it waits.
            For delayCount As Integer = 0 To eleLicenseReturnDelay * 60
                System.Threading.Thread.Sleep(1000)
                FORMMDI.displayStatus("Delay shutdown for eLicense: " & delayCount & " of " & eleLicenseReturnDelay * 60 & " seconds")
                Application.DoEvents()
            Next
        End If
    End Sub


    ''' <summary>
    ''' The steps run in a fixed order: load the registration file, test the internet connection,
    ''' request the license with the registration string, then read the license status. True means
    ''' the request succeeded, and errmsg then holds the status enum's name, for example
    ''' "PROD_CONCURRENT", even when that status is not usable.
    ''' </summary>
    Friend Function elGetLicenseFromServer(ByRef errmsg As String) As Boolean
        If Not elLoadRegistrationInfo(errmsg) Then
            Return False
        End If
        Dim LicStat As Integer = 0
        ShaferError = oShafer.NSLTestInternetConnection()
        If ShaferError Then
            Dim st As Shafer.ErrorCodes
            st = ShaferError
            ' On a failed connection test, the numeric code is put in front of whatever text
            ' errmsg already holds.
            errmsg = "Error: " & ShaferError & " " & errmsg
            Return False
        Else
            If Not String.IsNullOrEmpty(elRegistraionString) Then
                ShaferError = oShafer.GetLicense(elLicenseCode, elRegistraionString)
            Else
                errmsg = "Missing Registration Information"
                Return False
            End If
            If ShaferError <> 0 Then
                Dim st As Shafer.ErrorCodes
                st = ShaferError
                Shafer.GetErrorMessage(st, errmsg)
                Return False
            Else
                ShaferError = oShafer.GetLicenseStatus(LicStat)
                If ShaferError <> 0 Then
                    Dim st As Shafer.ErrorCodes
                    st = ShaferError
                    Shafer.GetErrorMessage(st, errmsg)
                    Return False
                Else
                    errmsg = CType(LicStat, Shafer.LicenseStatus).ToString
                    Return True
                End If

            End If
        End If
    End Function

    ''' <summary>
    ''' Assigns value to target and returns the same value, so an assignment can be used inside an
    ''' expression.
    ''' </summary>
    Private Function elInlineAssignHelper(Of T)(ByRef target As T, ByVal value As T) As T
        target = value
        Return value
    End Function

    ''' <summary>
    ''' Builds the feature code from "S" plus the two-digit application number (application 3 gives
    ''' "S03") and wraps the license code in a minimal clientinfo XML. It checks the status before
    ''' and after GetLicense, ignoring both results. It then marks the library as initialized,
    ''' switches ProtectionMode to eLicense and starts feature "S01". Any exception is swallowed, so
    ''' the state may be left partly set.
    ''' </summary>
    Friend Sub elDemoActivate()
        Try
            Dim errmsg As String = ""
            Dim featureCode As String = ""
            elFeatureCode = "S" & Format(GetAppNumber(featureCode), "00")
            elLicenseCode = "DEMO_LICENSE_CODE_PLACEHOLDER"
            elRegistraionString = "<clientinfo><LicenseCode>" & elLicenseCode & "</LicenseCode></clientinfo>"
            Dim SS As Shafer.LicenseStatus
            elCheckLicenseStatus(SS, errmsg)
            Dim rc As Integer = oShafer.GetLicense(elLicenseCode, elRegistraionString)
            elCheckLicenseStatus(SS, errmsg)
            elDLLInitialized = True
            ProtectionMode = protectmodeEnum.protectmodeELicense
            elDemoFeatureStarted("S01")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Ends the demo transactions, returns the license and ends the session; the library codes are
    ''' stored in ShaferError but not checked.
    ''' </summary>
    Friend Sub elDemoDeactivate()
        elDemoFeatureEnded(elFeatureCode)
        ShaferError = oShafer.ReturnLicense(elLicenseCode)
        ShaferError = oShafer.ApplicationEndNSL()
    End Sub

    Public Sub elDemoFeatureStarted(ByVal sFeatureNum As String)
        Try
            ' A parent transaction is started only while elDemoTransactionIDParent is 0, so
            ' repeated calls do not open more parent transactions once the ID is set.
            Dim IsFirstFeature As Boolean = elDemoTransactionIDParent = 0
            If IsFirstFeature Then
                oShafer.FeatureStart(LicenseCodeComputerUser, sFeatureNum, elDemoTransactionIDParent)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub elDemoFeatureEnded(ByVal sFeatureNum As String)
        Try
            ' The current child transaction is ended before the parent transaction.
            oShafer.FeatureEnd(LicenseCodeComputerUser, elDemoTransactionIDCurrentDescription, elDemoTransactionIDCurrent)
            oShafer.FeatureEnd(LicenseCodeComputerUser, sFeatureNum, elDemoTransactionIDParent)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The main gate for using the license, returning False with errmsg set on any blocking
    ''' problem. It checks that the DLL file sits beside the executable, initializes the library
    ''' once, and accepts only PROD_AUTHORIZED (standalone) or PROD_CONCURRENT (network). It then
    ''' reports the application start, sets privacy and loads features. For standalone licenses it
    ''' also rejects virtual environments and remote sessions unless bypass flags allow them. Errors
    ''' from the application start and privacy calls are added to errmsg without failing the check.
    ''' </summary>
    Public Function elCheckLicenseStatus(ByRef LicenseStatus As Shafer.LicenseStatus, ByRef errmsg As String) As Boolean
        errmsg = ""
        Dim VersionMsg As String = ""
        ' Starts as PROD_UNDETERMINED, so a caller sees that value when the DLL is missing or
        ' initialization fails.
        LicenseStatus = Shafer.LicenseStatus.PROD_UNDETERMINED
        If Not System.IO.File.Exists(My.Application.Info.DirectoryPath & "\AFTeLicense.dll") Then
            errmsg = "Software License DLL Missing"
            Return False
        End If
        If Not elDLLInitialized Then
            elGetProxyInfo(errmsg)
            Dim bIPv6 As Boolean
            ShaferError = oShafer.init(CustomerID, ProductID, SecurityConstantX, SecurityConstantY, SecurityConstantZ, bIPv6)
            ' An already-initialized library is accepted, so calling this again after another
            ' initializer does not fail.
            If ShaferError <> 0 And ShaferError <> Shafer.ErrorCodes.NSAERROR_ALREADY_INITIALIZED Then
                Dim sError As String = ""
                Dim st As Shafer.ErrorCodes
                st = ShaferError
                Shafer.GetErrorMessage(st, sError)
                errmsg = sError
                Return False
            End If
            elDLLInitialized = True
        End If
        ShaferError = oShafer.GetLicenseStatus(LicenseStatus)
        If ShaferError Then
            Dim sError As String = ""
            Dim st As Shafer.ErrorCodes
            st = ShaferError
            Shafer.GetErrorMessage(st, sError)
            errmsg = sError
            Return False
        End If
        ' A tripped backtime counter is rejected, and errmsg is built from the current
        ' ShaferError.
        If LicenseStatus = Shafer.LicenseStatus.PROD_BTCOUNTER Then
            Dim sError As String = ""
            Dim st As Shafer.ErrorCodes
            st = ShaferError
            Shafer.GetErrorMessage(st, sError)
            errmsg = sError
            Return False
        End If
        Dim LocalAllowRunningMultipleInstances As Integer
        ' This is the only place elLicenseStandalone is set, and CheckoutFeature and elEnd depend
        ' on it.
        If LicenseStatus = Shafer.LicenseStatus.PROD_AUTHORIZED Or LicenseStatus = Shafer.LicenseStatus.PROD_CONCURRENT Then
            If LicenseStatus = Shafer.LicenseStatus.PROD_AUTHORIZED Then
                elLicenseStandalone = True
            Else
                elLicenseStandalone = False
            End If
            LocalAllowRunningMultipleInstances = 0
        Else
            errmsg = LicenseStatus.ToString
            Return False
        End If
        Dim pid As UInteger = 0
        ShaferError = Shafer.NSAAppStart(Nothing, Nothing, pid)

        Dim appAsm As Reflection.Assembly = My.Application.GetType().Assembly
        Dim cinfo As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InstalledUICulture
        ' Reports the user name, the installed UI culture, the assembly's major and minor version,
        ' "ENT", and either "Trial" or "Activated".
        ShaferError = oShafer.ApplicationStart(My.User.Name, cinfo.Name, appAsm.GetName().Version.Major.ToString, appAsm.GetName().Version.Minor.ToString, "ENT", If(LicenseStatus = Shafer.LicenseStatus.PROD_INTRIAL, "Trial", "Activated"))

        ' A failure here sets errmsg but does not make the function return False.
        If ShaferError <> 0 And ShaferError <> Shafer.ErrorCodes.NSAERROR_ALREADY_INITIALIZED Then
            Dim sError As String = ""
            Dim st As Shafer.ErrorCodes
            st = ShaferError
            Shafer.GetErrorMessage(st, sError)
            errmsg = sError
        End If

        oShafer.NSAGetComputerID(VersionMsg)

        ShaferError = Shafer.NSASetPrivacy(0)
        If ShaferError <> 0 Then
            Dim sError As String = ""
            Dim st As Shafer.ErrorCodes
            st = ShaferError
            Shafer.GetErrorMessage(st, sError)
            errmsg &= sError & vbCrLf
        End If
        ' The same Integer carries either a negative error code or the current privacy value,
        ' which is why it is compared with zero before being cast.
        ShaferError = Shafer.NSAGetPrivacy()
        If ShaferError < 0 Then
            Dim sError As String = ""
            Dim st As Shafer.ErrorCodes
            st = ShaferError
            Shafer.GetErrorMessage(st, sError)
            errmsg &= sError & vbCrLf
        ElseIf CType(ShaferError, Shafer.PrivacyValues) = Shafer.PrivacyValues.OFF Then
            ShaferError = oShafer.SetPrivacy(Shafer.PrivacyValues.OFF)
            If ShaferError <> 0 Then
                Dim sError As String = ""
                Dim st As Shafer.ErrorCodes
                st = ShaferError
                Shafer.GetErrorMessage(st, sError)
                errmsg &= sError & vbCrLf
            End If
        End If


        ' Privacy is set to OFF again unconditionally, and the result is not checked.
        ShaferError = oShafer.SetPrivacy(Shafer.PrivacyValues.OFF)
        Try
            ' A failure while loading features is the only exception that fails the check, with
            ' the exception message passed back.
            elInitializeFeatures()
        Catch ex As Exception
            errmsg = ex.Message
            Return False
        End Try
        Try
            If elLicenseStandalone Then
                ' A standalone license passes when no virtual environment was detected or either
                ' bypass flag is set; exceptions inside this check are ignored, so they do not
                ' block startup.
                If elVirtualString = "NONE DETECTED" Or elVirtualOK Or elVirtualCodeMatch Then
                Else
                    errmsg = "Standalone License not allowed in virtual environment: " & elVirtualString
                    Return False
                End If
            End If
        Catch ex As Exception

        End Try
        Try
            If elLicenseStandalone Then
                ' elSessionName comes from elLoadRegistrationInfo. Console and unknown sessions
                ' are allowed; any other session, such as a terminal server session, needs
                ' elRemoteOK.
                If elSessionName = "CONSOLE" Or elSessionName = "UNKNOWN" Then
                ElseIf elRemoteOK Then
                Else
                    errmsg = "Standalone eLicense not allowed for remote connections: " & elSessionName
                    Return False
                End If
            End If
        Catch ex As Exception

        End Try


        Return True
    End Function


    ''' <summary>
    ''' When no expiry date is returned, the date is stored as "Never". Otherwise the remaining
    ''' seconds become days with two decimals, so 129600 seconds gives "1.50". The loaders after
    ''' that always run in the same fixed order.
    ''' </summary>
    Public Sub elInitializeFeatures()
        Dim sVersionMsg As String = ""

        oShafer.GetSubscriptionExpiryDate(elExpirationDate)
        If IsNothing(elExpirationDate) Then
            elExpirationDate = "Never"
        Else
            Dim TimeRemainingInSeconds As Integer
            oShafer.GetSubscriptionExpirySecs(TimeRemainingInSeconds)
            elExpirationDays = Format(TimeRemainingInSeconds / (24 * 60 * 60), "0.00")
        End If

        Dim sUserName As String = ""
        Dim sComputerName As String = ""

        GetAFTFeatures()
        GetVirtualBypass()
        elGetFeatures()
        elGetVersions()
        SetOverrideDates()
    End Sub


    ''' <summary>
    ''' Builds display text for a license status. errMsg is changed only when a library call fails,
    ''' so otherwise it keeps the value it was passed. PROD_EXPIRED and PROD_PRODEXPIRED both read
    ''' "Not Activated", and unlisted values show the enum's name.
    ''' </summary>
    Public Function elGetLicenseStatus(ByVal LicenseStatus As Shafer.LicenseStatus, ByRef errMsg As String) As String
        Dim VersionMsg As String = ""
        VersionMsg = ""
        Select Case LicenseStatus
            Case Shafer.LicenseStatus.PROD_INTRIAL
                Dim iTrailSecs As Integer = 0
                Dim sExpDate As String = ""
                ShaferError = oShafer.GetTrialExpirySecs(iTrailSecs)
                If Not ShaferError = 0 Then
                    Dim st As Shafer.ErrorCodes
                    st = ShaferError
                    Shafer.GetErrorMessage(st, errMsg)
                End If
                oShafer.GetTrialExpiryDate(sExpDate)
                If Not ShaferError = 0 Then
                    Dim st As Shafer.ErrorCodes
                    st = ShaferError
                    Shafer.GetErrorMessage(st, errMsg)
                End If
                VersionMsg &= "IN TRIAL " & vbCrLf
                VersionMsg &= "Trial Expires in " & iTrailSecs.ToString & " secs " & vbCrLf
                VersionMsg &= "Trial Expires " & sExpDate.ToString & vbCrLf

            ' The license is labelled Network only for PROD_CONCURRENT; PROD_AUTHORIZED is
            ' labelled Standalone.
            Case Shafer.LicenseStatus.PROD_AUTHORIZED, Shafer.LicenseStatus.PROD_CONCURRENT
                Dim sModifier As String = "(Standalone)"
                If LicenseStatus = Shafer.LicenseStatus.PROD_CONCURRENT Then sModifier = "(Network)"
                Dim iExpirySecs As Integer = 0
                Dim sExpDate As String = ""
                ShaferError = oShafer.GetSubscriptionExpirySecs(iExpirySecs)
                ' A null expiry date is what marks a perpetual license; any other result,
                ' including success, leads to the subscription wording.
                If ShaferError = Shafer.ErrorCodes.NSAERROR_LICENSEXPIRYDATE_IS_NULL Then
                    If ShaferError <> 0 AndAlso ShaferError <> Shafer.ErrorCodes.NSAERROR_NOT_SUBSCRIPTION_LICENSE AndAlso ShaferError <> Shafer.ErrorCodes.NSAERROR_LICENSEXPIRYDATE_IS_NULL Then
                        Dim st As Shafer.ErrorCodes
                        st = ShaferError
                        Shafer.GetErrorMessage(st, errMsg)
                    End If
                    VersionMsg &= "Perpetual License " & sModifier
                Else
                    If ShaferError <> 0 Then
                        Dim st As Shafer.ErrorCodes
                        st = ShaferError
                        Shafer.GetErrorMessage(st, errMsg)
                    End If
                    oShafer.GetSubscriptionExpiryDate(sExpDate)
                    If ShaferError <> 0 AndAlso ShaferError <> Shafer.ErrorCodes.NSAERROR_NOT_SUBSCRIPTION_LICENSE Then
                        Dim sError As String = ""
                        Dim st As Shafer.ErrorCodes
                        st = ShaferError
                        Shafer.GetErrorMessage(st, errMsg)
                    End If
                    VersionMsg &= "Subscription License " & sModifier
                End If
            Case Shafer.LicenseStatus.PROD_BTCOUNTER
                VersionMsg = "Backtime Counter Tripped"
            Case Shafer.LicenseStatus.PROD_COMPUTERIDALREADYACTIVE
                VersionMsg = "ComputerID has already been activated"
            Case Shafer.LicenseStatus.PROD_DATE_SET_BACK_TOO_FAR
                VersionMsg = "Date set back too far"
            Case Shafer.LicenseStatus.PROD_EXPIRED
                VersionMsg = "Not Activated"
            Case Shafer.LicenseStatus.PROD_LICENSE_DOESNT_VERIFY
                VersionMsg = "License doesn't verify"
            Case Shafer.LicenseStatus.PROD_PRODINACTIVE
                VersionMsg = "Product is InActive"
            Case Shafer.LicenseStatus.PROD_RETURNED_LICENSE
                VersionMsg = "Returned license to server"
            Case Shafer.LicenseStatus.PROD_SUBSCRIPTION_EXPIRED
                VersionMsg = "Subscription Expired"
            Case Shafer.LicenseStatus.PROD_UNDETERMINED
                VersionMsg = "Undetermined"
            Case Shafer.LicenseStatus.PROD_PRODEXPIRED
                VersionMsg = "Not Activated"
            Case Else
                VersionMsg = LicenseStatus.ToString
        End Select

        Return VersionMsg
    End Function

    ''' <summary>
    ''' Matches exactly 32 hex digits, optionally wrapped in braces, so the hyphenated GUID form
    ''' does not match; Nothing returns False.
    ''' </summary>
    Friend Function IsGUID(ByVal expression As String) As Boolean
        If expression IsNot Nothing Then
            Dim guidRegEx As New System.Text.RegularExpressions.Regex("^(\{{0,1}([0-9a-fA-F]){32}\}{0,1})$")
            Return guidRegEx.IsMatch(expression)
        End If
        Return False
    End Function

    ''' <summary>
    ''' Clears elValidRegistrationFile first, so it is True only after a successful load. It records
    ''' the session type, then reads the registration file as the key. It substitutes the key for
    ''' "CCCCC" in the sXml template, parses the result, and copies each element under the first
    ''' document node into elRegistrationInfo as name and trimmed text. Success requires a
    ''' LicenseCode element, which becomes elLicenseCode. When IsKey rejects the key, it returns
    ''' False without setting errmsg.
    ''' </summary>
    Public Function elLoadRegistrationInfo(ByRef errmsg As Object) As Boolean
        elValidRegistrationFile = False
        If elRegFilePathExists() Then
            elRegistrationInfo.Clear()
            Dim xmlDoc As New Xml.XmlDocument
            Dim fileKey As String
            Try
                ' When the SessionName variable is absent, ToString on Nothing throws, and the
                ' session name falls back to UNKNOWN.
                elSessionName = System.Environment.GetEnvironmentVariable("SessionName").ToString.ToUpper.Trim
            Catch ex As Exception
                elSessionName = "UNKNOWN"
            End Try
            Try
                ' A terminal server session overrides the name from the environment, which makes
                ' the standalone remote-connection check reject it unless elRemoteOK is set.
                If System.Windows.Forms.SystemInformation.TerminalServerSession Then
                    elSessionName = "TERMINALSERVERSESSION"
                End If
            Catch ex As Exception
                elSessionName = "UNKNOWN"
            End Try
            fileKey = My.Computer.FileSystem.ReadAllText(elGlobalRegFile)
            ' Only text longer than 32 characters is cut, keeping its first 32 characters if they
            ' pass IsGUID and otherwise becoming empty; text of 32 characters or fewer is passed
            ' to IsKey unchanged.
            If fileKey.Length > 32 Then
                fileKey = fileKey.Substring(0, 32)
                If IsGUID(fileKey) Then
                Else
                    fileKey = ""
                End If
            End If

            Dim sb As New System.Text.StringBuilder(255)

            If IsKey(fileKey) Then
                elRegistraionString = sXml
                elRegistraionString = elRegistraionString.Replace("CCCCC", fileKey)

                xmlDoc.LoadXml(elRegistraionString)

                For Each inode As Xml.XmlNode In xmlDoc.ChildNodes(0).ChildNodes
                    elRegistrationInfo.Add(inode.Name.Trim, inode.InnerText.ToString.Trim)
                Next
                If elRegistrationInfo.ContainsKey("LicenseCode") Then
                    elLicenseCode = elRegistrationInfo.Item("LicenseCode")
                    elValidRegistrationFile = True
                    Return True
                Else
                    errmsg = "License Code not found in registration.txt: " & elGlobalRegFile
                    Return False
                End If

            Else
                Return False
            End If
        Else
            errmsg = "File Not Found: " & elGlobalRegFile
            Return False
        End If
    End Function


End Module
