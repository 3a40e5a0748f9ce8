Option Compare Text
Option Strict Off
Option Explicit On

Imports DevExpress.XtraTab

Partial Friend Class Valve_Form
	Inherits System.Windows.Forms.Form

	Private Sub UpdateStatusList()

		' In EXE mode errors here are skipped, so the status list is still shown if the transfer
		' fails.
		If EXE_Mode Then On Error Resume Next

		Transfer_Valve_Data(False)
		FormJctObj.ShowSpecWindowStatus(LST_Undefined)

	End Sub

	''' <summary>
	''' Groups handbook valves by type for the two combo boxes. The key is the text before the first
	''' comma of the display name. The value list holds (name shown, loss item index). Items from
	''' the same type keep loop order.
	''' </summary>
	Private Sub GetGenericValveInfo()

		GenericValveDict.Clear()

		Dim ValveString As String
		Dim valves As String()
		Dim displayname As String
		Dim ValveID As Int32

		' AddLossMgr(2) is walked from 1 to count inclusive.
		For iCntr As Integer = 1 To ComponentData.AddLossMgr(2).count

			Dim ValveSource As FittingLossItem.addlossSourceEnum = ComponentData.AddLossMgr(2)(iCntr).Source
			' Items whose Source is outside 0..3 are left out of the dictionary.
			If ValveSource < 0 OrElse ValveSource > 3 Then Continue For

			ValveID = ComponentData.AddLossMgr(2).LossItemIndex(iCntr)
			ValveString = ComponentData.AddLossMgr(2)(iCntr).GetDisplayName(2, True)
			valves = ValveString.Split(New Char() {","c})

			If GeneralDebugFlag = gendebugEnum.DebugJunctionSpecial1Flag Then WriteDebugLineToFile("Handbook valve string split element count: " & Str(valves.ToList.Count), 0, "", 8, 0, False)

			' With no comma, the key comes from AddLossType instead. valves(1) is left unset and
			' is not read on this path.
			If valves.ToList.Count <= 1 Then 'if there's no comma, then use alternative method to get valve characteristics
				If GeneralDebugFlag = gendebugEnum.DebugJunctionSpecial1Flag Then WriteDebugLineToFile("Handbook valve string didn't split successfully. Using alternate method. Valve: " & ValveString, 0, "", 8, 0, False)
				'Note: if this base method changes, there is a companion function in AFTAddLos.GetDisplayName()!
				ReDim valves(1)
				valves(0) = ComponentData.AddLossMgr(2)(iCntr).AddLossType
				displayname = ComponentData.AddLossMgr(2)(iCntr).GetDisplayName(3, True)

				' A sub-type of "None" is not put in front of the name.
				If ComponentData.AddLossMgr(2)(iCntr).AddLossSubType <> "None" Then displayname = ComponentData.AddLossMgr(2)(iCntr).AddLossSubType & ", " & displayname

			Else
				If GeneralDebugFlag = gendebugEnum.DebugJunctionSpecial1Flag Then WriteDebugLineToFile("Handbook valve string split correctly.", 0, "", 8, 0, False)
				displayname = valves(1).Trim

				' A third part is appended as is, without Trim. Parts past the third are dropped.
				If valves.ToList.Count > 2 Then displayname = displayname & ", " & valves(2)

			End If

			' The first item of a type creates its list, and later items of that type append to
			' it.
			If Not GenericValveDict.Keys.Contains(valves(0)) Then GenericValveDict.Add(valves(0), New List(Of Tuple(Of String, Int32)))
			GenericValveDict.Item(valves(0)).Add(Tuple.Create(displayname, ValveID))

		Next iCntr

	End Sub

	Private Sub LoadValveTypes()

		With CMB_ValveSubtype
			' The flag is cleared before the default selection below, so that selection is not
			' held back by it.
			ValveTypesLoadFlag = True	'flag to prevent the index_changed events to fire while loading
			.BindStart()
			For i As Integer = 0 To GenericValveDict.Keys.Count - 1
				.RENVEVIAListAdd(GenericValveDict.Keys(i), i)
			Next
			.BindEnd()
			ValveTypesLoadFlag = False

			' Only picks the first type when nothing is selected yet, so an existing selection
			' survives a reload.
			If .RENVEVIAList.Count > 0 And .SelectedIndex < 0 Then .SelectedIndex = 0
		End With

	End Sub

	''' <summary>
	''' The selected type name must be a key of GenericValveDict, or the lookup throws. Each item's
	''' value is the loss item index that ProcessPipeValve passes to CalcJctValve_K.
	''' </summary>
	Private Sub Load_GenericValves()
		Dim iCntr As Integer
		With CMB_GenericValves
			.Enabled = True
			.BindStart()
			For iCntr = 0 To GenericValveDict(CMB_ValveSubtype.RENVEVIAListSelectedNameText).Count - 1
				.RENVEVIAListAdd(GenericValveDict(CMB_ValveSubtype.RENVEVIAListSelectedNameText).Item(iCntr).Item1, GenericValveDict(CMB_ValveSubtype.RENVEVIAListSelectedNameText).Item(iCntr).Item2)
			Next

			.BindEnd()
			If .RENVEVIAList.Count > 0 And .SelectedIndex < 0 Then .SelectedIndex = 0
		End With

	End Sub


	Private Sub New_JctLoad()

		If EXE_Mode Then On Error Resume Next

		'  Set up the form environment
		BTN_Cancel.Enabled = True

		' While LoadFlag is set, ToggleHighlightTwice does nothing, so only the F2 call below runs
		' during loading.
		LoadFlag = True

		Dim PipeIDArray, itemp As Integer


		' Index 0 means a global edit with no single junction. The later lookups then use
		' JctObj(0).
		If CurrentJctIndex = 0 Then
			'  Global settings only
			SetGlblEdt()
			'If user started an edit action from Data Review then
			'Must preserve the "global" settings of the selected junction data
			If FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
				FormJctObj.CopyMeFrom(JctObj(0), 1)
			Else
				FormJctObj.IconIndex = JctObj(0).IconIndex
				FormJctObj.IconRotation = JctObj(0).IconRotation
			End If
			'We don't want the icon to change during a global edit, so keep the same icon
			If FormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then FormJctObj.CopyMeFrom(JctObj(0), 1)
		Else
			'  Set up the screen values for the selected junction
			PipeIDArray = JctObj(CurrentJctIndex).SetConnectedPipes(True, False)
			FormJctObj.CopyMeFrom(JctObj(CurrentJctIndex), 1)
			TXT_JctNumber.Text = ToSTR(FormJctObj.Number)
			FormJctObj.JctIndex = CurrentJctIndex
			FormJctObj.SpecificJunctionType.ParentJctIndex = -CurrentJctIndex
		End If

		Load_Units()
		Load_CustomValves()
		LoadJctsIntoCombo(CMB_SameAs, 8, False, (FormJctObj.Number), False, False, True, False)
		LoadUserBaseAreaTypes(CMB_BaseAreaType, 0, False)
		itemp = ComponentData.ScenarioMgr.FindParentArrayIndex(1, (JctObj(CurrentJctIndex).Number))
		If itemp > 0 Then
			' The parent entry goes at the top, and SelectedIndex -1 keeps it from being
			' preselected.
			CMB_SameAs.RENVEVIAListInsert(0, "Parent Junction Data", itemp)
			CMB_SameAs.SelectedIndex = -1
		End If


		' Must run before the tab choice below, which reads OpenPctInfo and the tab visibility.
		Load_ValveData()
		'Set the characteristic selection based on information about the loaded data
		SetCharacteristicSourceOnLoad()

		' Review modes win over a read-only scenario. NoJump only disables the jump button and
		' leaves the rest editable.
		If FormUsage = specwinUsageEnum.specwinUsageDataReview Or FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
			'If the data review window is being used, always set screen to read only.
			SetupReadOnly()
			'If active scenario is read only - the display is read only.
		ElseIf ComponentData.ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag > 0 Then
			SetupReadOnly()
		ElseIf FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
			BTN_Jump.Enabled = False
		End If


		If FormJctObj.JValve.LossType = en_ValveMethod.GenericHandbookLoss Then
			TAB_Curve.SelectedTabPage = TAB_Curve_Graph
		Else
			'Characterstic Open% Vs K
			'Use Characteristic Graph Tab IF it's visible and data exists (when last closed)
			'Else use Characteristic Data Tab
			If ((FormJctObj.JValve.OpenPctInfo.NumDataPoints > 0) And (TAB_Characteristic_Graph.TabVisible = True)) Then
				' With curve data and a visible characteristic graph, the transient behavior graph
				' is still preferred when it is visible.
				If TAB_TransBehavior_Graph.TabVisible = True Then
					TAB_Curve.SelectedTabPage = TAB_TransBehavior_Graph
				Else
					TAB_Curve.SelectedTabPage = TAB_Characteristic_Graph
				End If
			Else
				TAB_Curve.SelectedTabPage = TAB_Characteristic_Data
			End If
		End If


		'Restore Highlight to Last Setting
		HighlightOn = CheckHighlight

		ValveForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))

		' Cleared before the elevation default so that later events are handled normally.
		LoadFlag = False

		'Happens on a new open but 0 probably is not the proper default value.
		If String.IsNullOrEmpty(TXT_Elevation.Text) Then SetLastElevationData(CMB_ElevationUnits, TXT_Elevation)

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

	End Sub

	Private Sub ProcessPipeValve()
		Dim LNomArea As Single = GetBaseDiameter()
		Dim iValveId As Integer
		Dim LFactor As Single

		' A missing selection or a value of 0 leaves TXT_Loss unchanged.
		If CMB_GenericValves.SelectedIndex = -1 Then Return
		If CMB_GenericValves.RENVEVIAListSelectedValue() = 0 Then Return

		iValveId = CMB_GenericValves.RENVEVIAListSelectedValue
		If LNomArea <= 0 And ComponentData.AddLossMgr.AddLossItem(iValveId).Source = FittingLossItem.addlossSourceEnum.addlossSourceCrane And OPT_ValveSource_Handbook.Checked Then
		End If

		LFactor = 1.0	'If we call with LFactor = 0 then CalcJctValve_K will not use the input value.  So don't let it be 0 so we can overwrite it.

		TXT_Loss.Text = FormatStandard(CSng(CalcJctValve_K(iValveId, LNomArea, LFactor)), True)

	End Sub


	Private Sub SetConnectedPipeLabels()
		'  Set the labels when the form is initialized
		If EXE_Mode Then On Error Resume Next

		SetPipeLabels(Me, True)
		' The exit case has no downstream pipe, so its label is blanked and its undefined icon
		' hidden.
		If GRP_ExitValve.AFTCheckBox.CheckState = System.Windows.Forms.CheckState.Checked Then
			'Each junction Add Loss info data has an exit flag that when set to 1=no downstream pipe for this junction
			'Change the exit flag and change the Pipe Count to a one or a two based on if this is called on a New_Load
			'Or when the user clicks the exit check box. The exit flag MUST be set true before calling
			'SetPipeLabels
			LBL_ConnectedPipe_Downstream.Text = "None"
			LBL_ConnectedPipe_Downstream.Enabled = False
			LBL_DownstreamPipe.Enabled = False
			HideControlUndefinedIcon(LBL_ConnectedPipe_Downstream)
		Else
			LBL_ConnectedPipe_Downstream.Enabled = True
			LBL_DownstreamPipe.Enabled = True
		End If


	End Sub

	Private Sub SetGlblEdt()
		'Set up the form environment for a global edit of valve type data.  All nonvalve-type
		'screen controls are disabled.
		TXT_JctNumber.Text = ""
		TXT_JctNumber.Enabled = False
		LBL_JctNumber.Enabled = False
		BTN_Jump.Enabled = False
		LBL_UpstreamPipe.Enabled = False
		LBL_DownstreamPipe.Enabled = False
		LBL_ConnectedPipe_Upstream.Text = "None"
		LBL_ConnectedPipe_Upstream.Enabled = False
		LBL_ConnectedPipe_Downstream.Text = "None"
		LBL_ConnectedPipe_Downstream.Enabled = False

	End Sub

	Private Sub ToggleHighlightTwice()

		If LoadFlag Then Return 'Don't call until form is fully displayed

		ValveForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
		ValveForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))

	End Sub

End Class
