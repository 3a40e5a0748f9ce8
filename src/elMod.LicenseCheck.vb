' Decides whether the running program may use one licensed feature, and builds a line-by-line
' diagnostic log in ReturnMessage as it goes. CheckELicense first loads and validates the software
' license once per session. When the stored status check fails, it activates the license from the
' server, and on success it sets the module flag elInitializedForAFT so that later calls skip
' straight to the feature step. The feature step checks out a feature key, compares that feature's
' version and override date, limits some products to one running instance on standalone licenses,
' and may show an expiry warning. FeatureStarted and FeatureEnded report the start and end of a
' checked-out feature's use to the licensing object through the feature's TXNID.
Imports System.Reflection

Partial Module elMod

#Region "LICENSE ..............................."
#Disable Warning BC40000

    ''' <summary>
    ''' Returns True only when the feature step succeeds. ReturnMessage receives the diagnostic log
    ''' and is reset at the start of each active check. CheckType 2 checks the feature in again
    ''' right away, and values below 2 also run the multiple-instance rule.
    ''' </summary>
    Friend Function CheckELicense(ByVal CheckType As Integer, ByVal FeatureNum As USBKey_Mod.aftHASPProdNumEnum, ByRef ReturnMessage As String, ByRef ErrorCode As String) As Boolean
        ' In passive mode, CheckELicensePassive does all the work, and none of the code below
        ' runs.
        If elIsPassive Then
            Return CheckELicensePassive(CheckType, FeatureNum, ReturnMessage, ErrorCode)
        End If

        Try
            Dim bOK As Boolean, sErr As String = ""

            ' Outside EXE mode, for demo builds and for the viewer, the call succeeds at once and
            ' ReturnMessage is left unchanged.
            If (Not EXE_Mode) Or DemoType > 0 Or ViewerVersion Then
                CheckELicense = True
                Exit Function
            End If

            ReturnMessage = ""
            ReturnMessage &= AppendMessage("Section Written: " & Now)
            ReturnMessage &= AppendMessage("===== eLicense SetModule =====")
            ReturnMessage &= AppendMessage("  App Version   = " & GetAppVersionString(0))
            ReturnMessage &= AppendMessage("  App Build     = " & AppVersion)
            ReturnMessage &= AppendMessage("  License #     = " & AppLicenseNum)
            ReturnMessage &= AppendMessage("  Computer Name = " & Environment.MachineName)
            ReturnMessage &= AppendMessage("  App Folder    = " & My.Application.Info.DirectoryPath)
            ReturnMessage &= AppendMessage("  FeatureNum    = " & FeatureNum)
            ReturnMessage &= AppendMessage("  Software License Initialized = " & elInitializedForAFT.ToString)

            ' License loading and activation happen only until one call succeeds. After that,
            ' elInitializedForAFT stays True and each later call goes directly to the feature
            ' step.
            If elInitializedForAFT = False Then
                ReturnMessage &= AppendMessage("  Checking Software License...")
                If elLoadRegistrationInfo(sErr) Then
                    ReturnMessage &= AppendMessage("  Loading Registration Info...OK")
                    ' Only part of the code is logged. For a 20-character code, the first 6 and
                    ' last 6 characters appear with *** between them, and codes of 12 characters
                    ' or fewer are shown as UNKNOWN.
                    If (elLicenseCode.Length > 12) Then
                        ReturnMessage &= AppendMessage("  Protection ID = " & elLicenseCode.Substring(0, 6) & "***" & elLicenseCode.Substring(elLicenseCode.Length - 6))
                    Else
                        ReturnMessage &= AppendMessage("  Protection ID = UNKNOWN")
                    End If
                    Try
                        Dim myLicenseStatus As Shafer.LicenseStatus
                        ' A good stored status marks the license initialized before any server
                        ' contact, so a later refresh failure still leaves a working license.
                        If elCheckLicenseStatus(myLicenseStatus, sErr) Then
                            ReturnMessage &= AppendMessage("  Checking Software License OK: " & myLicenseStatus.ToString)
                            bOK = True
                            elInitializedForAFT = True
                            ReturnMessage &= AppendMessage("  Software License Initialized = " & elInitializedForAFT.ToString)
                            '==========================
                            'NETWORK (Uses your internet connection)
                            'STANDALONE (Doesn't use your internet connection - only one computer on site)
                            ReturnMessage &= AppendMessage("  License type: " & If(elLicenseStandalone, "Standalone", "Network"))
                            ReturnMessage &= AppendMessage("  Expires: " & If(elExpirationDate = "Never", "Never", elExpirationDate))
                            ReturnMessage &= AppendMessage("  Expires: " & If(elExpirationDays = -1, "Never", elExpirationDays) & " days")
                            ReturnMessage &= AppendMessage(SetAFTFeatures())
                            ' A refresh from the server is tried for standalone licenses, and for
                            ' network licenses only while no feature is checked out. Either
                            ' refresh failure is logged and the existing license is kept, with bOK
                            ' already True.
                            If elLicenseStandalone Or
                        (elLicenseStandalone = False And IsAnyFeatueCheckedOut() = False) Then
                                If elGetLicenseFromServer(sErr) Then
                                    ReturnMessage &= AppendMessage("  Re-Activate License: " & sErr)
                                    If elCheckLicenseStatus(myLicenseStatus, sErr) Then
                                        ReturnMessage &= AppendMessage("  Re-Activate License OK: " & myLicenseStatus.ToString)
                                        ReturnMessage &= AppendMessage("  Software License Initialized: " & elInitializedForAFT.ToString)
                                        '==========================
                                        'NETWORK (Uses your internet connection)
                                        'STANDALONE (Doesn't use your internet connection - only one computer on site)
                                        ReturnMessage &= AppendMessage("  License type: " & If(elLicenseStandalone, "Standalone", "Network"))
                                        ReturnMessage &= AppendMessage("  Expires: " & If(elExpirationDays = -1, "Never", elExpirationDays & " Days"))
                                    Else
                                        ReturnMessage &= AppendMessage("  Re-Activate License error: " & sErr)
                                        ReturnMessage &= AppendMessage("  Using Existing License")
                                    End If
                                Else
                                    ReturnMessage &= AppendMessage("  Re-Activate License Error: " & sErr)
                                    ReturnMessage &= AppendMessage("  Using Existing License")
                                End If
                            End If

                        Else
                            ' The stored status was not valid, so activation from the server is
                            ' the only way to initialize the license on this call. If activation
                            ' fails, elInitializedForAFT stays False and the feature step below is
                            ' skipped.
                            ReturnMessage &= AppendMessage("  Trying to Activate License: " & sErr)
                            If elGetLicenseFromServer(sErr) Then
                                ReturnMessage &= AppendMessage("  Activate License: " & sErr)
                                If elCheckLicenseStatus(myLicenseStatus, sErr) Then
                                    ReturnMessage &= AppendMessage("  Checking Software License OK: " & myLicenseStatus.ToString)
                                    bOK = True
                                    elInitializedForAFT = True
                                    ReturnMessage &= AppendMessage("  Software License Initialized: " & elInitializedForAFT.ToString)
                                    '==========================
                                    'NETWORK (Uses your internet connection)
                                    'STANDALONE (Doesn't use your internet connection - only one computer on site)
                                    ReturnMessage &= AppendMessage("  License type: " & If(elLicenseStandalone, "Standalone", "Network"))
                                    ReturnMessage &= AppendMessage("  Expires: " & If(elExpirationDays = -1, "Never", elExpirationDays & " Days"))
                                    ReturnMessage &= AppendMessage(SetAFTFeatures())
                                Else
                                    ReturnMessage &= AppendMessage("  Checking Software License: " & sErr)
                                    bOK = False
                                End If
                            Else
                                ReturnMessage &= AppendMessage("  Activate License Error: " & sErr)
                                bOK = False
                            End If
                        End If

                        ReturnMessage &= AppendMessage("  RemoteOK: " & elRemoteOK)
                        ReturnMessage &= AppendMessage("  Virtual Machine: " & elVirtualString)
                        ReturnMessage &= AppendMessage("  Virtual Code Match: " & elVirtualCodeMatch)
                        ReturnMessage &= AppendMessage("  Virtual OK: " & elVirtualOK)
                        ReturnMessage &= AppendMessage("  Use Standalone Features: " & elLicenseStandalone)

                        ' A detected virtual machine is only reported through FeatureError, always
                        ' under the M-prefixed key; it does not change bOK here.
                        If elVirtualString = "NONE DETECTED" Then

                        Else
                            Dim myFeatureNum As String = "M" & CInt(FeatureNum).ToString.PadLeft(2, "0")
                            FeatureError(myFeatureNum, "VM=" & elVirtualString & " CodeMatch=" & elVirtualCodeMatch & " VirtualOK=" & elVirtualOK & " UseStandaloneFeatures=" & elLicenseStandalone)
                        End If

                    Catch ex As Exception
                        ReturnMessage &= AppendMessage("  Checking Software License Failed: " & ex.Message)
                        bOK = False
                        Exit Try
                    End Try
                Else
                    ReturnMessage &= AppendMessage("  " & sErr)
                    bOK = False
                End If

            End If

            'check that the user has a valid feature
            If elInitializedForAFT Then
                elLicenseActivated = True
                ReturnMessage &= AppendMessage("  Checking Software Feature")
                Try
                    ' The feature key is a prefix plus a two-digit number. For example, feature
                    ' number 3 gives "M03" on a network license and "S03" on a standalone one.
                    Dim myFeatureNum As String = "M" & CInt(FeatureNum).ToString.PadLeft(2, "0")
                    If elLicenseStandalone Then
                        myFeatureNum = "S" & CInt(FeatureNum).ToString.PadLeft(2, "0")
                    End If
                    If elFeatures.ContainsKey(myFeatureNum) Then
                        If CheckoutFeature(myFeatureNum, sErr) Then
                            ' With CheckType 2, the checkout only proves that the feature is
                            ' available and is released at once; the other types keep it and
                            ' record its start.
                            If CheckType = 2 Then
                                CheckinFeature(myFeatureNum, sErr)
                            Else
                                FeatureStarted(myFeatureNum)
                            End If
                            ' And binds tighter than Or here. The feature must pass both the
                            ' version test and the override-date test, unless its key is S10 or
                            ' M10, which skip both.
                            If (elFeatures(myFeatureNum).Version >= GetAppVersion("") And elFeatures(myFeatureNum).DateOverride >= Now) Or
                             myFeatureNum = "S10" Or myFeatureNum = "M10" Then
                                ReturnMessage &= AppendMessage("  Checking Software Feature OK")

                                If CheckType < 2 Then
                                    ReturnMessage &= AppendMessage("  Checking Standalone Multiple Instance")
                                    ' Only these six products are limited by the running-instance
                                    ' count.
                                    If FeatureNum = USBKey_Mod.aftHASPProdNumEnum.aftHASPProdNumArrow _
                                Or FeatureNum = USBKey_Mod.aftHASPProdNumEnum.aftHASPProdNumFathom _
                                Or FeatureNum = USBKey_Mod.aftHASPProdNumEnum.aftHASPProdNumImpulse _
                                Or FeatureNum = USBKey_Mod.aftHASPProdNumEnum.aftHASPProdNumXStream _
                                Or FeatureNum = USBKey_Mod.aftHASPProdNumEnum.aftHASPProdNumMercury _
                                Or FeatureNum = USBKey_Mod.aftHASPProdNumEnum.aftHASPProdNumTitan Then
                                        ' A count above 1 means another copy is running. A
                                        ' standalone license fails and sets elExitInCurrentState,
                                        ' while a network license lets it through.
                                        If IsPrevAppRunningCount() > 1 Then
                                            'if user is standalone, exit immediately
                                            If elLicenseStandalone Then
                                                ReturnMessage &= AppendMessage("  Another instance of " & AFTAppName & " is running. Only one can be run with an eLicense.")
                                                elExitInCurrentState = True
                                                bOK = False
                                            Else
                                                ReturnMessage &= AppendMessage("  Another instance of " & AFTAppName & " is running. Allowed for Network.")
                                                bOK = True
                                            End If
                                        Else
                                            ReturnMessage &= AppendMessage("  Checking Standalone Multiple Instance: OK")
                                            bOK = True
                                        End If
                                    Else
                                        bOK = True
                                    End If

                                Else
                                    bOK = True
                                End If
                                ' The license-wide day count takes precedence. For example, 12
                                ' days left gives a warning with 12, while -1 (never) fails the
                                ' first test and falls through to the feature's override date.
                                If CSng(elExpirationDays) > 0 And CSng(elExpirationDays) < 30 And Not elExpirationDateWarned Then
                                    ReturnMessage &= AppendMessage("  Expiration warning displayed")
                                    TimeWarning(FeatureNum, elExpirationDays)
                                ElseIf CSng(DateDiff(DateInterval.Day, Now, elFeatures(myFeatureNum).DateOverride)) >= 0 And CSng(DateDiff(DateInterval.Day, Now, elFeatures(myFeatureNum).DateOverride)) < 30 And Not elExpirationDateWarned Then
                                    ReturnMessage &= AppendMessage("  Expiration warning displayed")
                                    TimeWarning(FeatureNum, DateDiff(DateInterval.Day, Now, elFeatures(myFeatureNum).DateOverride))
                                End If

                            Else
                                ReturnMessage &= AppendMessage("  Checking Software Feature Failed: Wrong version number or expiry date override: " & vbNewLine &
                           "    App Version: " & GetAppVersion("") & " License Version: " & elFeatures(myFeatureNum).Version & vbNewLine &
                           "    Override Date: " & elFeatures(myFeatureNum).DateOverride.ToShortDateString)
                                bOK = False
                            End If
                        Else
                            ' A checkout failure is both logged, in proper case, and reported
                            ' through FeatureError with the raw text.
                            ReturnMessage &= AppendMessage("  Checkout Software Feature Failed: " & StrConv(sErr, VbStrConv.ProperCase))
                            FeatureError(myFeatureNum, sErr)
                            bOK = False
                        End If
                    Else
                        ReturnMessage &= AppendMessage("  Checking Software Feature Failed: Feature Not Available")
                        FeatureError(myFeatureNum, "Feature Not Available")
                        bOK = False
                    End If
                Catch ex As Exception
                    ReturnMessage &= AppendMessage(" Checking Software Feature Failed: " & ex.Message)
                    bOK = False
                End Try
            End If

            Return bOK

        Catch ex As Exception
            ReturnMessage &= AppendMessage(" Checking Software Feature Failed: " & ex.Message)
            Return False
        End Try
    End Function

#Enable Warning BC40000
    ''' <summary>
    ''' Records the start of use of a checked-out feature. The key must already be in elFeatures.
    ''' </summary>
    Public Sub FeatureStarted(ByVal sFeatureNum As String)
        Try
            ' The licensing object is called only when the feature's TXNID is 0, so repeat calls
            ' for a feature with a nonzero TXNID do not contact it. Any exception, including a
            ' missing key, is discarded.
            If elFeatures(sFeatureNum).TXNID = 0 Then
                oShafer.FeatureStart(LicenseCodeComputerUser, sFeatureNum, elFeatures(sFeatureNum).TXNID)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reports the end of use with the feature's current TXNID. Exceptions are discarded, so
    ''' callers never see a failure from this call.
    ''' </summary>
    Public Sub FeatureEnded(ByVal sFeatureNum As String)
        Try
            oShafer.FeatureEnd(LicenseCodeComputerUser, sFeatureNum, elFeatures(sFeatureNum).TXNID)
        Catch ex As Exception

        End Try

    End Sub

#End Region

End Module
