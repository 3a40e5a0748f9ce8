' Rebuilds a pipe's workspace label each time it is called: it sets the label's color and font,
' chooses which text lines to show from the pipe's chord direction, and, when the label uses its
' default location, places it beside the pipe's middle. It then replaces LabelText with
' layer-driven content: a scenario comparison, design alert violations, or color-map and
' display-text values. It also updates the symbol text beside the label. The closing helper
' converts a transient design alert value from solver units into the alert's own units, for use in
' the violation lines.
Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D
Imports Northwoods.Go
Imports System.Math
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42109 ' Function doesn't return a value on all code paths. Are you missing a 'Return' statement?
Partial Friend Class Pipe_Cls

	''' <summary>
	''' The UpdateLocation argument is never read. Placement is controlled only by
	''' WSLabelDefaultLocation, so a label the user has moved keeps its LabelX and LabelY.
	''' </summary>
	Friend Sub UpdateLabel(Optional ByRef UpdateLocation As Boolean = True)

		Dim totPipeText As System.String
		Dim deltaX, deltaY As Single
		Dim tempX, tempY, midSegAngle, cosX As Single
		Dim segLength, labelWidth, labelHeight As Single
		Dim textAddSpace As Single
		Dim modLabelWidth, modLabelHeight, perpLine As Single
		Dim newX, newY As Single
		Dim MidPointNum As Integer
		Dim mAFTLabel As AFTDiagramLabel

		mAFTLabel = GoPipe.AFTLabel
		textAddSpace = 4


		' A link with no points has no endpoints to measure, so the label is left untouched.
		If CType(mGoPipe.RealLink, GoStroke).PointsCount = 0 Then Exit Sub


		' Undefined pipes take the undefined color only while object status display is on.
		' Otherwise a per-pipe color, if set, wins over the workspace default.
		If GlobalDeclarations.FORMMenus.tb_View_ShowObjectStatus.Pressed = True And Defined = False Then
			mAFTLabel.TextColor = ComponentData.WorkspacePref.UndefinedColor
		Else
			If WSLabelColor.IsEmpty Then
				mAFTLabel.TextColor = ComponentData.WorkspacePref.PipeLabelColor
			Else
				mAFTLabel.TextColor = WSLabelColor
			End If
		End If
		If WSLabelFont Is Nothing Then
			mAFTLabel.Font = ComponentData.WorkspacePref.WkspFont
		Else
			mAFTLabel.Font = WSLabelFont
		End If

		' In EXE_Mode, errors in everything below are passed over instead of raised.
		If EXE_Mode Then On Error Resume Next

		If (ShowNameNum = 0) Then
			totPipeText = LabelText
		Else
			totPipeText = ""
		End If

		' Me(i) and mvarY(i) are used as the x and y of point i, numbered from 1 to PointsCount.
		' Only the first and last points form this chord.
		segLength = System.Math.Sqrt(System.Math.Pow(Me(1) - Me(CType(mGoPipe.RealLink, GoStroke).PointsCount), 2) + System.Math.Pow(Me.mvarY(1) - Me.mvarY(CType(mGoPipe.RealLink, GoStroke).PointsCount), 2))
		' deltaX and deltaY form the unit direction of the chord. deltaY is first y minus last y,
		' so it is positive when the end has a smaller y. If both endpoints coincide, 0/0 gives
		' NaN, every branch test below is false, and neither text nor position is set.
		deltaX = (Me(CType(mGoPipe.RealLink, GoStroke).PointsCount) - Me(1)) / segLength
		deltaY = (Me.mvarY(1) - Me.mvarY(CType(mGoPipe.RealLink, GoStroke).PointsCount)) / segLength

		' cosX is a fixed extra clearance of 12 between the pipe and the label.
		cosX = 12

		' Integer division picks a middle point, for example 3 points give 2, 4 give 3 and 5 give
		' 3.
		MidPointNum = CType(mGoPipe.RealLink, GoStroke).PointsCount \ 2 + 1

		' LabelText is reset to the bare number here, so the text from the previous call is not
		' carried into IsTextShownOnWksp(1).
		LabelText = "P" & ToSTR(Number) & " "

		'make ending string for labels
		Dim endStr As String = ""
		' Debug suffixes come from developer menu toggles and are appended only at the very end,
		' in the display-text path.
		If Not EXE_Mode Then
			If FORMMenus.TB_DEVELOPER_PRINTINDEXES.Checked Then
				endStr &= "(" & PipeIndex.ToString & ") "
			End If
			If FORMMenus.TB_DEVELOPER_PRINTLEGS.Checked Then
				endStr &= "L" & PipeInWhichLeg.ToString & " "
			End If
			If FORMMenus.TB_DEVELOPER_PRINTLEGTYPES.Checked Then
				endStr &= "- " & GetLegTypeShort(PipeInWhichLeg) & " "
			End If
		End If

		' This branch takes chords whose direction components have opposite signs, plus purely
		' horizontal ones where deltaY is 0. The next branch takes same-sign, nonzero components.
		' The last two are reached only when deltaX is 0, meaning a vertical chord.
		If ((deltaX > 0 And deltaY <= 0) Or (deltaX < 0 And deltaY >= 0)) Then '7.2.08 FIXES DEFECT #271
			'Left text or right with flow to right going down

			If IsTextShownOnWksp(1) Then totPipeText = LabelText Else totPipeText = ""
			If IsTextShownOnWksp(2) Then
				If Not String.IsNullOrEmpty(totPipeText) Then totPipeText &= vbCrLf
				totPipeText &= Name
			End If

			Dim SizeVisible As Boolean = IsTextShownOnWksp(4)
			Dim ScheduleVisible As Boolean = IsTextShownOnWksp(8)
			If SizeVisible Or ScheduleVisible Then
				If Not String.IsNullOrEmpty(totPipeText) Then totPipeText &= vbCrLf
				totPipeText &= GetSizeSchedText(True, SizeVisible, ScheduleVisible)
			End If

			mAFTLabel.Text = totPipeText
			' The edited label is assigned back so the pipe holds the new text before its size is
			' read for placement.
			GoPipe.AFTLabel = mAFTLabel

			' Example with a 2-point link from (0,0) to (100,0) and a label 40 wide and 20 high:
			' labelWidth is 44, labelHeight is 16 and modLabelWidth is 0.5*46.8+12≈35.4. tempY is
			' atan(16/44)≈0.349 and modLabelHeight≈35.4*sin(0.349)≈12.1. That gives newX=50,
			' newY≈12.1, LabelX=28 and LabelY≈20.1.
			If WSLabelDefaultLocation Then
				' The signs were only needed to pick the branch. The side the label goes to is now
				' set by the explicit + and - terms below.
				deltaX = Abs(deltaX)
				deltaY = Abs(deltaY)
				labelWidth = CType(mAFTLabel, GoObject).Width + textAddSpace
				labelHeight = CType(mAFTLabel, GoObject).Height - textAddSpace

				modLabelWidth = 0.5 * Sqrt((labelHeight ^ 2) + (labelWidth ^ 2)) + cosX
				' midSegAngle is the chord's rise over run, not an angle. It cannot divide by zero
				' here because deltaX is nonzero in this branch.
				midSegAngle = (Me.mvarY(1) - Me.mvarY(CType(mGoPipe.RealLink, GoStroke).PointsCount)) / (Me(1) - Me(CType(mGoPipe.RealLink, GoStroke).PointsCount))

				tempX = CType(System.Math.Atan(midSegAngle), Single)
				' A zero width gives roughly a right angle, avoiding division by zero.
				If labelWidth = 0 Then
					tempY = 1.57 '90 degrees
				Else
					tempY = Math.Atan(labelHeight / labelWidth)
				End If

				' Adding the chord angle to the label's diagonal angle scales how far the label's
				' center must sit from the line so that its corner clears the pipe.
				perpLine = tempX + tempY
				modLabelHeight = modLabelWidth * System.Math.Sin(perpLine)

				If CType(mGoPipe.RealLink, GoStroke).PointsCount = 2 Then
					' For a straight 2-point pipe the label is offset from the chord's midpoint
					' along the chord's normal.
					newX = 0.5 * (Me(1) + Me(CType(mGoPipe.RealLink, GoStroke).PointsCount)) - modLabelHeight * deltaY
					newY = 0.5 * (Me.mvarY(1) + Me.mvarY(CType(mGoPipe.RealLink, GoStroke).PointsCount)) + modLabelHeight * deltaX
				Else
					Dim newSlope As Single
					' Despite its name, newSlope is the y of the chord line at the middle point's
					' x. Comparing it with that point's y tells which side of the chord the bend
					' lies on, so the label is pushed to the outside of the bend.
					newSlope = Me.mvarY(1) - Me(1) * midSegAngle + Me(MidPointNum) * midSegAngle 'new slope line with simulated slope of zero 
					If Me.mvarY(MidPointNum) < newSlope Then
						newX = Me(MidPointNum) + modLabelHeight * deltaY
						newY = Me.mvarY(MidPointNum) - modLabelHeight * deltaX
					Else
						newX = Me(MidPointNum) - modLabelHeight * deltaY
						newY = Me.mvarY(MidPointNum) + modLabelHeight * deltaX
					End If
				End If
				' The label's own size is used to set its corner from the computed center, with
				' half the width to the left and half the height down.
				LabelX = newX - labelWidth / 2
				LabelY = newY + labelHeight / 2
			End If

		ElseIf ((deltaX > 0 And deltaY > 0) Or (deltaX < 0 And deltaY < 0)) Then '7.2.08 FIXES DEFECT #271
			'Right text or left with flow to right going up 'mgostroke x & y location

			If IsTextShownOnWksp(1) Then totPipeText = LabelText Else totPipeText = ""
			If IsTextShownOnWksp(2) Then
				If Not String.IsNullOrEmpty(totPipeText) Then totPipeText &= vbCrLf
				totPipeText &= Name
			End If

			Dim SizeVisible As Boolean = IsTextShownOnWksp(4)
			Dim ScheduleVisible As Boolean = IsTextShownOnWksp(8)
			If SizeVisible Or ScheduleVisible Then
				If Not String.IsNullOrEmpty(totPipeText) Then totPipeText &= vbCrLf
				totPipeText &= GetSizeSchedText(True, SizeVisible, ScheduleVisible)
			End If

			mAFTLabel.Text = totPipeText
			GoPipe.AFTLabel = mAFTLabel

			If WSLabelDefaultLocation Then
				deltaX = Abs(deltaX)
				deltaY = Abs(deltaY)
				labelWidth = CType(mAFTLabel, GoObject).Width + textAddSpace
				labelHeight = CType(mAFTLabel, GoObject).Height - textAddSpace

				modLabelWidth = 0.5 * Sqrt((labelHeight ^ 2) + (labelWidth ^ 2)) + cosX
				midSegAngle = (Me.mvarY(1) - Me.mvarY(CType(mGoPipe.RealLink, GoStroke).PointsCount)) / (Me(1) - Me(CType(mGoPipe.RealLink, GoStroke).PointsCount))

				' Unlike the first branch, the absolute slope is used here, since slopes in this
				' branch are otherwise negative under this y orientation.
				tempX = System.Math.Atan(System.Math.Abs(midSegAngle))
				If labelWidth = 0 Then
					tempY = 1.57 '90 degrees
				Else
					tempY = Math.Atan(labelHeight / labelWidth)
				End If
				perpLine = tempX + tempY

				modLabelHeight = modLabelWidth * System.Math.Sin(perpLine)

				If CType(mGoPipe.RealLink, GoStroke).PointsCount = 2 Then
					' The signs differ from the first branch so the label stays on the outer side
					' for chords running the other diagonal way.
					newX = 0.5 * (Me(1) + Me(CType(mGoPipe.RealLink, GoStroke).PointsCount)) + modLabelHeight * deltaY
					newY = 0.5 * (Me.mvarY(1) + Me.mvarY(CType(mGoPipe.RealLink, GoStroke).PointsCount)) + modLabelHeight * deltaX
				Else
					Dim newSlope As Single
					newSlope = Me.mvarY(1) - Me(1) * midSegAngle + Me(MidPointNum) * midSegAngle 'new slope line with simulated slope of zero 
					If Me.mvarY(MidPointNum) < newSlope Then
						newX = Me(MidPointNum) - modLabelHeight * deltaY
						newY = Me.mvarY(MidPointNum) - modLabelHeight * deltaX
					Else
						newX = Me(MidPointNum) + modLabelHeight * deltaY
						newY = Me.mvarY(MidPointNum) + modLabelHeight * deltaX
					End If
				End If
				LabelX = newX - labelWidth / 2
				LabelY = newY + labelHeight / 2
			End If

		ElseIf Me.mvarY(1) < Me.mvarY(CType(mGoPipe.RealLink, GoStroke).PointsCount) Then
			'flow to right 'mgoStroke y location

			If IsTextShownOnWksp(1) Then totPipeText = LabelText Else totPipeText = ""
			If IsTextShownOnWksp(2) Then
				If Not String.IsNullOrEmpty(totPipeText) Then totPipeText &= vbCrLf
				totPipeText &= Name
			End If

			Dim SizeVisible As Boolean = IsTextShownOnWksp(4)
			Dim ScheduleVisible As Boolean = IsTextShownOnWksp(8)
			If SizeVisible Or ScheduleVisible Then
				If Not String.IsNullOrEmpty(totPipeText) Then totPipeText &= vbCrLf
				totPipeText &= GetSizeSchedText(True, SizeVisible, ScheduleVisible)
			End If

			mAFTLabel.Text = totPipeText
			GoPipe.AFTLabel = mAFTLabel

			If WSLabelDefaultLocation Then
				labelWidth = CType(mAFTLabel, GoObject).Width + textAddSpace
				' Height gets textAddSpace added here rather than subtracted, since the label
				' simply sits above the reference point.
				labelHeight = CType(mAFTLabel, GoObject).Height + textAddSpace

				If CType(mGoPipe.RealLink, GoStroke).PointsCount = 2 Then
					LabelX = 0.5 * (Me(1) + Me(CType(mGoPipe.RealLink, GoStroke).PointsCount)) + cosX
					LabelY = 0.5 * (Me.mvarY(1) + Me.mvarY(CType(mGoPipe.RealLink, GoStroke).PointsCount)) - labelHeight
				Else
					' For a bent vertical pipe the label starts at the middle point's x, or cosX
					' to its right when the bend lies at or right of the start.
					If Me(MidPointNum) < Me(1) Then
						LabelX = Me(MidPointNum)
						LabelY = Me.mvarY(MidPointNum) - labelHeight
					Else
						LabelX = Me(MidPointNum) + cosX
						LabelY = Me.mvarY(MidPointNum) - labelHeight
					End If
				End If
			End If
		ElseIf Me.mvarY(1) > Me.mvarY(CType(mGoPipe.RealLink, GoStroke).PointsCount) Then
			'flow to left 'mgoStroke y location

			If IsTextShownOnWksp(1) Then totPipeText = LabelText Else totPipeText = ""
			If IsTextShownOnWksp(2) Then
				If Not String.IsNullOrEmpty(totPipeText) Then totPipeText &= vbCrLf
				totPipeText &= Name
			End If

			Dim SizeVisible As Boolean = IsTextShownOnWksp(4)
			Dim ScheduleVisible As Boolean = IsTextShownOnWksp(8)
			If SizeVisible Or ScheduleVisible Then
				If Not String.IsNullOrEmpty(totPipeText) Then totPipeText &= vbCrLf
				totPipeText &= GetSizeSchedText(True, SizeVisible, ScheduleVisible)
			End If

			mAFTLabel.Text = totPipeText
			GoPipe.AFTLabel = mAFTLabel

			If WSLabelDefaultLocation Then
				labelHeight = CType(mAFTLabel, GoObject).Height + textAddSpace

				If CType(mGoPipe.RealLink, GoStroke).PointsCount = 2 Then
					LabelX = 0.5 * (Me(1) + Me(CType(mGoPipe.RealLink, GoStroke).PointsCount)) + cosX
					LabelY = 0.5 * (Me.mvarY(1) + Me.mvarY(CType(mGoPipe.RealLink, GoStroke).PointsCount)) - labelHeight
				Else
					If Me(MidPointNum) < Me(1) Then
						LabelX = Me(MidPointNum)
						LabelY = Me.mvarY(MidPointNum) - labelHeight
					Else
						LabelX = Me(MidPointNum) + cosX
						LabelY = Me.mvarY(MidPointNum) - labelHeight
					End If
				End If
			End If
		End If


		'Label coloring section
		Dim WhatToNotShow As New Generic.List(Of ParameterCombination)
		Dim mlColor As Boolean = False
		Dim finStr As String = ""

		' A layer ID of -1 means no such layer is active. A scenario comparison layer takes
		' priority over a design alert layer, and both over the default path.
		Dim PipeScLayerID As Integer = GlobalDeclarations.FORMMDI.WorkspaceLayers.CurrentScenarioComparisonLayerID
		Dim PipeDALayerID As Integer = GlobalDeclarations.FORMMDI.WorkspaceLayers.CurrentDesignAlertLayerID

		If PipeScLayerID > -1 AndAlso ScenarioComparisonSpecByLayer.ContainsKey(PipeScLayerID) And Not LayersUseSimplifiedView Then

			Dim Spec As LayerScenarioComparisonSpec = ScenarioComparisonSpecByLayer.Item(PipeScLayerID)
			' A pipe missing from the comparison leaves the label from the position pass, and it
			' returns before the final InvalidateViews.
			If Not Spec.PipeDifferencesPerObject.ContainsKey(Number) Then Return
			If Spec.ReloadDifferences OrElse Not Spec.PipeDifferencesPerObject.ContainsKey(Number) Then
				Spec.ApplyColors()
			End If
			' If the differences still need reloading after ApplyColors, the label is left as it
			' is for now.
			If Spec.ReloadDifferences Then Exit Sub


			finStr = "P" & Number

			' A pipe present only in the compared model gets a "(+)" marker and no difference
			' detail.
			If Spec.AddedPipeTags.Contains(Number) Then
				LabelText = finStr & " (+)"
				Exit Sub
			End If

			If Spec.PipeDifferencesPerObject(Number).Count = 0 Then
				LabelText = finStr
				Return
			End If

			' The difference count is shown in its singular or plural form, for example 1
			' Difference and 3 Differences.
			LabelText = finStr & " " & AddParen(Spec.PipeDifferencesPerObject(Number).Count & " " & If(Spec.PipeDifferencesPerObject(Number).Count = 1, "Difference", "Differences"), False)
			If Not Spec.ShowDifferencesInLabels Then Exit Sub 'we are done. Exit sub if not showing differences

			Dim CurrScenarioName As String = If(Spec.ShowFullScenarioName, ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).FullPath, ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).Name)
			' Explicit comparison (to a chosen scenario) uses ComparedScenarioIndex; other comparison types use
			' RelativeScenarioIndex.
			Dim CompScenarioName As String = If(Spec.ShowFullScenarioName, ScenarioMgr.Scenario(If(Spec.ComparisonType = LayerScenarioComparisonSpec.ComparisonMode.Explicit, Spec.ComparedScenarioIndex, Spec.RelativeScenarioIndex)).FullPath, _
																		   ScenarioMgr.Scenario(If(Spec.ComparisonType = LayerScenarioComparisonSpec.ComparisonMode.Explicit, Spec.ComparedScenarioIndex, Spec.RelativeScenarioIndex)).Name)
			finStr = LabelText & vbCrLf & CurrScenarioName & " || " & CompScenarioName
			finStr &= vbCrLf & "---------"
			' Each line reads "key - current value || compared value", taken from the two items
			' stored per key.
			For Each Key As String In Spec.PipeDifferencesPerObject(Number).Keys
				finStr &= vbCrLf
				finStr &= Key & " - "
				finStr &= Spec.PipeDifferencesPerObject(Number)(Key).Item1 & " || " & Spec.PipeDifferencesPerObject(Number)(Key).Item2
			Next

			LabelText = finStr

		ElseIf PipeDALayerID > -1 AndAlso DesignAlertSpecByLayer.ContainsKey(PipeDALayerID) And Not LayersUseSimplifiedView Then

			' The object number prefix is optional here, and the separating space is added later
			' only when it is shown.
			If DesignAlertSpecByLayer(PipeDALayerID).ShowObjNumbers Then finStr &= "P" & Number

			Dim ViolCount = 0
			Dim ValueString = ""
			Dim hasViolations = False

			' No violations are listed for a transient run whose design alerts changed after the
			' last run. Only the number, if enabled, remains.
			If OutputData.IsThereOutput AndAlso FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH And ComponentData.DesignAlertMgr.WasModifiedSinceLastRun Then
			Else
				For Each tempLayerDASetID As Integer In DesignAlertSpecByLayer(PipeDALayerID).DesignAlertSelectedIDs 'for each selected set in the layer.

					Dim tempLayerDASetIndex = ComponentData.DesignAlertMgr.GetDAIndexFromSetID(tempLayerDASetID)
					' Comparing an Integer with Nothing tests for zero, so a set whose index
					' resolves to 0 is skipped.
					If tempLayerDASetIndex = Nothing Then Continue For

					' Only pipe-type sets are checked, and only their first parameter.
					If ComponentData.DesignAlertMgr.DesignAlertSet(tempLayerDASetIndex).DASetObjType = objtypesEnum.objtypePipe Then
						If ComponentData.DesignAlertMgr.DesignAlertSet(tempLayerDASetIndex).DesignAlertParam(1).DAHitStatusDict.ContainsKey(Number) Then
							hasViolations = True
							' A set counts once if it was hit in steady state or at any transient
							' time step. Each kind then adds its own detail line.
							If ComponentData.DesignAlertMgr.DesignAlertSet(tempLayerDASetIndex).DesignAlertParam(1).DAHitStatusDict(Number).DAHitStatus Or _
								ComponentData.DesignAlertMgr.DesignAlertSet(tempLayerDASetIndex).DesignAlertParam(1).DAHitStatusDict(Number).DAHitTimeStep > -1 Then
								ViolCount += 1
								' Single.MinValue marks that no steady violating value was stored,
								' so the steady line is skipped while the transient line may still
								' appear.
								If Not ComponentData.DesignAlertMgr.DesignAlertSet(tempLayerDASetIndex).DesignAlertParam(1).DAHitStatusDict(Number).SteadyViolatingValue = Single.MinValue Then 'apdx a58 11/4/24: added line
									ValueString = ValueString & vbCrLf & ComponentData.DesignAlertMgr.DesignAlertSet(tempLayerDASetIndex).DASetName & If(DesignAlertSpecByLayer(PipeDALayerID).ShowConditionsInLabels, " " & AddParen(ComponentData.DesignAlertMgr.DesignAlertSet(tempLayerDASetIndex).DesignAlertParam(1).GetDisplayString, False), "") & ": "
									Dim val = ComponentData.DesignAlertMgr.DesignAlertSet(tempLayerDASetIndex).DesignAlertParam(1).DAHitStatusDict(Number).SteadyViolatingValue
									ValueString &= CommonNumbers.FormattedNumber(val, val, val, GlobalLayerSettings.NumDigits) 'apdx a58 11/4/24: value calculated directly in design alert units and significant digits applied by formattednumber function. This fixed UC a58 issue
									ValueString &= " " & ComponentData.DesignAlertMgr.DesignAlertSet(tempLayerDASetIndex).DesignAlertParam(1).Units
									If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Or FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then ValueString &= " " & AddParen("steady", False)
								End If
								If ComponentData.DesignAlertMgr.DesignAlertSet(tempLayerDASetIndex).DesignAlertParam(1).DAHitStatusDict(Number).DAHitTimeStep > -1 Then
									ValueString = ValueString & vbCrLf & ComponentData.DesignAlertMgr.DesignAlertSet(tempLayerDASetIndex).DASetName & If(DesignAlertSpecByLayer(PipeDALayerID).ShowConditionsInLabels, " " & AddParen(ComponentData.DesignAlertMgr.DesignAlertSet(tempLayerDASetIndex).DesignAlertParam(1).GetDisplayString, False), "") & ": "
									Dim val = GetTransientDAViolatingValueInDAUnits(tempLayerDASetIndex, ComponentData.DesignAlertMgr.DesignAlertSet(tempLayerDASetIndex).DesignAlertParam(1).DAHitStatusDict(Number).TransientViolatingValue) 'apdx a58 11/4/24: value calculated directly in design alert units and significant digits applied by formattednumber function. This fixed UC a58 issue
									ValueString &= CommonNumbers.FormattedNumber(val, val, val, GlobalLayerSettings.NumDigits)
									ValueString &= " " & ComponentData.DesignAlertMgr.DesignAlertSet(tempLayerDASetIndex).DesignAlertParam(1).Units
									' The time is the step index times the step length, for
									' example 250 steps of 0.01 s read as 2.5 seconds.
									ValueString &= " " & AddParen("at time " & TransientControl.TimeStepSeconds * ComponentData.DesignAlertMgr.DesignAlertSet(tempLayerDASetIndex).DesignAlertParam(1).DAHitStatusDict(Number).DAHitTimeStep & " seconds", False)
								End If
							End If
						End If
					End If

				Next
			End If

			' The count and detail lines are added only when at least one detail line was built.
			' The Substring trims the start of the first line break.
			If ValueString.Length > 1 Then

				ValueString = ValueString.Substring(1)
				finStr &= If(DesignAlertSpecByLayer(PipeDALayerID).ShowObjNumbers, " ", "") & AddParen(ViolCount & " violation" & If(ViolCount > 1, "s", ""), False) & ValueString

			End If

			LabelText = finStr

		Else


			Dim CurrentColorMapLayerID As Integer = FORMMDI.WorkspaceLayers.CurrentColorMapLayerID
			' A color-map value, when enabled, is put before any display-text lines.
			If CurrentColorMapLayerID > -1 AndAlso ColorMapInfoByLayer.ContainsKey(CurrentColorMapLayerID) Then
				Dim Spec As Graphics.ColorMapInfo = ColorMapInfoByLayer.Item(CurrentColorMapLayerID)
				If Spec.AddValueToWorkspace Then
					Dim ValueString = Spec.GetEvaluatedValueStringForPipe(PipeIndex)
					If Not String.IsNullOrEmpty(ValueString) Then
						finStr &= ValueString & vbCrLf
					End If
				End If
			End If

			If Not LayersUseSimplifiedView Then
				' Layers are visited in their sort order, so when two visible layers request the
				' same parameter the first one wins and later copies are skipped through
				' WhatToNotShow.
				For Each LayerRow As Workspace_Layers_DS.LayerRow In WorkspaceLayersDS.Layer.Select("", "layersort asc")
					Dim LayerID As Integer = LayerRow.LayerID
					If LayerRow.LayerCategory = Workspace_Layers_Module.LayerCategoryEnum.DisplayText And LayerRow.LayerVisible Then
						If DisplayTextSpecByLayer.ContainsKey(LayerID) Then
							If DisplayTextSpecByLayer.Item(LayerID).AppliedPipeTags.ContainsKey(Number) Then
								Dim DText As ObjectDisplayText = DisplayTextSpecByLayer.Item(LayerID).AppliedPipeTags.Item(Number)
								If DisplayTextSpecByLayer.Item(LayerID).ShowPipeSymbols Then mlColor = True
								For Each it As String In DText.DisplayTexts
									' Each stored entry holds group, ID and name separated by "║"
									' in the part before "┴", and the text to display after it.
									Dim sp1 = it.Split(CChar("┴"))(0).Split(CChar("║"))
									Dim strPT As String = it.Split(CChar("┴"))(1)
									Dim PCombo As New ParameterCombination(CType(CInt(sp1(0)), ComponentData.OutputParamGroupEnum), CInt(sp1(1)), sp1(2))
									If WhatToNotShow.Contains(PCombo) Then Continue For
									WhatToNotShow.Add(PCombo)

									' Group paramGroupPipeSpecial with ID 2 is placed at the top
									' of the text. All other entries are appended in order.
									If PCombo.Group = ComponentData.OutputParamGroupEnum.paramGroupPipeSpecial AndAlso PCombo.ID = 2 Then finStr = strPT & vbCrLf & finStr Else finStr &= strPT & vbCrLf
								Next
							End If
						End If
					End If
				Next
			Else
				' The simplified view shows only the pipe number, though symbols are still turned
				' on.
				finStr = "P" & ToSTR(Number)
				mlColor = True
			End If

			' Trimming both ends removes the trailing break added after each entry and any leading
			' one.
			finStr = finStr.Trim(vbCrLf.ToCharArray)

			LabelText = finStr & endStr

			' The symbol text is rebuilt only when a display-text layer asks for symbols or the
			' simplified view is on. Otherwise it is cleared.
			If mlColor Then
				GoPipe.Label.SCLabelColor = WorkspacePref.ClosedJctColor
				' Junction connectors show only "C", and none of the other symbols.
				If isJctConnector Then
					GoPipe.Label.SCLabelText = "C"
				Else
					If WorkspacePref.UseClosedSymbols = True Then
						If SpecialCondition = 1 Then
							GoPipe.Label.SCLabelText = WorkspacePref.ClosedPipeSymbol.ToString.Trim
						Else
							GoPipe.Label.SCLabelText = ""
						End If
					End If
					If WorkspacePref.GSCVariable <> " " And IsGSCVariable = True And GlobalDeclarations.FORMMDI.gscAccess = GlobalDeclarations.gscAccessEnum.gscAccessUse Then
						GoPipe.AFTLabel.SCLabelText = GoPipe.AFTLabel.SCLabelText & WorkspacePref.GSCVariable.ToString.Trim
					End If
					If WorkspacePref.GSCGoal <> " " And IsGSCGoal = True And GlobalDeclarations.FORMMDI.gscAccess = GlobalDeclarations.gscAccessEnum.gscAccessUse Then
						GoPipe.Label.SCLabelText = GoPipe.Label.SCLabelText & WorkspacePref.GSCGoal.ToString.Trim
					End If
					' The fitting symbol appears when a loss string exists, or failing that when
					' the equivalent length is positive.
					If Not String.IsNullOrEmpty(PipeLossString) Then
						GoPipe.Label.SCLabelText = GoPipe.Label.SCLabelText & WorkspacePref.PipeFittingSymbol.ToString.Trim
					Else
						If PipeTotalEquivLengthFeet > 0 Then GoPipe.Label.SCLabelText = GoPipe.Label.SCLabelText & WorkspacePref.PipeFittingSymbol.ToString.Trim
					End If
				End If

			Else
				GoPipe.AFTLabel.SCLabelText = ""
			End If
		End If
		' Views are redrawn so the new text, position and color become visible.
		CType(GoPipe, GoObject).InvalidateViews()
	End Sub

	''' <summary>
	''' Returns its input unchanged when the parameter has no unit type. A positive parameter number
	''' indexes the pipe outputs, and a negative one indexes the slurry outputs by absolute value.
	''' </summary>
	Private Function GetTransientDAViolatingValueInDAUnits(ByVal DAIndex As Integer, ByVal ValueInSolverUnits As Single) As Single
		'Given a value in solver units for transient (valid DA value), converts the value into the correct DA units. 11/4/24, apdx a58

		Dim OutputParamUnitType As Integer
		GetTransientDAViolatingValueInDAUnits = ValueInSolverUnits
		If ComponentData.DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(1).Parameter > 0 Then OutputParamUnitType = ComponentData.PipeOutputParams(ComponentData.DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(1).Parameter).UnitType Else OutputParamUnitType = ComponentData.SlurryOutputParams(Abs(ComponentData.DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(1).Parameter)).UnitType
		If OutputParamUnitType <= 0 Then Exit Function

		Dim val As Single
		' Temperature and the pressure family go through their dedicated converters. Every other
		' unit type is scaled by a single conversion factor.
		If OutputParamUnitType = UnitsNumberEnum.unitsTemperature Or OutputParamUnitType = UnitsNumberEnum.unitsTemp2 Then 'temperature
			val = ConvertTemperature(ValueInSolverUnits, GlobalDeclarations.SolverUnits(OutputParamUnitType), ComponentData.DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(1).Units)
		ElseIf OutputParamUnitType = UnitsNumberEnum.unitsPressure Or OutputParamUnitType = UnitsNumberEnum.unitsDiffPressure Or OutputParamUnitType = UnitsNumberEnum.unitsHead Or OutputParamUnitType = UnitsNumberEnum.unitsPD Then 'pressure and differential pressue
			val = ConvertPressure(ValueInSolverUnits, GlobalDeclarations.SolverUnits(OutputParamUnitType), ComponentData.DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(1).Units, -1)
		Else
			' Velocity is divided by the pipe's rho, and mass flow by rho times the solver-reduced
			' area, before the factor is applied.
			If ComponentData.DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(1).Parameter = OutputParamID.OutPipeFluidVelocity Then
				ValueInSolverUnits /= Me.rho
			ElseIf ComponentData.DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(1).Parameter = OutputParamID.OutPipeMassFlow Then
				ValueInSolverUnits /= Me.rho * Me.Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced)
			End If

			val = ValueInSolverUnits * GetConversionFactor(OutputParamUnitType, GlobalDeclarations.SolverUnits(OutputParamUnitType), ComponentData.DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(1).Units) 'all others
		End If
		Return val

	End Function

End Class
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42109 ' Function doesn't return a value on all code paths. Are you missing a 'Return' statement?
