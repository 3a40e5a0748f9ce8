Option Strict Off
Option Explicit On
Partial Friend Class JunctionCommon

	'Array to hold list of connecting pipe index

	''' <summary>
	''' Returns -1 (CInt of True) when the pipe, the branch closure state or a closed junction means
	''' something changed, and 0 otherwise. It also returns 0 when the pipe is not connected here.
	''' </summary>
	Public Function RemovePipe(ByRef PipeTag As Integer, Optional ByVal FromLoad As Boolean = False, Optional ByVal DoNotChangePipe As Boolean = False) As Integer

		'Remove pipe from junction connections
		'Return TRUE if something happens

		If EXE_Mode Then On Error Resume Next

		Dim PipeIndex As Integer
		Dim PipeSign As Integer
		Dim PipeFound As Boolean
		Dim PipeChanged As Boolean
		Dim NewClosedCount As Integer
		Dim SomethingChanged As Boolean
		Dim ListIndex As Integer
		Dim NowClosed As Boolean
		Dim NotNeeded As Integer
		Dim FoundIndex As Integer

		RemovePipe = 0

		PipeSign = PipeConnectedAt(PipeTag)

		If PipeSign = 0 Then
			Exit Function
		End If
		PipeFound = False

		NewClosedCount = 0
		' Tees and three-way valves keep fixed slots 1 to 3, so the matching slot is cleared and
		' later slots are not moved.
		If JctType = JunctionTypeEnum.TEE_AND_WYE Or JctType = JunctionTypeEnum.THREE_WAY_VALVE Then

			'TeeWye - Set the appropriate pipe tag to 0 and return

			For ListIndex = 1 To 3
				If System.Math.Abs(mvarPipeNumber(ListIndex)) = System.Math.Abs(PipeTag) Then
					PipeIndex = PipeIndexFromTag((System.Math.Abs(mvarPipeNumber(ListIndex))))
					If PipeObj(PipeIndex) Is Nothing = False And DoNotChangePipe = False Then
						' Passes the sign of the stored entry so the pipe clears the end that
						' touches this junction.
						PipeChanged = PipeObj(PipeIndex).UpdateJctTag(System.Math.Sign(mvarPipeNumber(ListIndex)), 0, 0, False, FromLoad)
						SomethingChanged = SomethingChanged Or PipeChanged
					End If

					mvarPipeNumber(ListIndex) = 0

					PipeFound = True
					If PipeFound Then
						mvarNumberOfPipes = mvarNumberOfPipes - 1
					End If
					If mvarNumberOfPipes < 0 Then mvarNumberOfPipes = 0
					Exit For
				End If
			Next ListIndex
		Else

			'Not TeeWye - Set the PipeTag to 0 and resort the array

			For ListIndex = 1 To mvarNumberOfPipes
				If System.Math.Abs(mvarPipeNumber(ListIndex)) = System.Math.Abs(PipeTag) And PipeFound = False Then

					PipeIndex = PipeIndexFromTag((System.Math.Abs(mvarPipeNumber(ListIndex))))

					If PipeIndex > 0 Then
						If PipeObj(PipeIndex) Is Nothing = False And DoNotChangePipe = False Then
							PipeChanged = PipeObj(PipeIndex).UpdateJctTag(System.Math.Sign(mvarPipeNumber(ListIndex)), 0, 0, False, FromLoad)
							SomethingChanged = SomethingChanged Or PipeChanged
						End If
					End If
					mvarPipeNumber(ListIndex) = 0
					mvarPipeIndex(ListIndex) = 0
					' Per-pipe values in the internal object must follow the same moves as the
					' pipe arrays, or they attach to the wrong pipe.
					If mvarInternalType.JctHasPipeValues Then
						mvarInternalType.ShiftPipeValues(0, ListIndex)
					End If

					PipeFound = True
					FoundIndex = ListIndex
				Else
					' Shift pipe values in arrays
					If PipeFound Then
						mvarPipeNumber(ListIndex - 1) = mvarPipeNumber(ListIndex)
						mvarPipeNumber(ListIndex) = 0
						mvarPipeIndex(ListIndex - 1) = mvarPipeIndex(ListIndex)
						mvarPipeIndex(ListIndex) = 0
						If mvarInternalType.JctHasPipeValues Then
							mvarInternalType.ShiftPipeValues(ListIndex, ListIndex - 1)
						End If
					End If

				End If

				' Counts the remaining branch pipes that are closed.
				If JctType = JunctionTypeEnum.BRANCH Then
					If ListIndex = FoundIndex Or mvarPipeNumber(If(PipeFound, ListIndex - 1, ListIndex)) = 0 Then
						'do nothing
					Else
						If PipeFound Then
							' Once the removed slot is passed, this pipe has just moved down one
							' slot, so its index is read from there.
							PipeIndex = mvarPipeIndex(ListIndex - 1)
						Else
							PipeIndex = mvarPipeIndex(ListIndex)
						End If
						If PipeIndex > 0 Then
							If PipeObj(PipeIndex) Is Nothing = False Then
								If Len(PipeObj(PipeIndex).PipeClosedBy) > 0 Then
									NewClosedCount = NewClosedCount + 1
								End If
							End If
						End If

					End If

				End If
			Next ListIndex

			If PipeFound Then
				mvarNumberOfPipes = mvarNumberOfPipes - 1
			End If
			If mvarNumberOfPipes < 0 Then mvarNumberOfPipes = 0

			' Reports a change when every pipe but one is now closed, as long as at least one is
			' closed.
			If NewClosedCount = mvarNumberOfPipes - 1 And NewClosedCount > 0 Then
				SomethingChanged = True
			End If

		End If

		NowClosed = False
		NotNeeded = CInt(IsJctDefined(False, False))

		' A junction that is itself closed always reports a change.
		If Len(JctClosedBy) > 0 Then SomethingChanged = True

		'Check to see if junction should be removed??
		RemovePipe = CInt(SomethingChanged)

	End Function

	Public Sub UpdateTagOnly(ByVal vdata As Integer)

		'Set up with new tag from a non-custom object
		' (dataObjects may be reused in custom)

		If EXE_Mode Then On Error Resume Next

		' The registry and scenario records are updated before mvarNumber takes the new tag.
		JctTagRegister.ChangeTag(0, vdata, (ScenarioMgr.CurrentPathName), JctIndex, JctType)
		ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).ChangeScenarioJctPipe(ComponentData.objtypesEnum.objtypeJct, 0, vdata, mvarName, JctType)
		ScenarioMgr.ChangeChildrenTags(1, (ScenarioMgr.CurrentPathName), 0, vdata, mvarName, JctType)
		GraphicsChange = True
		' now update the label with new tag
		UpdateJctLabel(True)

		'Update to new junction tag
		mvarNumber = vdata

	End Sub

	''' <summary>
	''' Returns -1 only when a pipe was removed during the full check. The fast path always returns
	''' 0. Both paths finish by relinking through SetGoLinks.
	''' </summary>
	Public Function SetConnectedPipes(Optional ByRef FastCheck As Boolean = True, Optional ByVal FromLoad As Boolean = False) As Integer
		' FastCheck is used when a pipe is closed.  Traversal of the nearby pipes may change the routing.

		'Set the pipe tags to connecting pipes
		'Return TRUE if junction position changed

		If EXE_Mode Then On Error Resume Next

		Dim HalfWidth As Single
		Dim NewInsertAt As Integer
		Dim MaxInsertAt As Integer
		Dim SomethingChanged As Boolean
		Dim IsExtraPipe As Boolean
		Dim ListIndex As Integer
		Dim PipeIndex As Integer
		Dim HoldPipeNumber() As Integer
		Dim NewPipeNumber() As Integer
		Dim GoCollect As Northwoods.Go.GoCollection
		Dim Counter As Integer
		Dim NotNeeded As Integer

		HalfWidth = (DirectCast(GoJunction.Image, Northwoods.Go.GoObject).Width / 2)

		SomethingChanged = False

		If JctType = JunctionTypeEnum.TEE_AND_WYE Or JctType = JunctionTypeEnum.THREE_WAY_VALVE Then
			'pipe array only uses 1 through 3
			ReDim HoldPipeNumber(3)
			For ListIndex = 1 To 3
				HoldPipeNumber(ListIndex) = mvarPipeNumber(ListIndex)
			Next ListIndex
			MaxInsertAt = 3
		Else
			'set the temporary array equal to the old array
			ReDim HoldPipeNumber(mvarNumberOfPipes)
			For ListIndex = 1 To mvarNumberOfPipes
				HoldPipeNumber(ListIndex) = mvarPipeNumber(ListIndex)
			Next ListIndex
			MaxInsertAt = mvarNumberOfPipes
		End If

		'set up the new array
		NewInsertAt = 0
		' Fast path for two-pipe junctions. It rebuilds the list only from the pipes already held,
		' with no diagram search.
		If mvarMaxNumPipes = 2 And FastCheck Then

			' only allow one overlapping pipe - no extra tubes
			For ListIndex = 1 To MaxInsertAt

				' Check to see if the tubes join - if they join then
				' we do not call AGITATE.
				' 1st test for start or end point only - connects at
				' either end
				PipeIndex = PipeIndexFromTag((System.Math.Abs(mvarPipeNumber(ListIndex))))
				If PipeIndex > 0 Then

					'If the start or end points on the junction is on this
					'pipe then add the pipe to the array.
					'Changed to use object functions
					If DirectCast(GoJunction.Image, Northwoods.Go.GoObject).Bounds.Contains(PipeObj(PipeIndex).PointEnd) Then
						NewInsertAt = NewInsertAt + 1
						ReDim Preserve NewPipeNumber(NewInsertAt)
						NewPipeNumber(NewInsertAt) = PipeObj(PipeIndex).Number
					ElseIf DirectCast(GoJunction.Image, Northwoods.Go.GoObject).Bounds.Contains(PipeObj(PipeIndex).PointStart) Then
						NewInsertAt = NewInsertAt + 1
						ReDim Preserve NewPipeNumber(NewInsertAt)
						NewPipeNumber(NewInsertAt) = -PipeObj(PipeIndex).Number
					End If
				End If
			Next ListIndex

			' Check to see if all pipes are the same.  Perhaps we can still use FastCheck.

			If NewInsertAt = 2 Then
				' The comparison is signed and ordered, so a pipe that now touches by its other
				' end fails it and falls through to the full check.
				If HoldPipeNumber(1) = NewPipeNumber(1) And HoldPipeNumber(2) = NewPipeNumber(2) Then

					NotNeeded = CInt(IsJctDefined(False, False))

					SetConnectedPipes = CInt(SomethingChanged)
					GoTo SetLinks
				End If
			End If
		End If

		NewInsertAt = 0
		' Full check: every pipe drawn within the junction image bounds is a candidate.
		GoCollect = GlobalDeclarations.FORMWorkspace.DiagramWS.PickObjectsInRectangle((True), (True), DirectCast(GoJunction.Image, Northwoods.Go.GoObject).Bounds, 2, Nothing, (100))
		With GoCollect
			Dim go_obj As Northwoods.Go.GoObject
			Dim go_obj_colle = GoCollect.GetEnumerator()
			While go_obj_colle.MoveNext
				go_obj = go_obj_colle.Current

				If TypeOf go_obj Is AFTView_Pipe Then
					PipeIndex = CType(go_obj, AFTView_Pipe).AFTPipe.PipeIndex
					' Falls back to a lookup by tag when the view has no index. A pipe found by
					' neither way is skipped.
					If PipeIndex = 0 Then
						PipeIndex = PipeIndexFromTag(CType(go_obj, AFTView_Pipe).AFTPipe.Number)
					End If
					If PipeIndex = 0 Then GoTo NextOldPipeIndex

					'If the start or end points on the junction is on this
					'pipe then add the pipe to the array.
					'Changed to use object functions
					If DirectCast(GoJunction.Image, Northwoods.Go.GoObject).Bounds.Contains(PipeObj(PipeIndex).PointEnd) Then
						NewInsertAt = NewInsertAt + 1
						ReDim Preserve NewPipeNumber(NewInsertAt)
						NewPipeNumber(NewInsertAt) = PipeObj(PipeIndex).Number
					ElseIf DirectCast(GoJunction.Image, Northwoods.Go.GoObject).Bounds.Contains(PipeObj(PipeIndex).PointStart) Then
						NewInsertAt = NewInsertAt + 1
						ReDim Preserve NewPipeNumber(NewInsertAt)
						NewPipeNumber(NewInsertAt) = -PipeObj(PipeIndex).Number
					End If
				End If
NextOldPipeIndex:
			End While

			go_obj_colle.Dispose()

			' HoldPipeNumber contains old pipe list
			' NewPipeNumber contains new pipe list
			For Counter = 1 To MaxInsertAt
				IsExtraPipe = True
				For ListIndex = 1 To NewInsertAt
					If HoldPipeNumber(Counter) = NewPipeNumber(ListIndex) Then
						IsExtraPipe = False
						Exit For
					End If
				Next ListIndex

				If IsExtraPipe Then
					If System.Math.Abs(HoldPipeNumber(Counter)) > 0 Then
						SomethingChanged = SomethingChanged Or CBool(RemovePipe(HoldPipeNumber(Counter), FromLoad, False))
					End If
				End If
			Next Counter
			For ListIndex = 1 To NewInsertAt
				' CInt(Not FromLoad) passes -1 for edits and 0 during a load.
				NotNeeded = AddPipe(NewPipeNumber(ListIndex), CInt(Not FromLoad), False, FromLoad)
			Next ListIndex

			NotNeeded = CInt(IsJctDefined(False, False))

			SetConnectedPipes = CInt(SomethingChanged)

		End With

SetLinks:
		SetGoLinks()
	End Function

	''' <summary>
	''' Rebuilds diagram links from the pipe list. Any exception ends the loop silently, leaving the
	''' remaining pipes unlinked.
	''' </summary>
	Friend Sub SetGoLinks()
		Dim PipeTag As Integer

		Try

			'Set the Go links
			'No return value

			Dim ListIndex As Integer
			Dim PipeIndex As Integer
			Dim AFTPipe As AFTView_Pipe

			For ListIndex = 1 To NumberOfPipes

				PipeTag = Junction_Mod.GetNthPipeIndex(JctIndex, ListIndex, True)
				If PipeTag = 0 Then GoTo NextPipeTag

				'Set the go link
				'changed to use object
				PipeIndex = System.Math.Abs(PipeTag)
				AFTPipe = PipeObj(PipeIndex).GoPipe
				' A pipe that starts at the junction is added as a destination link of this port,
				' and one that ends here as a source link. ContainsLink prevents adding the same
				' link twice.
				If PipeTag < 0 Then
					If GoJunction.Port.ContainsLink(AFTPipe) Then
					Else
						GoJunction.Port.AddDestinationLink(AFTPipe)
					End If
					AFTPipe.AFTSnapToGrid(FORMWorkspace.DiagramWS, CodeBase.UndoRedoMgr.ActionSetTypeEnum.actionSetUndefined)
				ElseIf PipeTag > 0 Then
					If GoJunction.Port.ContainsLink(AFTPipe) Then
					Else
						GoJunction.Port.AddSourceLink(AFTPipe)
					End If
					AFTPipe.AFTSnapToGrid(FORMWorkspace.DiagramWS, CodeBase.UndoRedoMgr.ActionSetTypeEnum.actionSetUndefined)
				End If

NextPipeTag:
			Next ListIndex

		Catch ex As Exception

		End Try
	End Sub

	Public Sub ConvertReduceBaseArea()
		' Replaces the retired reduced base areas with a user diameter, converted into the
		' connecting pipe's ID units.
		Select Case JctType
			' The type is not known yet, so nothing is converted.
			Case JunctionTypeEnum.None
				'unconnected pipe not done yet, so JctType hasn't been determined
			Case JunctionTypeEnum.AREA_CHANGE, JunctionTypeEnum.ELBOW, JunctionTypeEnum.VALVE, JunctionTypeEnum.CHECK_VALVE, JunctionTypeEnum.ORIFICE, JunctionTypeEnum.VENTURI, JunctionTypeEnum.SCREEN_LOSS, JunctionTypeEnum.HEAT_EXCH, JunctionTypeEnum.GENCOMP, JunctionTypeEnum.RELIEF_VALVE
				'Reduced diameters are no longer offered.  So all reduced base areas are replaced with Output area

				Dim nValue As Single
				Dim iPipeIndex As Integer
				With mvarInternalType
					If .BaseAreaType = BaseAreaTypeEnum.baseareaUpstreamReduced Then
						' Upstream reduced takes its diameter from the first pipe. Downstream
						' reduced, below, takes it from the second.
						iPipeIndex = PipeIndexFromTag((Me.PipeNumber(1)))
						.BaseAreaType = BaseAreaTypeEnum.baseareaUserDiameter
						.BaseAreaUnits = PipeObj(iPipeIndex).IDUnits
						'if new base, then base area units is dependent upon dependent upon junction type  normally in/ft2
						If UnitsExist(.BaseAreaUnits) Then
							'Special area units conversion for velocity head
							nValue = Convert_From_Feet(.BaseAreaUnits)
							' The factor is applied to the diameter in feet. With a factor of 12,
							' a 0.5 ft diameter stores 6.
							.BaseAreaValue = nValue * PipeObj(iPipeIndex).IDFeet(GlobalDeclarations.diaChangeEnum.diaInputReduced)
						End If
					ElseIf .BaseAreaType = BaseAreaTypeEnum.baseareaDownstreamReduced Then
						iPipeIndex = PipeIndexFromTag((Me.PipeNumber(2)))
						.BaseAreaType = BaseAreaTypeEnum.baseareaUserDiameter
						.BaseAreaUnits = PipeObj(iPipeIndex).IDUnits
						'if new base, then base area units is dependent upon dependent upon junction type  normally in/ft2
						If UnitsExist(.BaseAreaUnits) Then
							'Special area units conversion for velocity head
							nValue = Convert_From_Feet(.BaseAreaUnits)
							.BaseAreaValue = nValue * PipeObj(iPipeIndex).IDFeet(GlobalDeclarations.diaChangeEnum.diaInputReduced)
						End If
					End If
				End With
			Case Else
				'tanks and FC don't have reduced diameters
		End Select
	End Sub

	''' <summary>
	''' Clears only the typed field that matches the current JctType, then sets JctType to none.
	''' Call it before JctType changes, or the old typed field is left set.
	''' </summary>
	Private Sub ReleaseInternalType()

		If EXE_Mode Then On Error Resume Next

		mvarInternalType = Nothing

		Select Case JctType
			Case JunctionTypeEnum.None
			Case JunctionTypeEnum.AREA_CHANGE
				mvarAreaChange = Nothing
			Case JunctionTypeEnum.BRANCH
				mvarBranch = Nothing
			Case JunctionTypeEnum.CHECK_VALVE
				mvarCheckValve = Nothing
			Case JunctionTypeEnum.CONTROL_VALVE
				mvarControlValve = Nothing
			Case JunctionTypeEnum.DEAD_END
				mvarDeadEnd = Nothing
			Case JunctionTypeEnum.ELBOW
				mvarElbow = Nothing
			Case JunctionTypeEnum.FLOW_KNOWN
				mvarFlowKnown = Nothing
			Case JunctionTypeEnum.GENCOMP
				mvarGenComp = Nothing
			Case JunctionTypeEnum.HEAT_EXCH
				mvarHeatExch = Nothing
			Case JunctionTypeEnum.ORIFICE
				mvarOrifice = Nothing
			Case JunctionTypeEnum.PRESSURE_KNOWN
				mvarPressureKnown = Nothing
			Case JunctionTypeEnum.PUMP
				mvarPump = Nothing
			Case JunctionTypeEnum.RELIEF_VALVE
				mvarReliefValve = Nothing
			Case JunctionTypeEnum.SCREEN_LOSS
				mvarScreen = Nothing
			Case JunctionTypeEnum.SEPARATOR_JCT
				mvarSeparator = Nothing
			Case JunctionTypeEnum.SPRAY
				mvarSpray = Nothing
			Case JunctionTypeEnum.TANK
				mvarTank = Nothing
			Case JunctionTypeEnum.TEE_AND_WYE
				mvarTeeWye = Nothing
			Case JunctionTypeEnum.THREE_WAY_VALVE
				mvarThreeWayValve = Nothing
			Case JunctionTypeEnum.VALVE
				mvarValve = Nothing
			Case JunctionTypeEnum.VENTURI
				mvarVenturi = Nothing
		End Select

		JctType = JunctionTypeEnum.None

	End Sub

	''' <summary>
	''' Returns -1 when the old tag was found and replaced, and also when only the new tag is
	''' already connected. Returns 0 when neither is found.
	''' </summary>
	Public Function ChangePipeTag(ByRef OldPipeTag As Integer, ByRef NewPipeTag As Integer) As Integer
		Dim PipeIndex As Integer
		Dim ListIndex As Integer
		Dim NewListIndex As Integer
		Dim OldPipeIsNegative As Integer

		'Change the pipe tag and move entries in the array
		'Return TRUE if something happened

		ChangePipeTag = 0

		'Find the old pipe in the array
		PipeIndex = PipeConnectedAt(OldPipeTag)
		If PipeIndex = 0 Then
			PipeIndex = PipeConnectedAt(NewPipeTag)
			If PipeIndex = 0 Then Exit Function

			ChangePipeTag = -1
		Else

			' Holds +1 or -1, so the renamed pipe keeps the end it connects by.
			OldPipeIsNegative = System.Math.Sign(mvarPipeNumber(PipeIndex))

			' Fixed-slot tees and three-way valves, full two-pipe junctions and single pipes take
			' the new tag in place with no reordering.
			If JctType = JunctionTypeEnum.TEE_AND_WYE Or JctType = JunctionTypeEnum.THREE_WAY_VALVE Then
				mvarPipeNumber(PipeIndex) = OldPipeIsNegative * NewPipeTag
			ElseIf mvarMaxNumPipes = 2 And mvarNumberOfPipes = 2 Then
				mvarPipeNumber(PipeIndex) = OldPipeIsNegative * NewPipeTag
			ElseIf mvarNumberOfPipes = 1 Then
				mvarPipeNumber(PipeIndex) = OldPipeIsNegative * NewPipeTag
			Else
				mvarPipeNumber(PipeIndex) = OldPipeIsNegative * NewPipeTag

				' Shift pipe number up
				NewListIndex = PipeIndex
				For ListIndex = PipeIndex To mvarNumberOfPipes - 1
					If System.Math.Abs(mvarPipeNumber(ListIndex)) < System.Math.Abs(mvarPipeNumber(ListIndex + 1)) Then
						NewListIndex = ListIndex
						Exit For
					Else
						' Need to shift array values
						SwapIntegers(mvarPipeNumber(ListIndex), mvarPipeNumber(ListIndex + 1))
						SwapIntegers(mvarPipeIndex(ListIndex), mvarPipeIndex(ListIndex + 1))
						If mvarInternalType.JctHasPipeValues Then
							mvarInternalType.ShiftPipeValues(ListIndex + 1, ListIndex)
						End If
						NewListIndex = ListIndex + 1
					End If
				Next ListIndex

				PipeIndex = NewListIndex

				' Shift pipe number down
				For ListIndex = PipeIndex To 2 Step -1
					If System.Math.Abs(mvarPipeNumber(ListIndex)) > System.Math.Abs(mvarPipeNumber(ListIndex - 1)) Then
						NewListIndex = ListIndex
						Exit For
					Else
						' Need to shift array values
						SwapIntegers(mvarPipeNumber(ListIndex), mvarPipeNumber(ListIndex - 1))
						SwapIntegers(mvarPipeIndex(ListIndex), mvarPipeIndex(ListIndex - 1))
						If mvarInternalType.JctHasPipeValues Then
							mvarInternalType.ShiftPipeValues(ListIndex - 1, ListIndex)
						End If
						NewListIndex = ListIndex - 1
					End If
				Next ListIndex
			End If
			ChangePipeTag = -1
		End If

	End Function

	Public Function SetInternalToCustomJct(ByRef CustomJct As CustomJct) As Integer

		If EXE_Mode Then On Error Resume Next

		' Optimization data must be copied from the current internal object before it is released.
		' It is copied only when the type stays the same.
		If JctOptimizationLevel > -1 And CustomJct.JctType = JctType Then
			CustomJct.InternalJctObj.CopyOptimizationData(mvarInternalType)
		End If

		' Releases using the old JctType, which is why JctType is only reassigned afterwards.
		ReleaseInternalType()

		JctType = CustomJct.JctType

		Select Case JctType
			Case JunctionTypeEnum.None

			Case JunctionTypeEnum.BRANCH
				mvarBranch = CustomJct.InternalJctObj
				mvarInternalType = mvarBranch

			Case JunctionTypeEnum.TANK
				mvarTank = CustomJct.InternalJctObj
				mvarInternalType = mvarTank

			Case JunctionTypeEnum.FLOW_KNOWN
				mvarFlowKnown = CustomJct.InternalJctObj
				mvarInternalType = mvarFlowKnown

			Case JunctionTypeEnum.PRESSURE_KNOWN
				mvarPressureKnown = CustomJct.InternalJctObj
				mvarInternalType = mvarPressureKnown

			Case JunctionTypeEnum.AREA_CHANGE
				mvarAreaChange = CustomJct.InternalJctObj
				mvarInternalType = mvarAreaChange

			Case JunctionTypeEnum.ELBOW
				mvarElbow = CustomJct.InternalJctObj
				mvarInternalType = mvarElbow

			Case JunctionTypeEnum.TEE_AND_WYE
				mvarTeeWye = CustomJct.InternalJctObj
				mvarInternalType = mvarTeeWye

			Case JunctionTypeEnum.VALVE
				mvarValve = CustomJct.InternalJctObj
				mvarInternalType = mvarValve

			Case JunctionTypeEnum.CONTROL_VALVE
				mvarControlValve = CustomJct.InternalJctObj
				mvarInternalType = mvarControlValve

			Case JunctionTypeEnum.CHECK_VALVE
				mvarCheckValve = CustomJct.InternalJctObj
				mvarInternalType = mvarCheckValve

			Case JunctionTypeEnum.DEAD_END
				mvarDeadEnd = CustomJct.InternalJctObj
				mvarInternalType = mvarDeadEnd

			Case JunctionTypeEnum.ORIFICE
				mvarOrifice = CustomJct.InternalJctObj
				mvarInternalType = mvarOrifice

			Case JunctionTypeEnum.VENTURI
				mvarVenturi = CustomJct.InternalJctObj
				mvarInternalType = mvarVenturi

			Case JunctionTypeEnum.SCREEN_LOSS
				mvarScreen = CustomJct.InternalJctObj
				mvarInternalType = mvarScreen

			Case JunctionTypeEnum.HEAT_EXCH
				mvarHeatExch = CustomJct.InternalJctObj
				mvarInternalType = mvarHeatExch

			Case JunctionTypeEnum.SPRAY
				mvarSpray = CustomJct.InternalJctObj
				mvarInternalType = mvarSpray

			Case JunctionTypeEnum.PUMP
				mvarPump = CustomJct.InternalJctObj
				mvarInternalType = mvarPump

			Case JunctionTypeEnum.GENCOMP
				mvarGenComp = CustomJct.InternalJctObj
				mvarInternalType = mvarGenComp

			Case JunctionTypeEnum.RELIEF_VALVE
				mvarReliefValve = CustomJct.InternalJctObj
				mvarInternalType = mvarReliefValve

			Case JunctionTypeEnum.SEPARATOR_JCT
				mvarSeparator = CustomJct.InternalJctObj
				mvarInternalType = mvarSeparator

			Case JunctionTypeEnum.THREE_WAY_VALVE
				mvarThreeWayValve = CustomJct.InternalJctObj
				mvarInternalType = mvarThreeWayValve

		End Select
	End Function

	Public Sub SetLoadFlagForObj(ByRef LoadFlagValue As Integer)
		'Set the flag that the internal object should have its

		LoadFlag = CBool(LoadFlagValue)
	End Sub

	''' <summary>
	''' Keeps at most one group per cost type in 1-based arrays. An empty name removes that type's
	''' entry, and a non-empty name renames the entry or appends a new one. An empty name for a type
	''' not held changes nothing.
	''' </summary>
	Public Sub SetMaxCostGroup(ByRef MaxCostGrpType As GlobalDeclarations.optobjCostTypeEnum, ByRef GroupName As String)
		Dim Index As Integer
		Dim ArrayIndex As Integer

		'Remove it
		For Index = 1 To mvarNumMaxCostGps
			If mvarMaxCostGroupType(Index) = MaxCostGrpType Then
				ArrayIndex = Index
				Exit For
			End If
		Next Index

		' ArrayIndex stays 0 when the type is not found.
		If ArrayIndex > 0 And EmptyString(GroupName) Then
			'Remove from the array
			For Index = ArrayIndex To mvarNumMaxCostGps - 1
				mvarMaxCostGroupType(Index) = mvarMaxCostGroupType(Index + 1)
				mvarMaxCostGroupName(Index) = mvarMaxCostGroupName(Index + 1)
			Next Index
			mvarNumMaxCostGps = mvarNumMaxCostGps - 1
			ReDim Preserve mvarMaxCostGroupType(mvarNumMaxCostGps)
			ReDim Preserve mvarMaxCostGroupName(mvarNumMaxCostGps)

		ElseIf Not EmptyString(GroupName) Then
			'Modify
			If ArrayIndex > 0 Then
				mvarMaxCostGroupName(ArrayIndex) = GroupName
			Else
				mvarNumMaxCostGps = mvarNumMaxCostGps + 1
				ReDim Preserve mvarMaxCostGroupType(mvarNumMaxCostGps)
				ReDim Preserve mvarMaxCostGroupName(mvarNumMaxCostGps)
				mvarMaxCostGroupType(mvarNumMaxCostGps) = MaxCostGrpType
				mvarMaxCostGroupName(mvarNumMaxCostGps) = GroupName
			End If
		End If
	End Sub

	Public Sub TransferNonCustomInfo(ByRef CustJct As CustomJct)

		'Transfer objects name info into a non-custom ComponentName
		' used in CopySingleComp, JctCopy, _initialize
		'The CustJct contains the internal object name info
		'On return, the original object is unchanged and the
		' CustJct contains the updated names; the external end the
		' UpdateOnScreen is used to make the source code consistent

		If EXE_Mode Then On Error Resume Next

		'Object level must transfer non-Jct object "custom" to Custom object
		mvarInternalType.TransferNonCustomJctType(CustJct)

	End Sub
End Class
