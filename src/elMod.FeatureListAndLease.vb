' Builds and checks the license feature tables for the licensing module. elGetFeatures fills
' elFeatures with every known feature and elFeaturesCurrent with those whose product-name
' substring matches the running application, keyed with an "S" prefix for standalone and an "M"
' prefix for network licenses. GetAFTFeatures parses the license's AFTFeatures field into flags
' and per-feature override dates, which SetOverrideDates then copies onto both tables, and
' elGetVersions fills each feature's version from the license. GetVirtualBypass decides whether
' running in a virtual machine is allowed, elCheckLeaseFeatures renews a network lease close to
' expiry, and CheckELicensePassive imports the license once and validates one feature by version,
' override date and instance count. Module fields carry state between these calls, so
' elLicenseStandalone must be settled before elGetFeatures chooses its key set.
Partial Module elMod

	''' <summary>
	''' Rebuilds both tables from scratch on every call, so any Version or DateOverride set earlier
	''' on their Feature objects is lost; elGetVersions and SetOverrideDates must run again
	''' afterwards. Only elFeatures is returned, and elFeaturesCurrent stays in its module field.
	''' </summary>
	Friend Function elGetFeatures() As Dictionary(Of String, Feature)
		elFeatures.Clear()
		elFeaturesCurrent.Clear()
		' elLicenseStandalone picks the key prefix: "S" keys for standalone and "M" keys
		' otherwise. Each branch adds the same features under its own prefix, with -1 as the last
		' argument for every entry.
		If elLicenseStandalone Then
            elFeatures.Add("S06", New Feature("AFT Arrow", "S06", "Arrow", -1))
            elFeatures.Add("S61", New Feature("Arrow GSC", "S61", "ArrowGSC", -1))
            elFeatures.Add("S65", New Feature("Arrow APS", "S65", "ArrowAPS", -1))
            elFeatures.Add("S66", New Feature("Arrow ANS", "S66", "ArrowANS", -1))
            elFeatures.Add("S62", New Feature("Arrow XTS", "S62", "ArrowXTS", -1))

            elFeatures.Add("S01", New Feature("AFT Fathom", "S01", "Fathom", -1))
            elFeatures.Add("S51", New Feature("Fathom GSC", "S51", "FathomGSC", -1))
            elFeatures.Add("S53", New Feature("Fathom SSL", "S53", "FathomSSL", -1))
            elFeatures.Add("S52", New Feature("Fathom XTS", "S52", "FathomXTS", -1))
            elFeatures.Add("S55", New Feature("Fathom APS", "S55", "FathomAPS", -1))
            elFeatures.Add("S56", New Feature("Fathom ANS", "S56", "FathomANS", -1))

            elFeatures.Add("S09", New Feature("AFT Impulse", "S09", "Impulse", -1))
            elFeatures.Add("S74", New Feature("Impulse PFA", "S74", "ImpulsePFA", -1))
            elFeatures.Add("S73", New Feature("Impulse SSL", "S73", "ImpulseSSL", -1))

			elFeatures.Add("S20", New Feature("AFT xStream", "S20", "xStream", -1))
			elFeatures.Add("S21", New Feature("AFT PulsePak", "S21", "ImpulseSSL", -1))
			elFeatures.Add("S40", New Feature("xStream PFA", "S40", "xStreamPFA", -1))

            elFeatures.Add("S10", New Feature("Chempak Data", "S10", "Chempak", -1))

            elFeatures.Add("S08", New Feature("AFT Steam Calc", "S08", "SteamCalc", -1))

            elFeatures.Add("S12", New Feature("AFT Chempak Viewer", "S12", "ChempakViewer", -1))
            elFeatures.Add("S02", New Feature("AFT Fathom Student", "S02", "FathomStudent", -1))

        Else
			elFeatures.Add("M06", New Feature("AFT Arrow", "M06", "Arrow", -1))
            elFeatures.Add("M61", New Feature("Arrow GSC", "M61", "ArrowGSC", -1))
            elFeatures.Add("M65", New Feature("Arrow APS", "M65", "ArrowAPS", -1))
            elFeatures.Add("M66", New Feature("Arrow ANS", "M66", "ArrowANS", -1))
            elFeatures.Add("M62", New Feature("Arrow XTS", "M62", "ArrowXTS", -1))

            elFeatures.Add("M01", New Feature("AFT Fathom", "M01", "Fathom", -1))
            elFeatures.Add("M51", New Feature("Fathom GSC", "M51", "FathomGSC", -1))
            elFeatures.Add("M53", New Feature("Fathom SSL", "M53", "FathomSSL", -1))
            elFeatures.Add("M52", New Feature("Fathom XTS", "M52", "FathomXTS", -1))
            elFeatures.Add("M55", New Feature("Fathom APS", "M55", "FathomAPS", -1))
            elFeatures.Add("M56", New Feature("Fathom ANS", "M56", "FathomANS", -1))

            elFeatures.Add("M09", New Feature("AFT Impulse", "M09", "Impulse", -1))
            elFeatures.Add("M74", New Feature("Impulse PFA", "M74", "ImpulsePFA", -1))
            elFeatures.Add("M73", New Feature("Impulse SSL", "M73", "ImpulseSSL", -1))

            elFeatures.Add("M20", New Feature("AFT xStream", "M20", "xStream", -1))
            elFeatures.Add("M21", New Feature("AFT PulsePak", "M21", "ImpulseSSL", -1))
            elFeatures.Add("M40", New Feature("xStream PFA", "M40", "xStreamPFA", -1))

            elFeatures.Add("M10", New Feature("Chempak Data", "M10", "Chempak", -1))

            elFeatures.Add("M08", New Feature("AFT Steam Calc", "M08", "SteamCalc", -1))

            elFeatures.Add("M12", New Feature("AFT Chempak Viewer", "M12", "ChempakViewer", -1))
            elFeatures.Add("M02", New Feature("AFT Fathom Student", "M02", "FathomStudent", -1))

		End If

        'Check product name and add feature to eLicense Features listed
        If elLicenseStandalone Then
            ' Each block adds a product's features when the upper-cased product name contains that
            ' product's substring. A name containing "ELICENSE" matches every block.
            ' Dictionary.Add throws on a duplicate key, but each key appears in only one block
            ' here.
            If My.Application.Info.ProductName.ToUpper.Contains("ARROW") Or My.Application.Info.ProductName.ToUpper.Contains("ELICENSE") Then
                elFeaturesCurrent.Add("S06", New Feature("AFT Arrow", "S06", "Arrow", -1))
                elFeaturesCurrent.Add("S61", New Feature("Arrow GSC", "S61", "ArrowGSC", -1))
                elFeaturesCurrent.Add("S65", New Feature("Arrow APS", "S65", "ArrowAPS", -1))
                elFeaturesCurrent.Add("S66", New Feature("Arrow ANS", "S66", "ArrowANS", -1))
                elFeaturesCurrent.Add("S62", New Feature("Arrow XTS", "S62", "ArrowXTS", -1))
            End If

            If My.Application.Info.ProductName.ToUpper.Contains("FATHOM") Or My.Application.Info.ProductName.ToUpper.Contains("ELICENSE") Then
                ' When the name contains "STUDENT", the student key replaces the full one, so the
                ' two never coexist. For example, a matching student name gets S02 plus the five
                ' add-ons but not S01.
                If My.Application.Info.ProductName.ToUpper.Contains("STUDENT") Then
                    elFeaturesCurrent.Add("S02", New Feature("AFT Fathom Student", "S02", "FathomStudent", -1))
                Else
                    elFeaturesCurrent.Add("S01", New Feature("AFT Fathom", "S01", "Fathom", -1))
                End If
                elFeaturesCurrent.Add("S51", New Feature("Fathom GSC", "S51", "FathomGSC", -1))
                elFeaturesCurrent.Add("S53", New Feature("Fathom SSL", "S53", "FathomSSL", -1))
                elFeaturesCurrent.Add("S52", New Feature("Fathom XTS", "S52", "FathomXTS", -1))
                elFeaturesCurrent.Add("S55", New Feature("Fathom APS", "S55", "FathomAPS", -1))
                elFeaturesCurrent.Add("S56", New Feature("Fathom ANS", "S56", "FathomANS", -1))
            End If

            If My.Application.Info.ProductName.ToUpper.Contains("IMPULSE") Or My.Application.Info.ProductName.ToUpper.Contains("ELICENSE") Then
                elFeaturesCurrent.Add("S09", New Feature("AFT Impulse", "S09", "Impulse", -1))
                elFeaturesCurrent.Add("S74", New Feature("Impulse PFA", "S74", "ImpulsePFA", -1))
                elFeaturesCurrent.Add("S73", New Feature("Impulse SSL", "S73", "ImpulseSSL", -1))
            End If

            If My.Application.Info.ProductName.ToUpper.Contains("PULSEPAK") Or My.Application.Info.ProductName.ToUpper.Contains("ELICENSE") Then
                elFeaturesCurrent.Add("S21", New Feature("AFT PulsePak", "S21", "PulsePak", -1))
            End If

            If My.Application.Info.ProductName.ToUpper.Contains("XSTREAM") Or My.Application.Info.ProductName.ToUpper.Contains("ELICENSE") Then
                elFeaturesCurrent.Add("S20", New Feature("AFT xStream", "S20", "xStream", -1))
                elFeaturesCurrent.Add("S40", New Feature("xStream PFA", "S40", "xStreamPFA", -1))
            End If

            If My.Application.Info.ProductName.ToUpper.Contains("STEAM") Or My.Application.Info.ProductName.ToUpper.Contains("ELICENSE") Then
                elFeaturesCurrent.Add("S08", New Feature("AFT Steam Calc", "S08", "SteamCalc", -1))
            End If

            If My.Application.Info.ProductName.ToUpper.Contains("VIEWER") Or My.Application.Info.ProductName.ToUpper.Contains("ELICENSE") Then
                elFeaturesCurrent.Add("S12", New Feature("AFT Chempak Viewer", "S12", "ChempakViewer", -1))
            End If

            ' This entry is added unconditionally, so elFeaturesCurrent is never empty after this
            ' call, even when the product name matches none of the substrings.
            elFeaturesCurrent.Add("S10", New Feature("Chempak Data", "S10", "Chempak", -1))

        Else
            ' This is the same selection as the standalone branch, mirrored with "M" keys.
            If My.Application.Info.ProductName.ToUpper.Contains("ARROW") Or My.Application.Info.ProductName.ToUpper.Contains("ELICENSE") Then
                elFeaturesCurrent.Add("M06", New Feature("AFT Arrow", "M06", "Arrow", -1))
                elFeaturesCurrent.Add("M61", New Feature("Arrow GSC", "M61", "ArrowGSC", -1))
                elFeaturesCurrent.Add("M65", New Feature("Arrow APS", "M65", "ArrowAPS", -1))
                elFeaturesCurrent.Add("M66", New Feature("Arrow ANS", "M66", "ArrowANS", -1))
                elFeaturesCurrent.Add("M62", New Feature("Arrow XTS", "M62", "ArrowXTS", -1))
            End If

            If My.Application.Info.ProductName.ToUpper.Contains("FATHOM") Or My.Application.Info.ProductName.ToUpper.Contains("ELICENSE") Then
                If My.Application.Info.ProductName.ToUpper.Contains("STUDENT") Then
                    elFeaturesCurrent.Add("M02", New Feature("AFT Fathom Student", "M02", "FathomStudent", -1))
                Else
                    elFeaturesCurrent.Add("M01", New Feature("AFT Fathom", "M01", "Fathom", -1))
                End If
                elFeaturesCurrent.Add("M51", New Feature("Fathom GSC", "M51", "FathomGSC", -1))
                elFeaturesCurrent.Add("M53", New Feature("Fathom SSL", "M53", "FathomSSL", -1))
                elFeaturesCurrent.Add("M52", New Feature("Fathom XTS", "M52", "FathomXTS", -1))
                elFeaturesCurrent.Add("M55", New Feature("Fathom APS", "M55", "FathomAPS", -1))
                elFeaturesCurrent.Add("M56", New Feature("Fathom ANS", "M56", "FathomANS", -1))
            End If

            If My.Application.Info.ProductName.ToUpper.Contains("IMPULSE") Or My.Application.Info.ProductName.ToUpper.Contains("ELICENSE") Then
                elFeaturesCurrent.Add("M09", New Feature("AFT Impulse", "M09", "Impulse", -1))
                elFeaturesCurrent.Add("M74", New Feature("Impulse PFA", "M74", "ImpulsePFA", -1))
                elFeaturesCurrent.Add("M73", New Feature("Impulse SSL", "M73", "ImpulseSSL", -1))
            End If

            If My.Application.Info.ProductName.ToUpper.Contains("PULSEPAK") Or My.Application.Info.ProductName.ToUpper.Contains("ELICENSE") Then
                elFeaturesCurrent.Add("M21", New Feature("AFT PulsePak", "M21", "PulsePak", -1))
            End If

            If My.Application.Info.ProductName.ToUpper.Contains("XSTREAM") Or My.Application.Info.ProductName.ToUpper.Contains("ELICENSE") Then
                elFeaturesCurrent.Add("M20", New Feature("AFT xStream", "M20", "xStream", -1))
                elFeaturesCurrent.Add("M40", New Feature("xStream PFA", "M40", "xStreamPFA", -1))
            End If

            If My.Application.Info.ProductName.ToUpper.Contains("STEAM") Or My.Application.Info.ProductName.ToUpper.Contains("ELICENSE") Then
                elFeaturesCurrent.Add("M08", New Feature("AFT Steam Calc", "M08", "SteamCalc", -1))
            End If

            If My.Application.Info.ProductName.ToUpper.Contains("VIEWER") Or My.Application.Info.ProductName.ToUpper.Contains("ELICENSE") Then
                elFeaturesCurrent.Add("M12", New Feature("AFT Chempak Viewer", "M12", "ChempakViewer", -1))
            End If

            elFeaturesCurrent.Add("M10", New Feature("Chempak Data", "M10", "Chempak", -1))

        End If

        Return elFeatures
	End Function


	Public Sub elGetVersions()
		Dim sVersion As String = ""
		' For each feature, reads the license field named by its AAVersion. Val turns the text
		' into a number and gives 0 for empty or non-numeric text.
		For Each code In elFeatures.Keys
			ShaferError = oShafer.GetAAFieldValue(elFeatures(code).AAVersion, sVersion)
			' A zero result triggers a second lookup with "xS" replaced by "XS", so "xStreamPFA"
			' becomes "XStreamPFA". If that lookup also yields 0, Version is stored as 0.
			If Val(sVersion) = 0 Then
				ShaferError = oShafer.GetAAFieldValue(elFeatures(code).AAVersion.Replace("xS", "XS"), sVersion)
			End If
			elFeatures(code).Version = Val(sVersion)
		Next

	End Sub
	Public Sub SetOverrideDates()
        'Override dates for eLicenseSingle
        For Each sFeature In elFeatures.Keys
            If elOverrideDates.ContainsKey(elFeatures(sFeature).AAVersion) Then
                elFeatures(sFeature).DateOverride = elOverrideDates(elFeatures(sFeature).AAVersion)
            End If
        Next

        'Override dates for eLicenseSingle
        For Each sFeature In elFeaturesCurrent.Keys
            If elOverrideDates.ContainsKey(elFeaturesCurrent(sFeature).AAVersion) Then
                elFeaturesCurrent(sFeature).DateOverride = elOverrideDates(elFeaturesCurrent(sFeature).AAVersion)
            End If
        Next
    End Sub

	''' <summary>
	''' Resets elVirtualOK, elRemoteOK, AFTFeatures and elOverrideDates before parsing. Returns the
	''' raw field text, "(none)" when the field is Nothing, or the exception message if parsing
	''' throws.
	''' </summary>
	Public Function GetAFTFeatures() As String
		Dim S As String = ""

		' Defaults for AFTFeatures
		elVirtualOK = False
		elRemoteOK = False
		AFTFeatures = New List(Of String)
        elOverrideDates.Clear()

		Try
			' Collect Extra features from aad file
			ShaferError = oShafer.GetAAFieldValue("AFTFeatures", S)
			If S Is Nothing Then
				S = "(none)"
			Else
				' Entries are separated by ";". Empty entries, such as one after a trailing ";",
				' fall through every branch below without effect.
				AFTFeatures.AddRange(S.Split(";"))
			End If

            ' Loop through features to check if there is an override
            For Each sFeature In AFTFeatures
                ' An entry of the form "name#date" records an override date for name. The first
                ' entry for a name wins and later duplicates are ignored. Text that IsDate rejects
                ' adds nothing, and anything after a second "#" is ignored.
                If sFeature.Contains("#") Then
                    Dim sFeatureValues() As String = sFeature.Split("#")
                    ' Exceptions from the date conversion are swallowed here, so one malformed
                    ' entry does not stop the rest of the list from being parsed.
                    Try
                        If Not elOverrideDates.ContainsKey(sFeatureValues(0)) Then
                            If IsDate(sFeatureValues(1)) Then
                                elOverrideDates.Add(sFeatureValues(0), CDate(sFeatureValues(1)))
                            End If
                        End If

                    Catch ex As Exception

                    End Try
                ElseIf sFeature.ToUpper.Trim = "VIRTUALOK" Then
                    ' VIRTUALOK also forces standalone mode. That changes the key prefix
                    ' elGetFeatures uses and makes elCheckLeaseFeatures skip lease renewal.
                    elVirtualOK = True
                    elLicenseStandalone = True
                ElseIf sFeature.ToUpper.Trim = "REMOTEOK" Then
                    elRemoteOK = True
                ElseIf sFeature.ToUpper.Trim = "HISTORYUSERNAME" Then
                    elCheckoutHistoryIncludeUserName = True
                ElseIf sFeature.ToUpper.Trim = "NOTELEMETRY" Then
                    elCheckoutCollectTelemetry = False
                ElseIf sFeature.ToUpper.StartsWith("ELICENSERETURNDELAY") Then
                    ' This is matched on prefix without trimming. The delay defaults to 5 and is
                    ' replaced only by a numeric value after "=". For example,
                    ' "ELICENSERETURNDELAY=12" gives 12, while "ELICENSERETURNDELAY=x" keeps 5.
                    eleLicenseReturnDelay = 5
                    Dim parts() As String = sFeature.Split("=")
                    If parts.Count > 1 Then
                        If IsNumeric(parts(1)) Then
                            eleLicenseReturnDelay = Val(parts(1))
                        End If
                    End If
                End If


            Next

        Catch ex As Exception
			Return ex.Message
		End Try

		Return S
	End Function


	''' <summary>
	''' Returns True when virtual-machine use is allowed. That happens either when elVirtualOK is
	''' already set on entry, or when the detected VM string appears in the license's VirtualBypass
	''' list. elVirtualCode, elVirtualCodeMatch and elVirtualString are reset first so they describe
	''' only this call.
	''' </summary>
	Friend Function GetVirtualBypass() As Boolean

		elVirtualCode = ""
		elVirtualCodeMatch = False
		elVirtualString = ""
		Dim vm As UInteger = 0
		Dim VMCode As String = ""

		Try
			oShafer.NSLGetVMInfo(vm, VMCode)
			elVirtualString = VMCode
			' A missing result, or the value "Physical", is normalized to "NONE DETECTED" before
			' matching.
			If elVirtualString Is Nothing Then elVirtualString = "NONE DETECTED"
			If elVirtualString = "Physical" Then elVirtualString = "NONE DETECTED"

		Catch ex As Exception
			' If the VM query throws, the function returns False with elVirtualCode still empty
			' rather than "No Code".
			Return False
		End Try


		Dim Codes = New List(Of String)
		Dim sCodes As String = ""
		' "No Code" stays in place on every later path except when elVirtualOK was already set on
		' entry, in which case it is cleared before returning True.
		elVirtualCode = "No Code"

		Try
			If elVirtualOK Then
				elVirtualCode = ""
				Return True
			End If

			ShaferError = oShafer.GetAAFieldValue("VirtualBypass", sCodes)
			If sCodes Is Nothing Then
				Return False
			Else
				Codes.AddRange(sCodes.Split(";"))
			End If

			For Each sCode In Codes
				' The list entry is trimmed and upper-cased, but the detected string is only
				' upper-cased, so the comparison ignores case. A match sets elVirtualOK and
				' standalone mode, so later calls return True at the elVirtualOK check without
				' reading the list.
				If sCode.ToUpper.Trim = elVirtualString.ToUpper.ToString Then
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

	''' <summary>
	''' Checks the number of days left in the software lease expiry
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Friend Function elCheckLease() As Integer

		' Get the Lease expiry seconds
		Dim nSecondsLease As Integer = 0
		' The value is in seconds, and elCheckLeaseFeatures compares it against a 30-second
		' threshold.
		oShafer.GetLeaseExpirySecs(nSecondsLease)
		Return nSecondsLease

	End Function

	''' <summary>
	''' True means the caller may continue. Only a failed lease renewal returns False, with the text
	''' from Shafer.GetErrorMessage placed in featureError.
	''' </summary>
	Public Function elCheckLeaseFeatures(ByRef featureError As String) As Boolean
		' Check if something is running
		If FORMSolutionProgress Is Nothing Then
			Debugger.Break()
		Else
			' While FORMSolutionProgress is visible, the function returns True immediately, so no
			' lease renewal is attempted during that time.
			If FORMSolutionProgress.Visible Then Return True
		End If

		Dim sLicenseFeaturesCurrent As String = ""
		Dim sLicenseFeaturesLease As String = ""

		If elLicenseStandalone Then
			'Aint got no lease for stand alone
			Return True
		Else
			' Running as concurrent then
			' Check time left on licence and update the lease if it is running out
			Dim nSecondsLease As Integer = elCheckLease()
			' Renews through GetLicense once fewer than 30 seconds remain: 29 renews, 30 does not,
			' and a negative count also renews.
			If nSecondsLease < 30 Then
				' Go get lease
				ShaferError = oShafer.GetLicense(elLicenseCode, elRegistraionString)
				If ShaferError <> 0 Then
					Dim nError As Shafer.ErrorCodes = CType(ShaferError, Shafer.ErrorCodes)
					Shafer.GetErrorMessage(nError, featureError)
					Return False
				Else
					Return True
				End If

			Else
				Return True
			End If


		End If

	End Function

	''' <summary>
	''' Builds a display line from AFTFeatures, upper-casing each entry through ToUpperAFT and
	''' skipping entries that become "B-C".
	''' </summary>
	Public Function SetAFTFeatures() As String
		Dim str As String = "  AFT Features: "
		Try
			For Each feature In AFTFeatures
				Select Case ToUpperAFT(feature)
					Case "B-C"
					Case Else
						str &= ToUpperAFT(feature) & ", "
				End Select

			Next

			' Drops the last two characters, which are the trailing ", " after the final entry.
			' With an empty AFTFeatures list, ": " is dropped instead, leaving "  AFT Features".
			If str.Trim <> "" And str.Length >= 2 Then
				str = str.Substring(0, str.Length - 2)
			End If
		Catch ex As Exception
			str &= ex.Message
		End Try

		Return str
	End Function

	''' <summary>
	''' Writes a log of each step into ReturnMessage and returns whether FeatureNum may run. The
	''' license is imported only while elInitializedForAFT is False; once it is set, later calls go
	''' straight to the feature check.
	''' </summary>
	Friend Function CheckELicensePassive(ByVal CheckType As Integer, ByVal FeatureNum As USBKey_Mod.aftHASPProdNumEnum,
	ByRef ReturnMessage As String, ByRef ErrorCode As String) As Boolean
		Try
			Dim success As Boolean
			Dim sError As String = ""
			ReturnMessage = ""
			ReturnMessage = ReturnMessage & AppendMessage("Section Written: " & Now)
			ReturnMessage = ReturnMessage & AppendMessage("===== eLicense SetModule =====")
			ReturnMessage = ReturnMessage & AppendMessage("  App Version = " & Version.GetAppVersionString(0))
			ReturnMessage = ReturnMessage & AppendMessage("  App Build   = " & AppVersion)
			ReturnMessage = ReturnMessage & AppendMessage("  License #   = " & AppLicenseNum)
			ReturnMessage = ReturnMessage & AppendMessage("  App Folder  = " & My.Application.Info.DirectoryPath)
			ReturnMessage = ReturnMessage & AppendMessage("  FeatureNum  = " & CInt(FeatureNum))

			'Load license
			If Not elInitializedForAFT Then
				Dim sLicenseImport As New List(Of String)
				If PassiveLicenseImport(sLicenseImport) Then
					For Each sLicense In sLicenseImport
						ReturnMessage &= AppendMessage("  " & sLicense)
					Next
					' Setting elInitializedForAFT here is what lets the feature check below run.
					' If the import fails, the check is skipped and the function returns False.
					elInitializedForAFT = True
					ReturnMessage = ReturnMessage & AppendMessage("  Software License Initialized: " & elInitializedForAFT.ToString)
					ReturnMessage = ReturnMessage & AppendMessage("  License type: " & If(elLicenseStandalone, "Standalone", "Network"))
					success = True

				Else
					For Each sLicense In sLicenseImport
						ReturnMessage &= AppendMessage("  " & sLicense)
					Next
					ReturnMessage = ReturnMessage & AppendMessage("  Activate License Error: " & sError)
					success = False
				End If
            End If

            If elInitializedForAFT Then
                elLicenseActivated = True
                Try
                    ' The key is "S" plus the number padded to two digits, so 6 gives "S06" and 12
                    ' gives "S12". It is looked up in elFeatures, which holds "S" keys only when
                    ' elGetFeatures ran in standalone mode.
                    Dim featureNumStringPlus0 As String = "S" & CInt(FeatureNum).ToString.PadLeft(2, "0")

                    If elFeatures.ContainsKey(featureNumStringPlus0) Then
                        ' And binds tighter than Or, so the test is (license version at least the
                        ' app version and override date not yet passed) or key equals "S10". "S10"
                        ' therefore passes regardless of version or date.
                        If elFeatures(featureNumStringPlus0).Version >= GetAppVersion("") And elFeatures(featureNumStringPlus0).DateOverride >= Now() Or featureNumStringPlus0 = "S10" Then
                            ReturnMessage &= AppendMessage("  Checking Software Feature OK")

                            ' Check if this is the first instance of the feature running
                            If CheckType < CConstants.elCheckType.Multi Then
                                ReturnMessage &= AppendMessage("  Checking Standalone Multiple Instance")
                                If FeatureNum = USBKey_Mod.aftHASPProdNumEnum.aftHASPProdNumArrow Or
                                    FeatureNum = USBKey_Mod.aftHASPProdNumEnum.aftHASPProdNumFathom Or
                                    FeatureNum = USBKey_Mod.aftHASPProdNumEnum.aftHASPProdNumImpulse Or
                                    FeatureNum = USBKey_Mod.aftHASPProdNumEnum.aftHASPProdNumXStream Or
                                    FeatureNum = USBKey_Mod.aftHASPProdNumEnum.aftHASPProdNumMercury Or
                                    FeatureNum = USBKey_Mod.aftHASPProdNumEnum.aftHASPProdNumTitan Then

                                    ' A running count above 1 is treated as another instance, and
                                    ' elExitInCurrentState is set alongside the False result.
                                    If IsPrevAppRunningCount() > 1 Then
                                        ReturnMessage &= AppendMessage("  Another instance of " & AFTAppName & " is running. Only one can be run with an eLicense.")
                                        elExitInCurrentState = True
                                        success = False
                                    Else
                                        ReturnMessage &= AppendMessage("  Checking Standalone Multiple Instance: OK")
                                        success = True
                                    End If
                                Else
                                    success = True
                                End If
                            Else
                                success = True
                            End If

                            ' Set Expiry Date
                            If CSng(elExpirationDays) > 0 And CSng(elExpirationDays) < 30 And Not elExpirationDateWarned Then
                                ReturnMessage &= AppendMessage("  Expiration warning displayed")
                                TimeWarning(FeatureNum, CInt(elExpirationDays))
                            ElseIf DateDiff(DateInterval.Day, Now, elFeatures(featureNumStringPlus0).DateOverride) >= 0 And
                                DateDiff(DateInterval.Day, Now, elFeatures(featureNumStringPlus0).DateOverride) < 30 And
                                Not elExpirationDateWarned Then
                                ReturnMessage &= AppendMessage("  Expiration warning displayed")
                                TimeWarning(FeatureNum, CInt(DateDiff(DateInterval.Day, Now, elFeatures(featureNumStringPlus0).DateOverride)))
                            End If
                        Else
                            ' The message reports both versions and the override date, so the log
                            ' shows which part of the test failed.
                            ReturnMessage &= AppendMessage("  Checking Software Feature Failed: Wrong version number or expiry date override: " & vbCrLf &
                            "    App Version: " & GetAppVersion("") &
                            " License Version: " & elFeatures(featureNumStringPlus0).Version &
                            vbCrLf & "    Override Date: " & elFeatures(featureNumStringPlus0).DateOverride.ToShortDateString)
                            success = False
                        End If
                    Else
                        ReturnMessage &= AppendMessage("  Checking Software Feature Failed: Feature Not Available")
                        success = False
                    End If

                Catch ex As Exception
                    ' Failures inside the feature check are logged and turned into False here, so
                    ' they never reach the outer handler.
                    ReturnMessage &= AppendMessage(" Checking Software Feature Failed: " & ex.Message)
                    success = False
                End Try
            End If

            Return success

        Catch ex As Exception
            ' This catches failures while building the header or importing the license, and
            ' appends the message to whatever log was already written.
            ReturnMessage &= AppendMessage(" Checking Software Feature Failed: " & ex.Message)
            Return False
        End Try

	End Function

End Module
