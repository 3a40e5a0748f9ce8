Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Friend Class ControlValve
	'==========================================================================
	' Control Valve Class
	' Description:
	'   This class stores information and owns functionality applicable to
	'   control valve (CV) hydraulic fittings in an Arrow model.
	'
	' Assumptions:
	'   (1) A CV's parent is always the FROM JunctionCommon. The TO junction is a remote setpoint junction
	'       that is not part of the piping network but is connected via a SignalLink.  This class's
	'       pfSolveContinuity function handles this calculation.
	'==========================================================================

	Private Enum jctctrlvlvlistItems
		''' <summary>
		''' Values run on from 101, so removing or reordering any entry, including the retired ones,
		''' renumbers every entry after it.
		''' </summary>
		jctctrlvlvlistSpecialCondition = 101
		jctctrlvlvlistValveType
		jctctrlvlvListControlSetting
		jctctrlvlvlistCloseType
		jctctrlvlvlistFullOpenLoss
		jctctrlvlvlistRemoteJct
		jctctrlvlvlistOpenPct
		jctctrlvlvlistOptFlag
		jctctrlvlvlistOptCVList
		jctctrlvlvlistOptConstraint
		jctctrlvlvlistOptLink
		jctctrlvlvlistCostDBDesc_DEAD ' Retired in version 3.2
		jctctrlvlvlistCostFractionMaterial_DEAD ' Retired in version 4.2.5
		jctctrlvlvlistCostFractionInstallation_DEAD ' Retired in version 4.2.5
		jctctrlvlvlistCostFractionMaintenance_DEAD ' Retired in version 4.2.5
		jctctrlvlvlistCostGroupMaterial_DEAD ' Retired in version 4.2.5
		jctctrlvlvlistCostGroupInstallation_DEAD ' Retired in version 4.2.5
		jctctrlvlvlistCostGroupMaintenance_DEAD ' Retired in version 4.2.5
		jctctrlvlvlistFD
		jctctrlvlvlistFL
		jctctrlvlvlistID
		jctctrlvlvlistFirstTransientData
		jctctrlvlvlistSecondTransientData
		jctctrlvlvlistOpenTransientData
		jctctrlvlvlistCloseTransientData
		jctctrlvlvlistPctValues
		jctctrlvlvlistTransientSpecialCondition
		jctctrlvlvlistRepeatTransient
		jctctrlvlvlistAbsoluteTime
		jctctrlvlvlistFirstEvent
		jctctrlvlvlistSecondEvent
		jctctrlvlvlistAlwaysControl
		jctctrlvlvlistPctControl
		jctctrlvlvlistDeltaPressureReopen
		jctctrlvlvlistOverrideInfo
		jctctrlvlvlistApplyRateLimits
		jctctrlvlvlistFullOpenXt
	End Enum

	Friend Function GetMaxCostGroupIndex(LocalCostType As optobjCostTypeEnum) As Integer
		'--------------------------------------------------------------------------------
		' Given the cost type passed in find the name of the group assigned as the
		' max cost constraint.  Return the index into the WkspGroups array. If no group
		' name then return 0
		'--------------------------------------------------------------------------------
		Dim GroupName As String
		Dim GroupNameIndex As Integer = 0


		Try
			' A failed lookup, such as a bad ParentJctIndex, returns 0 instead of raising.
			GroupName = JctObj(ParentJctIndex).GetMaxCostGroup(LocalCostType)
			If Not CommonStrings.EmptyString(GroupName) Then
				' Cost types other than these three leave the index at 0.
				Select Case LocalCostType
					Case optobjCostTypeEnum.optobjCostTypeMaterial
						GroupNameIndex = WkspGroups.GetGroupNameIndex(GroupName, Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaterial)
					Case optobjCostTypeEnum.optobjCostTypeInstallation
						GroupNameIndex = WkspGroups.GetGroupNameIndex(GroupName, Group_Cls.grouptypeEnum.grouptypeMaxCostCVInstall)
					Case optobjCostTypeEnum.optobjCostTypeMaintenance
						GroupNameIndex = WkspGroups.GetGroupNameIndex(GroupName, Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaint)
				End Select
			End If
			GetMaxCostGroupIndex = GroupNameIndex
			Exit Function
		Catch ex As Exception
			GetMaxCostGroupIndex = 0
		End Try

	End Function


	 Private Function GetTransientEventHeaders() As List(Of String)
		'--------------------------------------------------------------------------------
		' Purpose:  Retreives the list of Events displayed on each tab.  If the transient
		' status of the valve allows for pressure based results (i.e. CV valves) then the
		' Transient Value column will show the item name "% Ctrl Press. of Steady State"
		' for JunctionCommon.  Otherwise, it will display the item name "Cv". Returns
		' name of the item selected from the tree of events that are displayed on each tab
		'--------------------------------------------------------------------------------

		Dim lstHeaders As New List(Of String)
		'If this a transient shadow valve then the transient value column will always be 'Cv'
		If TransientParameter_Cv = 0 Then
			lstHeaders.Add("Data" & vbCrLf & "Point")
			lstHeaders.Add("Time")
			If PctDependentValues = 0 Then
				Select Case ValveType
					Case Is = JctSelfCntedValveEnum.JCT_CV_FULL_RANGE, JctSelfCntedValveEnum.JCT_CV_OTV_CONST_DP
						lstHeaders.Add("Ctrl Pressure")
					Case Is = JctSelfCntedValveEnum.JCT_CV_MASS_FLOW
						lstHeaders.Add("Mass Flow")
					Case Is = JctSelfCntedValveEnum.JCT_CV_CONST_DP
						lstHeaders.Add("DP")
				End Select
			Else
				Select Case ValveType
					Case Is = JctSelfCntedValveEnum.JCT_CV_FULL_RANGE, JctSelfCntedValveEnum.JCT_CV_OTV_CONST_DP
						lstHeaders.Add("% Ctrl Press. " & vbCrLf & "of Steady State")
					Case Is = JctSelfCntedValveEnum.JCT_CV_MASS_FLOW
						lstHeaders.Add("% Mass Flow " & vbCrLf & "of Steady State")
					Case Is = JctSelfCntedValveEnum.JCT_CV_CONST_DP
						lstHeaders.Add("% DP " & vbCrLf & "of Steady State")
				End Select
			End If
		Else
			lstHeaders.Add("Data" & VB.vbCrLf & "Point")
			lstHeaders.Add("Time")

			' Only loss type 7 shows Kv; every other value, including -1 and 0, shows Cv.
			Select Case LossType

				Case -1, 0
					lstHeaders.Add("Cv")
				Case 7
					lstHeaders.Add("Kv")
				Case Else
					lstHeaders.Add("Cv")

			End Select
		End If

		Return lstHeaders

	End Function

	Public ReadOnly Property SpecialConditionOptions() As Dictionary(Of SpecCondEnum, String)
		Get
			' Built once on first read. A later change to the application number does not change
			' the list.
			If mvarSpecialConditionOptions Is Nothing Then
				mvarSpecialConditionOptions = New Dictionary(Of SpecCondEnum, String)
				mvarSpecialConditionOptions.Add(SpecCondEnum.SPECIAL_NONE, "None")
				' Application numbers 9 and 20 get three options with longer wording; all others
				' get only Closed and Fully Open.
				If GetAppNumber("") = 9 Then
					mvarSpecialConditionOptions.Add(SpecCondEnum.SPECIAL_CLOSED, "Closed (stays closed)")
					mvarSpecialConditionOptions.Add(SpecCondEnum.SPECIAL_OPEN, "Fully Open - No Control (can regain control)")
					mvarSpecialConditionOptions.Add(SpecCondEnum.SPECIAL_OPEN_NEVER_CONTROL, "Fully Open - Never Control")
				ElseIf GetAppNumber("") = 20 Then
					mvarSpecialConditionOptions.Add(SpecCondEnum.SPECIAL_CLOSED, "Closed (stays closed)")
					mvarSpecialConditionOptions.Add(SpecCondEnum.SPECIAL_OPEN, "Fully Open - No Control (can regain control)")
					mvarSpecialConditionOptions.Add(SpecCondEnum.SPECIAL_OPEN_NEVER_CONTROL, "Fully Open - Never Control")
				Else
					mvarSpecialConditionOptions.Add(SpecCondEnum.SPECIAL_CLOSED, "Closed")
					mvarSpecialConditionOptions.Add(SpecCondEnum.SPECIAL_OPEN, "Fully Open - No Control")
				End If
			End If
			Return mvarSpecialConditionOptions
		End Get
	End Property

	Public Overloads Function CheckDataConsistency(ByRef Parent As JunctionCommon, ByRef ErrorList As String) As Boolean
		'--------------------------------------------------------------------------------
		' Purpose:  Checks for conflicts between steady state & transient attributes and
		' their respective points. Data point conflicts are things like closing and/or
		' re-opening points falling in the middle or after the repeat range (if repeat
		' transient enabled)
		'--------------------------------------------------------------------------------


		Dim Consistent As Boolean
		Dim PartialList As String

		Dim Index As Integer

		Consistent = True

		' Any exception skips the final assignment, so the function returns False.
		Try

			' Check steady state values vs. points
			If Parent.TransientDataExists Then
				If Not SteadyTransientConsistent(Parent, PartialList, True) Then
					' A steady/transient mismatch is not reported when the parent's system curve
					' is fixed flow.
					If Not Parent.SystemCurveIsFixedFlow Then
						Consistent = False
						' Drops the first two characters of the partial list before appending it.
						' A list shorter than that throws and the function returns False.
						PartialList = PartialList.Substring(2)
						ErrorList = ErrorList & PartialList
					End If
				End If
			End If

			'Check that Always Control during SS is not set to yes if transient shadow valve is false
			If ShowTransientFeatures() Then
				If FORMMDI.AnalysisType <> analysisTypeEnum.analysisTypeSteady Then
					' Constant-DP valves are exempt, as is any parent with a special condition
					' set.
					If AlwaysControl And ValveType <> JctSelfCntedValveEnum.JCT_CV_CONST_DP And TransientExists = False And Parent.SpecialCondition = SpecCondEnum.SPECIAL_NONE Then
						ErrorList = ErrorList & Chr(149) & " The Setpoint Not Achievable Action 'Always Control During Steady-State' is not relevant for transient models and cannot be used." & vbCrLf
						Consistent = False
					End If
				End If
			End If

			If ErrorList.Length > 0 Then
				' The whole vbCrLf is used as the separator. Mid drops each piece's first two
				' characters, and a piece shorter than three characters gives an empty string.
				Dim arrErrors() As String = ErrorList.Split(New String() {vbCrLf}, StringSplitOptions.None)
				' Skips the last piece, which is what follows the final line break. For two
				' messages each ending in vbCrLf there are three pieces, so Count - 2 = 1 and only
				' indexes 0 and 1 are recorded.
				Dim iErrorCount As Integer = arrErrors.Count - 2
				For Index = 0 To iErrorCount
					' Incremented before use, so index 0 of both arrays is never filled. Every
					' line in ErrorList is recorded, including lines the caller passed in.
					mvarNumPropDefs = mvarNumPropDefs + 1
					ReDim Preserve mvarPropDefString(mvarNumPropDefs)
					ReDim Preserve mvarPropDefStatus(mvarNumPropDefs)
					mvarPropDefString(mvarNumPropDefs) = Mid(arrErrors(Index), 3)
					mvarPropDefStatus(mvarNumPropDefs) = PropertyDefinitionErrorCode.GEN_IGNORABLE
				Next
			End If

			CheckDataConsistency = Consistent

		Catch
		End Try

	End Function

End Class
