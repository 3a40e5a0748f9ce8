' Snapshots module enabled flags, access modes and token states from GlobalDeclarations and
' FORMMDI when an instance is created, and lets analysis setup copy, compare, describe and write
' them back as one data section. CopyMeFrom copies all fifteen fields, while IsEquivalentTo and
' GetMyDifferencesListRelativeTo look only at the enabled flag and mode of GSC, XTS and ANS.
' TransferDataToExternalObjects writes the GSC, XTS and ANS values back to the globals and, for
' network sizing, also resets cost reporting. Status always reports OptionalDefault, so this group
' never makes the setup undefined.
Namespace AnalysisSetup
Friend Class ModulesData : Inherits DataSection
	''' <summary>
	''' Field initializers read the global state at construction, so a new instance mirrors the
	''' current settings. These are value-type fields, so later global changes do not reach it.
	''' </summary>
	Friend [GSC_ON] As Boolean = GlobalDeclarations.GSCEnabled
	Friend [XTS_ON] As Boolean = GlobalDeclarations.XTSEnabled
	Friend [SSL_ON] As Boolean = GlobalDeclarations.SSLEnabled
	Friend [ANS_ON] As Boolean = GlobalDeclarations.ANSEnabled
	Friend [PFA_ON] As Boolean = GlobalDeclarations.PFAEnabled
	Friend [GSCMode] As gscAccessEnum = FORMMDI.gscAccess
	Friend [XTSMode] As analysisTypeEnum = FORMMDI.AnalysisType
	Friend [SSLMode] As slurrymodulesAccessEnum = FORMMDI.SlurryModulesAccess
	Friend [ANSMode] As aps_ans_sizingmodeEnum = FORMMDI.APS_ANS_SizingMode
	Friend [PFAMode] As pfaAccessEnum = FORMMDI.pfaAccess
	Friend [GSCToken] As copyproStateEnum = GlobalDeclarations.GSCTotkenState
	Friend [XTSToken] As copyproStateEnum = GlobalDeclarations.XTSTotkenState
	Friend [SSLToken] As copyproStateEnum = GlobalDeclarations.SSLTotkenState
	Friend [ANSToken] As copyproStateEnum = GlobalDeclarations.ANSTotkenState
	Friend [PFAToken] As copyproStateEnum = GlobalDeclarations.PFATotkenState

	Friend Overrides Sub CopyMeFrom(ModulesDataIn As DataSection, Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP)
		' TryCast yields Nothing for any other DataSection type, in which case nothing is copied
		' and no error is raised. SubSection is ignored because the whole group is copied.
		Dim CastModulesDataIn As ModulesData = TryCast(ModulesDataIn, ModulesData)
		If Not CastModulesDataIn Is Nothing Then
			With CastModulesDataIn
				Me.GSC_ON = .GSC_ON
				Me.XTS_ON = .XTS_ON
				Me.SSL_ON = .SSL_ON
				Me.ANS_ON = .ANS_ON
				Me.PFA_ON = .PFA_ON
				Me.GSCMode = .GSCMode
				Me.XTSMode = .XTSMode
				Me.SSLMode = .SSLMode
				Me.ANSMode = .ANSMode
				Me.PFAMode = .PFAMode
				Me.GSCToken = .GSCToken
				Me.XTSToken = .XTSToken
				Me.SSLToken = .SSLToken
				Me.ANSToken = .ANSToken
				Me.PFAToken = .PFAToken
			End With
		End If
	End Sub
	Friend Overrides Function IsEquivalentTo(ModulesDataIn As DataSection, Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As Boolean
		Dim CastModulesDataIn As ModulesData = TryCast(ModulesDataIn, ModulesData)
		' A non-ModulesData argument counts as not equivalent. SSL and PFA flags, modes and all
		' token states are not compared, so two instances that differ only there are equivalent.
		If Not CastModulesDataIn Is Nothing Then
			With CastModulesDataIn
				If Not (Me.GSC_ON = .GSC_ON) Then Return False
				If Not (Me.GSCMode = .GSCMode) Then Return False
				If Not (Me.XTS_ON = .XTS_ON) Then Return False
				If Not (Me.XTSMode = .XTSMode) Then Return False
				If Not (Me.ANS_ON = .ANS_ON) Then Return False
				If Not (Me.ANSMode = .ANSMode) Then Return False
			End With
		Else
			Return False
		End If
		Return True
	End Function

	Friend Overrides Function GetMyDifferencesListRelativeTo(ModulesDataIn As DataSection, Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As System.Text.StringBuilder
		Dim Differences As New System.Text.StringBuilder()
		Dim CastModulesDataIn As ModulesData = TryCast(ModulesDataIn, ModulesData)
		If Not CastModulesDataIn Is Nothing Then
			With CastModulesDataIn
				' The old value comes from the argument and the new value from this instance. For
				' example, argument GSC_ON True and this False gives "GSC Enabled changed from
				' 'True' to 'False'". Modes are shown through each instance's own
				' ModuleModeString.
				If Not (Me.GSC_ON = .GSC_ON) Then Differences.AppendLine(GetDifferenceStringForInput("GSC Enabled", CStr(.GSC_ON), CStr(Me.GSC_ON)))
				If Not (Me.GSCMode = .GSCMode) Then Differences.AppendLine(GetDifferenceStringForInput("GSC Mode", .ModuleModeString(ModuleEnum.ModuleGSC), Me.ModuleModeString(ModuleEnum.ModuleGSC)))
				If Not (Me.XTS_ON = .XTS_ON) Then Differences.AppendLine(GetDifferenceStringForInput("XTS Enabled", CStr(.XTS_ON), CStr(Me.XTS_ON)))
				If Not (Me.XTSMode = .XTSMode) Then Differences.AppendLine(GetDifferenceStringForInput("XTS Mode", .ModuleModeString(ModuleEnum.ModuleXTS), Me.ModuleModeString(ModuleEnum.ModuleXTS)))
				If Not (Me.ANS_ON = .ANS_ON) Then Differences.AppendLine(GetDifferenceStringForInput("ANS Enabled", CStr(.ANS_ON), CStr(Me.ANS_ON)))
				If Not (Me.ANSMode = .ANSMode) Then Differences.AppendLine(GetDifferenceStringForInput("ANS Mode", .ModuleModeString(ModuleEnum.ModuleANS), Me.ModuleModeString(ModuleEnum.ModuleANS)))
			End With
		End If
		' A leading line break is added only when something differed, so an unchanged group
		' contributes an empty builder.
		If Differences.Length > 0 Then Differences.Insert(0, vbCrLf)
		Return Differences
	End Function

	''' <summary>
	''' Only the GSC, XTS and ANS flags, modes and token states are written back; the SSL and PFA
	''' values are not.
	''' </summary>
	Friend Overrides Sub TransferDataToExternalObjects(Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP)
		GlobalDeclarations.GSCEnabled = Me.GSC_ON
		FORMMDI.gscAccess = Me.GSCMode
		GlobalDeclarations.GSCTotkenState = Me.GSCToken
		GlobalDeclarations.XTSEnabled = Me.XTS_ON
		FORMMDI.AnalysisType = Me.XTSMode
		GlobalDeclarations.XTSTotkenState = Me.XTSToken
		GlobalDeclarations.ANSEnabled = Me.ANS_ON
		FORMMDI.APS_ANS_SizingMode = Me.ANSMode
		GlobalDeclarations.ANSTotkenState = Me.ANSToken
		' Network sizing also resets the cost report default and the output cost units, passing
		' the same -1 and 0 arguments to both.
		If Me.ANSMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeNetwork Then
			SetCostReportDefault(OutputData, -1, 0)
			SetOutputCostUnits(-1, 0)
		End If
	End Sub
	''' <summary>
	''' OptionalDefault is treated as defined by every status check in DataComplete, so this group
	''' never blocks a run.
	''' </summary>
	Friend Overrides Function Status(Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As AnalysisSetup.Status
		''Top level group, always true
		Return AnalysisSetup.Status.OptionalDefault
	End Function

	Private Function ModuleModeString(ByVal [ModuleIn] As ModuleEnum) As String
		Dim Mode As String
		' Each case tests its module's mode against the known values in turn and leaves at the
		' first match through Exit Select. An unknown module gives MISSING_MOD.
		Select Case ModuleIn
			Case CodeBase.ModuleEnum.ModuleGSC
				If GSCMode = gscAccessEnum.gscAccessUse Then
					Mode = "Use"
					Exit Select
				End If
				If GSCMode = gscAccessEnum.gscAccessIgnore Then
					Mode = "Ignore"
					Exit Select
				End If
				Mode = "Unavailable"
			Case CodeBase.ModuleEnum.ModuleXTS
				' Steady mode shows as Steady Only only while the XTS token is checked out, and as
				' Unavailable otherwise.
				If XTSMode = analysisTypeEnum.analysisTypeSteady Then
					If XTSToken = copyproStateEnum.copyproStateCheckedOut Then
						Mode = "Steady Only"
						Exit Select
					End If
					Mode = "Unavailable"
					Exit Select
				End If
				If XTSMode = analysisTypeEnum.analysisTypeTransientXTS Then
					Mode = "Transient"
					Exit Select
				Else
				End If
			Case CodeBase.ModuleEnum.ModuleSSL
				If SSLMode = slurrymodulesAccessEnum.slurrymodulesDisable Then
					Mode = "Disable"
					Exit Select
				End If
				If SSLMode = slurrymodulesAccessEnum.slurrymodulesSettling Then
					Mode = "Settling"
					Exit Select
				End If
				If SSLMode = slurrymodulesAccessEnum.slurrymodulesUnavailable Then
					Mode = "Unavailable"
					Exit Select
				Else
				End If
			Case CodeBase.ModuleEnum.ModuleANS
				If ANSMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeUnavailable Then
					Mode = "Unavailable"
					Exit Select
				End If
				If ANSMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeNone Then
					Mode = "Not Used"
					Exit Select
				End If
				If ANSMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeNetwork Then
					Mode = "Network"
					Exit Select
				Else
				End If
			Case CodeBase.ModuleEnum.ModulePFA
				If PFAMode = pfaAccessEnum.pfaAccessUnavailable Then
					Mode = "Unavailable"
					Exit Select
				End If
				If PFAMode = pfaAccessEnum.pfaAccessIgnore Then
					Mode = "Ignore"
					Exit Select
				End If
				If PFAMode = pfaAccessEnum.pfaAccessUse Then
					Mode = "Use"
					Exit Select
				Else
				End If
			Case Else : Mode = "MISSING_MOD"
		End Select
		Return Mode
	End Function

End Class
End namespace
