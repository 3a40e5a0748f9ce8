' Rebuilds the Goal Seek and Control listing on the input form's general tab from the goals and
' variables in GSCManager, the scenario's PipeObj and JctObj arrays, and MaxPipeIndex and
' MaxJctIndex. The solver setup runs first and must succeed. The tab page is then added or removed
' to match GSCEnabled, and only the enabled state goes on to fill the list. The list gets plain
' counts, then every variable and every goal in stored order, then a special report. That report
' groups applied goals by kind and sorts each group, and traces each linked applied variable back
' to the unlinked applied variable at the root of its chain, so each root is listed with its
' direct and indirect followers.
Option Strict Off
Option Explicit On

Imports DevExpress.XtraTab

Partial Module ModelData_Mod

	''' <summary>
	''' Takes no arguments and returns nothing; its input is module-level and form state, and its
	''' output is the contents and visibility of LST_GeneralGSC and whether its tab page is present.
	''' </summary>
	Friend Sub FillMDGSC()

		Dim PipeIndex As Integer
		Dim NumberAndName As String
		Dim JctIndex As Integer
		Dim I As Integer
		Dim PE As Integer
		Dim V1 As Integer
        Dim HasGSCTab As Boolean

        Dim SG As Integer
		Dim AppliedPipeGoalCnt As Integer
		' The goal arrays start with a bound of 1 and are re-dimensioned once the applied-goal
		' count is known; slot 0 of each is never filled, because the fill counters start at 1.
		Dim AppliedPipeGoalSort(1) As Integer
		Dim AppliedPipeGoalPipeNo(1) As Integer
        Dim AppliedJctGoalCnt As Integer
		Dim AppliedJctGoalSort(1) As Integer
		Dim AppliedJctGoalJctNo(1) As Integer

		Dim GroupGoalCnt As Integer
		Dim GroupGoalSum(1) As Integer
		Dim GroupGoalName(1) As String
		Dim MMGroupGoalCnt As Integer
		Dim MMGroupGoal(1) As Integer
		Dim MMGroupGoalName(1) As String

		Dim Change As Boolean
		Dim L1 As Integer
		Dim L2 As Integer
		'UPGRADE_WARNING: Array has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="93188FF5-E071-44D5-8128-4693B67A5E84"'
		Dim Pipe() As Integer
		'UPGRADE_WARNING: Array has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="93188FF5-E071-44D5-8128-4693B67A5E84"'
		Dim PipeNo() As Integer
		'UPGRADE_WARNING: Array has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="93188FF5-E071-44D5-8128-4693B67A5E84"'
		Dim JctPipe() As Integer
		'UPGRADE_WARNING: Array has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="93188FF5-E071-44D5-8128-4693B67A5E84"'
		Dim JctNo() As Integer
		Dim AppliedVariablePipe As Boolean
		Dim AppliedVariableJct As Boolean
		Dim AdjustedLinkedPipeVariables As Boolean
		Dim AdjustedLinkedJctVariables As Boolean

		' When EXE_Mode is set, a runtime error skips to the next statement, so a failed lookup or
		' conversion leaves a line missing or wrong instead of stopping the listing.
		If EXE_Mode Then On Error Resume Next

		' If solver setup reports failure the method leaves at once, before the tab or list are
		' touched, so both keep whatever state the previous call left.
		If GSCManager.SetupSolver(NumberAndName) = False Then Exit Sub


		'get HasGSCTab flag
		If FORMInput.TAB_MDGeneral.TabPages.Contains(FORMInput.TAB_MDGeneral.TabPageFromKey("TAB_GoalSeekControl")) Then
			HasGSCTab = True
		Else
			HasGSCTab = False
		End If

		' A page is built only when GSC is enabled and no page exists yet, so repeated calls never
		' stack a second page.
		If GSCEnabled And Not HasGSCTab Then
			Dim TB As RENVEVIATab
			Dim TP As RENVEVIATabPage
			TB = FORMInput.TAB_MDGeneral
			TP = New RENVEVIATabPage

			' The new page takes the existing list control as its child, and docking it to fill
			' sizes the list with the page; Tag holds the screen population code as text.
			With TP
				.Name = "TAB_GoalSeekControl"
				.Text = "Goal Seek and Control"
				.Tag = ToSTR(ScreenPopulation.POP_GoalSeekAndControl)
				.Padding = New Padding(8)
				.Controls.Add(FORMInput.LST_GeneralGSC)
				.BackColor = SystemColors.Control
			End With

			FORMInput.LST_GeneralGSC.Dock = DockStyle.Fill
			FORMInput.LST_GeneralGSC.Visible = True
            TB.TabPages.Add(TP)
			TB = Nothing

		Else
			' Disabling removes the page and hides the list but leaves its items in place; they
			' are cleared the next time the method runs with GSC enabled.
			If Not GSCEnabled And HasGSCTab Then
                RemoveTabFromTabStrip(FORMInput.TAB_MDGeneral, "TAB_GoalSeekControl")

                FORMInput.LST_GeneralGSC.Visible = False
            End If

        End If


		' From here on the tab page is known to exist and the list is filled.
		If Not GSCEnabled Then Exit Sub

		With FORMInput.LST_GeneralGSC
			' Cleared on each run so the list shows only the current state of GSCManager.
			.Items.Clear()
			.Items.Add("Total Number of Variables = " & ToSTR(GSCManager.NumVariables))
			.Items.Add("Total Number of Applied, Unlinked Variables In This Scenario = " & ToSTR(GSCManager.NumAppliedUniqueVariables(True)))
			.Items.Add("Total Number of Goals = " & ToSTR(GSCManager.NumGoals))
			.Items.Add("Total Number of Applied Goals In This Scenario = " & ToSTR(GSCManager.NumAppliedGoals(True)))
			.Items.Add("")

			If GSCManager.NumVariables > 0 Then .Items.Add("=============== VARIABLES ===============")

			' Variables are numbered from 1; with none, the loop body never runs and no VARIABLES
			' header was written above.
			For I = 1 To GSCManager.NumVariables
				.Items.Add("")
				.Items.Add("Variable #" & ToSTR(I))

				NumberAndName = "Applied: "
				If GSCManager.VariableObj(I).Apply Then
					NumberAndName = NumberAndName & "Yes"
				Else
					NumberAndName = NumberAndName & "No"
				End If
				.Items.Add(NumberAndName)

				' Both indexes are reset for each variable, so the friction-model line further
				' down appears only for a pipe variable found in the scenario; a junction variable
				' leaves PipeIndex at 0.
				JctIndex = 0
				PipeIndex = 0
				' A positive object type marks a junction variable; zero or below is handled as a
				' pipe.
				If GSCManager.VariableObj(I).ObjectType > 0 Then
					JctIndex = JctIndexFromTag(GSCManager.VariableObj(I).ObjectTag)
					' An index of 0 means the tag is not in this scenario, so the stored tag and
					' the variable's own object type are shown instead of the live junction.
					If JctIndex > 0 Then
						NumberAndName = JunctionTypeText(JctObj(JctIndex).JctType) & " Junction: "
						NumberAndName = NumberAndName & JctObj(JctIndex).NumberAndName(True, 1, True)
					Else
						NumberAndName = JunctionTypeText(GSCManager.VariableObj(I).ObjectType) & " Junction: "
						NumberAndName = NumberAndName & GSCManager.VariableObj(I).ObjectTag & " (not in this scenario)"
					End If
				Else
					PipeIndex = PipeIndexFromTag(GSCManager.VariableObj(I).ObjectTag)
					NumberAndName = "Pipe: "
					If PipeIndex > 0 Then
						NumberAndName = NumberAndName & PipeObj(PipeIndex).NumberAndName(True, 1, True)
					Else
						NumberAndName = NumberAndName & GSCManager.VariableObj(I).ObjectTag & " (not in this scenario)"
					End If

				End If
				.Items.Add(NumberAndName)

				NumberAndName = "Parameter: "
				NumberAndName = NumberAndName & GetGSCVarText(GSCManager.VariableObj(I).ObjectType, GSCManager.VariableObj(I).ParameterType)
				.Items.Add(NumberAndName)

				If PipeIndex > 0 Then
					' Only the friction-factor parameter of a pipe gets the extra line naming that
					' pipe's roughness model.
					If GSCManager.VariableObj(I).ParameterType = PipeGSCParamType.eResult_PipeFrictionFactor Then
						NumberAndName = "Pipe Friction Model: "
						NumberAndName = NumberAndName & GetRoughText(PipeObj(PipeIndex).RoughnessType)
						.Items.Add(NumberAndName)
					End If
				End If


				' The Linked line is written only when LinkTag is positive, so an unlinked
				' variable gets no line. The lookups below overwrite JctIndex and PipeIndex, but
				' the friction check that reads PipeIndex has already run.
				NumberAndName = "Linked: "
				If GSCManager.VariableObj(I).ObjectType > 0 Then
					If GSCManager.VariableObj(I).LinkTag > 0 Then
						JctIndex = JctIndexFromTag(GSCManager.VariableObj(I).LinkTag)
						If JctIndex > 0 Then
							NumberAndName = NumberAndName & "to "
							NumberAndName = NumberAndName & JunctionTypeText(JctObj(JctIndex).JctType)
							NumberAndName = NumberAndName & " Junction " & JctObj(JctIndex).NumberAndName(True, 1, True)
						Else
							NumberAndName = NumberAndName & "to Junction " & ToSTR(GSCManager.VariableObj(I).LinkTag) & ", not in this scenario"
						End If
						.Items.Add(NumberAndName)
					End If
				Else
					If GSCManager.VariableObj(I).LinkTag > 0 Then
						PipeIndex = PipeIndexFromTag(GSCManager.VariableObj(I).LinkTag)
						If PipeIndex > 0 Then
							NumberAndName = NumberAndName & "to Pipe " & PipeObj(PipeIndex).NumberAndName(True, 1, True)
						Else
							NumberAndName = NumberAndName & "to Pipe " & ToSTR(GSCManager.VariableObj(I).LinkTag) & ", not in this scenario"
						End If
						.Items.Add(NumberAndName)
					End If
				End If


			Next I

			If GSCManager.NumGoals > 0 Then
				.Items.Add("")
				.Items.Add("================ GOALS ===============")
			End If

			' Goals are listed in stored order, each with its 1-based position as Goal #, the same
			' number the special report prints later.
			For I = 1 To GSCManager.NumGoals
				.Items.Add("")
				.Items.Add("Goal #" & ToSTR(I))

				NumberAndName = "Applied: "
				If GSCManager.GoalObj(I).Apply Then
					NumberAndName = NumberAndName & "Yes"
				Else
					NumberAndName = NumberAndName & "No"
				End If
				.Items.Add(NumberAndName)

				NumberAndName = "Goal Type: "
				If GSCManager.GoalObj(I).Differential Then
					NumberAndName = NumberAndName & "Differential"
				Else
					NumberAndName = NumberAndName & "Point"
				End If
				.Items.Add(NumberAndName)

				NumberAndName = "Object Type and ID: "

				' Object1Tag is text: group goals show it as the group name, while pipe and
				' junction goals convert it to a number for the index lookup. Every object type
				' not named here falls to Case Else and is treated as a junction.
				Select Case GSCManager.GoalObj(I).ObjectType
					Case eGSCGoalObject.eGroupMaxMin
						NumberAndName = NumberAndName & "Group Max/Min, " & GSCManager.GoalObj(I).Object1Tag
					Case eGSCGoalObject.eGroupSum
						NumberAndName = NumberAndName & "Group Sum, " & GSCManager.GoalObj(I).Object1Tag
					Case eGSCGoalObject.ePipe
						PipeIndex = PipeIndexFromTag(CInteger(GSCManager.GoalObj(I).Object1Tag, False))
						NumberAndName = NumberAndName & "Pipe, "
						If PipeIndex > 0 Then
							NumberAndName = NumberAndName & PipeObj(PipeIndex).NumberAndName(True, 1, True)
						Else
							NumberAndName = NumberAndName & GSCManager.GoalObj(I).Object1Tag & " (not in this scenario)"
						End If
						Select Case GSCManager.GoalObj(I).Object1Location
							Case PipeEndType.Inlet
								NumberAndName = NumberAndName & ", Inlet"
							Case PipeEndType.Outlet
								NumberAndName = NumberAndName & ", Outlet"
						End Select
					Case Else
						JctIndex = JctIndexFromTag(CInteger(GSCManager.GoalObj(I).Object1Tag, False))
						NumberAndName = NumberAndName & JunctionTypeText(GSCManager.GoalObj(I).ObjectType)
						If JctIndex > 0 Then
							NumberAndName = NumberAndName & ", " & JctObj(JctIndex).NumberAndName(True, 1, True)
						Else
							NumberAndName = NumberAndName & GSCManager.GoalObj(I).Object1Tag & " (not in this scenario)"
						End If
						Select Case GSCManager.GoalObj(I).Object1Location
							Case PipeEndType.Inlet
								NumberAndName = NumberAndName & ", Inlet"
							Case PipeEndType.Outlet
								NumberAndName = NumberAndName & ", Outlet"
						End Select
				End Select

				.Items.Add(NumberAndName)

				' A differential goal has a second object, which is read as a pipe or a junction
				' according to the first object's type.
				If GSCManager.GoalObj(I).Differential Then
					NumberAndName = "Second Object ID: "

					If GSCManager.GoalObj(I).ObjectType = eGSCGoalObject.ePipe Then
						PipeIndex = PipeIndexFromTag(CInteger(GSCManager.GoalObj(I).Object2Tag, False))
						NumberAndName = NumberAndName & "Pipe, "
						If PipeIndex > 0 Then
							NumberAndName = NumberAndName & PipeObj(PipeIndex).NumberAndName(True, 1, True)
						Else
							NumberAndName = NumberAndName & GSCManager.GoalObj(I).Object2Tag & " (not in this scenario)"
						End If
						Select Case GSCManager.GoalObj(I).Object2Location
							Case PipeEndType.Inlet
								NumberAndName = NumberAndName & ", Inlet"
							Case PipeEndType.Outlet
								NumberAndName = NumberAndName & ", Outlet"
						End Select
					Else
						JctIndex = JctIndexFromTag(CInteger(GSCManager.GoalObj(I).Object2Tag, False))
						NumberAndName = NumberAndName & JunctionTypeText(GSCManager.GoalObj(I).ObjectType)
						If JctIndex > 0 Then
							NumberAndName = NumberAndName & JctObj(JctIndex).NumberAndName(True, 1, True)
						Else
							NumberAndName = NumberAndName & GSCManager.GoalObj(I).Object2Tag & " (not in this scenario)"
						End If
						Select Case GSCManager.GoalObj(I).Object2Location
							Case PipeEndType.Inlet
								NumberAndName = NumberAndName & ", Inlet"
							Case PipeEndType.Outlet
								NumberAndName = NumberAndName & ", Outlet"
						End Select
					End If
					.Items.Add(NumberAndName)
				End If

				NumberAndName = "Parameter: "
				' Group max/min goals take their parameter text from GroupMaxMinJctType rather
				' than from the object type.
				If GSCManager.GoalObj(I).ObjectType = eGSCGoalObject.eGroupMaxMin Then
					NumberAndName = NumberAndName & GetGSCGoalText(GSCManager.GoalObj(I).GroupMaxMinJctType, GSCManager.GoalObj(I).ParameterType)
				Else
					NumberAndName = NumberAndName & GetGSCGoalText(GSCManager.GoalObj(I).ObjectType, GSCManager.GoalObj(I).ParameterType)
				End If

				' An operator other than these three adds no symbol, so the value follows the
				' parameter text directly.
				Select Case GSCManager.GoalObj(I).GoalOperator
					Case GSCGoalOperator.eEqual
						NumberAndName = NumberAndName & " = "
					Case GSCGoalOperator.eGreaterThanOrEqual
						NumberAndName = NumberAndName & " >= "
					Case GSCGoalOperator.eLessThanOrEqual
						NumberAndName = NumberAndName & " <= "
				End Select

				NumberAndName = NumberAndName & ToSTR(GSCManager.GoalObj(I).GoalValue)

				' Units are appended only when UnitsExist accepts the stored unit text.
				If UnitsExist(GSCManager.GoalObj(I).GoalValueUnits) Then
					NumberAndName = NumberAndName & " " & GSCManager.GoalObj(I).GoalValueUnits
				End If
				.Items.Add(NumberAndName)

			Next I

		End With


		' All four bucket arrays are sized alike to the applied-goal count from GSCManager, taken
		' here with False rather than the True used in the summary line. The counters are then
		' reset to 0 and reused as fill positions starting at 1.
		AppliedPipeGoalCnt = GSCManager.NumAppliedGoals(False)
		AppliedJctGoalCnt = AppliedPipeGoalCnt
		GroupGoalCnt = AppliedPipeGoalCnt
		MMGroupGoalCnt = AppliedPipeGoalCnt

		ReDim AppliedPipeGoalSort(AppliedPipeGoalCnt)
		ReDim AppliedPipeGoalPipeNo(AppliedPipeGoalCnt)
		ReDim AppliedJctGoalSort(AppliedJctGoalCnt)
		ReDim AppliedJctGoalJctNo(AppliedJctGoalCnt)
		ReDim GroupGoalSum(GroupGoalCnt)
		ReDim GroupGoalName(GroupGoalCnt)
		ReDim MMGroupGoal(MMGroupGoalCnt)
		ReDim MMGroupGoalName(MMGroupGoalCnt)

		AppliedPipeGoalCnt = 0
		AppliedJctGoalCnt = 0
		MMGroupGoalCnt = 0
		GroupGoalCnt = 0

		' Each applied goal lands in one bucket. Case order matters: ePipe is tested before Case
		' Is > 0, and the two group cases are reached only by object types that are not positive.
		' Pipe and junction buckets store the numeric Object1Tag beside the goal's position; group
		' buckets store the group name.
		For PE = 1 To GSCManager.NumGoals
			With GSCManager.GoalObj(PE)
				If .Apply Then

					Select Case .ObjectType
						Case eGSCGoalObject.ePipe
							AppliedPipeGoalCnt = AppliedPipeGoalCnt + 1
							AppliedPipeGoalSort(AppliedPipeGoalCnt) = PE
							AppliedPipeGoalPipeNo(AppliedPipeGoalCnt) = CInteger(.Object1Tag, False)
						Case Is > 0
							AppliedJctGoalCnt = AppliedJctGoalCnt + 1
							AppliedJctGoalSort(AppliedJctGoalCnt) = PE
							AppliedJctGoalJctNo(AppliedJctGoalCnt) = CInteger(.Object1Tag, False)
						Case eGSCGoalObject.eGroupSum
							GroupGoalCnt = GroupGoalCnt + 1
							GroupGoalSum(GroupGoalCnt) = PE
							GroupGoalName(GroupGoalCnt) = .Object1Tag
						Case eGSCGoalObject.eGroupMaxMin
							MMGroupGoalCnt = MMGroupGoalCnt + 1
							MMGroupGoal(MMGroupGoalCnt) = PE
							MMGroupGoalName(MMGroupGoalCnt) = .Object1Tag
					End Select

				End If
			End With
		Next PE


		' An empty bucket is released, and the count checks further down skip its report section.
		' Otherwise the array is trimmed to its count and reordered by pipe number, with the goal
		' positions moved in step. For example, goal 3 on pipe 12 keeps 3 paired with 12 wherever
		' that pair lands.
		If AppliedPipeGoalCnt = 0 Then
			AppliedPipeGoalSort = Nothing
			AppliedPipeGoalPipeNo = Nothing
		Else
			ReDim Preserve AppliedPipeGoalSort(AppliedPipeGoalCnt)
			ReDim Preserve AppliedPipeGoalPipeNo(AppliedPipeGoalCnt)
			Sort_Integer_Array_With_IntegerData(AppliedPipeGoalPipeNo, AppliedPipeGoalSort, AppliedPipeGoalCnt, False)
		End If

		If AppliedJctGoalCnt = 0 Then
			AppliedJctGoalSort = Nothing
			AppliedJctGoalJctNo = Nothing
		Else
            ReDim Preserve AppliedJctGoalSort(AppliedJctGoalCnt)
            ReDim Preserve AppliedJctGoalJctNo(AppliedJctGoalCnt)
			Sort_Integer_Array_With_IntegerData(AppliedJctGoalJctNo, AppliedJctGoalSort, AppliedJctGoalCnt, False)
		End If

		' The group sum and max/min buckets are ordered by group name, carrying their goal
		' positions along in the same way.
		If GroupGoalCnt = 0 Then
			GroupGoalSum = Nothing
			GroupGoalName = Nothing
		Else
			ReDim Preserve GroupGoalSum(GroupGoalCnt)
			ReDim Preserve GroupGoalName(GroupGoalCnt)
			Sort_String_Array_With_IntegerData(GroupGoalName, GroupGoalSum, GroupGoalCnt)
		End If

		If MMGroupGoalCnt = 0 Then
			MMGroupGoal = Nothing
			MMGroupGoalName = Nothing
		Else
			ReDim Preserve MMGroupGoal(MMGroupGoalCnt)
			ReDim Preserve MMGroupGoalName(MMGroupGoalCnt)
			Sort_String_Array_With_IntegerData(MMGroupGoalName, MMGroupGoal, MMGroupGoalCnt)
		End If


		' Pipe and JctPipe hold one link code per scenario index. 100000 means not an applied
		' variable, or not yet resolved. 0 marks an applied, unlinked root. A value from 1 to
		' 99999 is a direct link to that root's number, and a negative value is an indirect link
		' whose root is the absolute value. The 99999 bound in the tests below is what separates a
		' link number from the sentinel.
		ReDim Pipe(MaxPipeIndex)
		ReDim PipeNo(MaxPipeIndex)
		ReDim JctPipe(MaxJctIndex)
		ReDim JctNo(MaxJctIndex)

		AdjustedLinkedPipeVariables = False
		AdjustedLinkedJctVariables = False
		AppliedVariablePipe = False
		AppliedVariableJct = False

		' PipeNo and JctNo keep each index's object Number beside its code, since the later sort
		' reorders both arrays and the report must find objects again by number.
		For PE = 1 To MaxPipeIndex
			PipeNo(PE) = PipeObj(PE).Number
			Pipe(PE) = 100000
		Next PE

		For PE = 1 To MaxJctIndex
			JctNo(PE) = JctObj(PE).Number
			JctPipe(PE) = 100000
		Next PE


		With GSCManager
			' First pass: every applied, unlinked variable is marked as a root with code 0; a
			' positive object type is a junction, as in the listing above.
			For PE = 1 To .NumVariables
				With .VariableObj(PE)
					If .Apply And .LinkTag = 0 Then
						Select Case .ObjectType
							Case eGSCVarObject.ePipe
								PipeIndex = PipeIndexFromTag(.ObjectTag)
								Pipe(PipeIndex) = 0
								AppliedVariablePipe = True
							Case Is > 0
								JctIndex = JctIndexFromTag(.ObjectTag)
								JctPipe(JctIndex) = 0
								AppliedVariableJct = True
						End Select
					End If

				End With
			Next PE
		End With

		With GSCManager
			' Second pass: an applied linked variable whose target is already a root stores its
			' LinkTag as a direct link, while one whose target is itself linked stays at 100000
			' for now. The Adjusted flags record that any link exists, which also picks the report
			' headings.
			For PE = 1 To .NumVariables
				With .VariableObj(PE)
					If .Apply And .LinkTag > 0 Then
						Select Case .ObjectType
							Case eGSCVarObject.ePipe
								AdjustedLinkedPipeVariables = True
								PipeIndex = PipeIndexFromTag(.ObjectTag)
								If Pipe(PipeIndex) > 99999 Then
									L1 = PipeIndexFromTag(.LinkTag)
									If Pipe(L1) = 0 Then Pipe(PipeIndex) = .LinkTag
								End If
							Case Is > 0
								AdjustedLinkedJctVariables = True
								JctIndex = JctIndexFromTag(.ObjectTag)
								If JctPipe(JctIndex) > 99999 Then
									L2 = JctIndexFromTag(.LinkTag)
									If JctPipe(L2) = 0 Then JctPipe(JctIndex) = .LinkTag
								End If
						End Select

					End If

				End With
			Next PE
		End With

		' Resolution repeats until a full pass changes nothing. An unresolved entry takes the
		' negated code of a directly linked target, or copies a target's negative code, so every
		' later step in a chain carries minus the root number. Example: pipe 4 is a root (0), pipe
		' 9 links to 4 (code 4), pipe 11 links to 9 and gets -4, and pipe 15 linking to 11 also
		' gets -4. Each change resolves an entry for good, so the loop ends; chains that never
		' reach a root stay at 100000 and are not reported.
		If AdjustedLinkedJctVariables Or AdjustedLinkedPipeVariables Then
			With GSCManager

				Do
					Change = False
					For PE = 1 To .NumVariables
						With .VariableObj(PE)
							If .Apply And .LinkTag > 0 Then
								Select Case .ObjectType
									Case eGSCVarObject.ePipe
										PipeIndex = PipeIndexFromTag(.ObjectTag)
										If Pipe(PipeIndex) > 99999 Then
											L1 = PipeIndexFromTag(.LinkTag)
											If Pipe(L1) > 0 And Pipe(L1) <= 99999 Then
												Pipe(PipeIndex) = -Pipe(L1)
												Change = True
											ElseIf Pipe(L1) < 0 Then
												Pipe(PipeIndex) = Pipe(L1)
												Change = True
											End If
										End If
									Case Is > 0
										JctIndex = JctIndexFromTag(.ObjectTag)
										If JctPipe(JctIndex) > 99999 Then
											L2 = JctIndexFromTag(.LinkTag)
											If JctPipe(L2) > 0 And JctPipe(L2) <= 99999 Then
												JctPipe(JctIndex) = -JctPipe(L2)
												Change = True
											ElseIf JctPipe(L2) < 0 Then
												JctPipe(JctIndex) = JctPipe(L2)
												Change = True
											End If
										End If
								End Select

							End If

						End With
					Next PE


				Loop Until Change = False
			End With
		End If


		' Both code arrays are sorted by object number with the codes moved in step, so roots are
		' reported in number order. After this, a position no longer matches PipeObj or JctObj
		' order, which is why the report looks objects up by number.
		Sort_Integer_Array_With_IntegerData(PipeNo, Pipe, MaxPipeIndex, True)
		Sort_Integer_Array_With_IntegerData(JctNo, JctPipe, MaxJctIndex, True)


		With FORMInput.LST_GeneralGSC
			.Items.Add("")
			.Items.Add("")
			.Items.Add("============== SPECIAL GSC REPORT ===============")
			.Items.Add("")

			If AppliedVariablePipe Then

				.Items.Add("")

				If AdjustedLinkedPipeVariables Then
					.Items.Add("===== UNLINKED APPLIED PIPE VARIABLES AND LINKS TO EACH PIPE ======")
				Else
					.Items.Add("===== APPLIED PIPE VARIABLES LISTED IN ORDER ======")
				End If

				.Items.Add("")

				' Each root is matched against every entry: a code equal to the root's number is a
				' direct link, and its negative is an indirect one. With root 4 above, code 4
				' picks up pipe 9 and code -4 picks up pipes 11 and 15, so V1 ends at 3.
				For PE = 1 To MaxPipeIndex
					If Pipe(PE) = 0 Then
						PipeIndex = PipeIndexFromTag(PipeNo(PE))
						NumberAndName = "Pipe: "
						NumberAndName = NumberAndName & PipeObj(PipeIndex).NumberAndName(True, 1, True)
						.Items.Add(NumberAndName)

						V1 = 0
						' Follower lists appear only when some applied pipe variable is linked;
						' otherwise only the roots are listed.
						If AdjustedLinkedPipeVariables Then

							.Items.Add(vbTab & "Other Pipes Linked Directly or Indirectly to Pipe " & PipeObj(PipeIndex).NumberAndName(True, 1, True) & ": ")
							For SG = 1 To MaxPipeIndex
								Select Case Pipe(SG)
									Case PipeNo(PE)
										L1 = PipeIndexFromTag(PipeNo(SG))
										NumberAndName = vbTab & PipeObj(L1).NumberAndName(True, 1, True)
										NumberAndName = NumberAndName & " (Direct)"
										.Items.Add(NumberAndName)
										V1 = V1 + 1
									Case -PipeNo(PE)
										L1 = PipeIndexFromTag(PipeNo(SG))
										L1 = PipeIndexFromTag(PipeNo(SG))
										NumberAndName = vbTab & PipeObj(L1).NumberAndName(True, 1, True)
										NumberAndName = NumberAndName & " (Indirect)"
										.Items.Add(NumberAndName)
										V1 = V1 + 1
								End Select

							Next SG

							If V1 = 0 Then
								NumberAndName = vbTab & "None"
							Else
								NumberAndName = vbTab & "Total linked pipes = " & CStr(V1)
							End If
							.Items.Add(NumberAndName)
							.Items.Add("")
						End If
					End If

				Next PE
			End If

			If AppliedVariableJct Then

				.Items.Add("")

				If AdjustedLinkedJctVariables Then
					.Items.Add("===== UNLINKED APPLIED JUNCTION VARIABLES AND LINKS TO EACH JUNCTION ======")
				Else
					.Items.Add("===== APPLIED JUNCTION VARIABLES LISTED IN ORDER ======")
				End If

				.Items.Add("")

				' Junction roots and their followers are found the same way, from JctPipe and
				' JctNo.
				For PE = 1 To MaxJctIndex
					If JctPipe(PE) = 0 Then
						JctIndex = JctIndexFromTag(JctNo(PE))
						NumberAndName = "Junction: "
						NumberAndName = NumberAndName & JctObj(JctIndex).NumberAndName(True, 1, True)
						.Items.Add(NumberAndName)

						V1 = 0
						If AdjustedLinkedJctVariables Then

							.Items.Add(vbTab & "Other Junctions Linked Directly or Indirectly to Junction " & JctObj(JctIndex).NumberAndName(True, 1, True) & ": ")
							For SG = 1 To MaxJctIndex
								Select Case JctPipe(SG)
									Case JctNo(PE)
										L2 = JctIndexFromTag(JctNo(SG))
										NumberAndName = vbTab & JctObj(L2).NumberAndName(True, 1, True)
										NumberAndName = NumberAndName & " (Direct)"
										.Items.Add(NumberAndName)
										V1 = V1 + 1
									Case -JctNo(PE)
										L2 = JctIndexFromTag(JctNo(SG))
										L2 = JctIndexFromTag(JctNo(SG))
										NumberAndName = vbTab & JctObj(L2).NumberAndName(True, 1, True)
										NumberAndName = NumberAndName & " (Indirect)"
										.Items.Add(NumberAndName)
										V1 = V1 + 1
								End Select

							Next SG

							If V1 = 0 Then
								NumberAndName = vbTab & "None"
							Else
								NumberAndName = vbTab & "Total linked junctions = " & CStr(V1)
							End If
							.Items.Add(NumberAndName)
							.Items.Add("")
						End If
					End If

				Next PE
			End If

			.Items.Add("")

			' Applied pipe goals print in the bucket's sorted order; PE recovers each goal's
			' stored position, shown as Goal # to match the first listing.
			If AppliedPipeGoalCnt > 0 Then

				.Items.Add("")
				.Items.Add("===== APPLIED PIPE GOALS LISTED IN ORDER ======")
				.Items.Add("")

				For SG = 1 To AppliedPipeGoalCnt

					PE = AppliedPipeGoalSort(SG)

					' Unlike the first listing, a pipe not in this scenario leaves only the label
					' and the end location here.
					PipeIndex = PipeIndexFromTag(CInt(GSCManager.GoalObj(PE).Object1Tag))
					NumberAndName = "Pipe: "
					If PipeIndex > 0 Then
						NumberAndName = NumberAndName & PipeObj(PipeIndex).NumberAndName(True, 1, True)
					End If
					Select Case GSCManager.GoalObj(PE).Object1Location
						Case PipeEndType.Inlet
							NumberAndName = NumberAndName & ", Inlet"
						Case PipeEndType.Outlet
							NumberAndName = NumberAndName & ", Outlet"
					End Select
					.Items.Add(NumberAndName)

					If GSCManager.GoalObj(PE).Differential Then
						PipeIndex = PipeIndexFromTag(CInt(GSCManager.GoalObj(PE).Object2Tag))
						NumberAndName = "Second Pipe: "
						If PipeIndex > 0 Then
							NumberAndName = NumberAndName & PipeObj(PipeIndex).NumberAndName(True, 1, True)
						End If
						Select Case GSCManager.GoalObj(PE).Object2Location
							Case PipeEndType.Inlet
								NumberAndName = NumberAndName & ", Inlet"
							Case PipeEndType.Outlet
								NumberAndName = NumberAndName & ", Outlet"
						End Select
						.Items.Add(NumberAndName)

					End If

					.Items.Add("Goal #" & CStr(PE))

					NumberAndName = "Goal Type: "
					If GSCManager.GoalObj(PE).Differential Then
						NumberAndName = NumberAndName & "Differential"
					Else
						NumberAndName = NumberAndName & "Point"
					End If
					.Items.Add(NumberAndName)

					NumberAndName = "Parameter: "
					If GSCManager.GoalObj(PE).ObjectType = eGSCGoalObject.eGroupMaxMin Then
						NumberAndName = NumberAndName & GetGSCGoalText(GSCManager.GoalObj(PE).GroupMaxMinJctType, GSCManager.GoalObj(PE).ParameterType)
					Else
						NumberAndName = NumberAndName & GetGSCGoalText(GSCManager.GoalObj(PE).ObjectType, GSCManager.GoalObj(PE).ParameterType)
					End If

					Select Case GSCManager.GoalObj(PE).GoalOperator
						Case GSCGoalOperator.eEqual
							NumberAndName = NumberAndName & " = "
						Case GSCGoalOperator.eGreaterThanOrEqual
							NumberAndName = NumberAndName & " >= "
						Case GSCGoalOperator.eLessThanOrEqual
							NumberAndName = NumberAndName & " <= "
					End Select
					' GoalValue is joined with & directly here, not through ToSTR as in the first
					' listing.
					NumberAndName = NumberAndName & GSCManager.GoalObj(PE).GoalValue
					If UnitsExist(GSCManager.GoalObj(PE).GoalValueUnits) Then
						NumberAndName = NumberAndName & " " & GSCManager.GoalObj(PE).GoalValueUnits
					End If
					.Items.Add(NumberAndName)

					.Items.Add("")

				Next SG
			End If


			If AppliedJctGoalCnt > 0 Then

				.Items.Add("")
				.Items.Add("===== APPLIED JUNCTION GOALS LISTED IN ORDER ======")
				.Items.Add("")

				For SG = 1 To AppliedJctGoalCnt

					PE = AppliedJctGoalSort(SG)

					' Junction goals follow the pipe section's layout, taking names from JctObj.
					JctIndex = JctIndexFromTag(CInt(GSCManager.GoalObj(PE).Object1Tag))
					NumberAndName = "Jct: "
					If JctIndex > 0 Then
						NumberAndName = NumberAndName & JctObj(JctIndex).NumberAndName(True, 1, True)
					End If
					Select Case GSCManager.GoalObj(PE).Object1Location
						' NotAtEnd adds nothing, the same as any location value not listed.
						Case PipeEndType.NotAtEnd
						Case PipeEndType.Inlet
							NumberAndName = NumberAndName & ", Inlet"
						Case PipeEndType.Outlet
							NumberAndName = NumberAndName & ", Outlet"
					End Select
					.Items.Add(NumberAndName)

					If GSCManager.GoalObj(PE).Differential Then
						JctIndex = JctIndexFromTag(CInt(GSCManager.GoalObj(PE).Object2Tag))
						NumberAndName = "Second Jct: "
						If JctIndex > 0 Then
							NumberAndName = NumberAndName & JctObj(JctIndex).NumberAndName(True, 1, True)
						End If
						Select Case GSCManager.GoalObj(PE).Object2Location
							Case PipeEndType.NotAtEnd
							Case PipeEndType.Inlet
								NumberAndName = NumberAndName & ", Inlet"
							Case PipeEndType.Outlet
								NumberAndName = NumberAndName & ", Outlet"
						End Select
						.Items.Add(NumberAndName)

					End If

					.Items.Add("Goal #" & CStr(PE))

					NumberAndName = "Goal Type: "
					If GSCManager.GoalObj(PE).Differential Then
						NumberAndName = NumberAndName & "Differential"
					Else
						NumberAndName = NumberAndName & "Point"
					End If
					.Items.Add(NumberAndName)

					NumberAndName = "Parameter: "
					If GSCManager.GoalObj(PE).ObjectType = eGSCGoalObject.eGroupMaxMin Then
						NumberAndName = NumberAndName & GetGSCGoalText(GSCManager.GoalObj(PE).GroupMaxMinJctType, GSCManager.GoalObj(PE).ParameterType)
					Else
						NumberAndName = NumberAndName & GetGSCGoalText(GSCManager.GoalObj(PE).ObjectType, GSCManager.GoalObj(PE).ParameterType)
					End If

					Select Case GSCManager.GoalObj(PE).GoalOperator
						Case GSCGoalOperator.eEqual
							NumberAndName = NumberAndName & " = "
						Case GSCGoalOperator.eGreaterThanOrEqual
							NumberAndName = NumberAndName & " >= "
						Case GSCGoalOperator.eLessThanOrEqual
							NumberAndName = NumberAndName & " <= "
					End Select
					NumberAndName = NumberAndName & GSCManager.GoalObj(PE).GoalValue
					If UnitsExist(GSCManager.GoalObj(PE).GoalValueUnits) Then
						NumberAndName = NumberAndName & " " & GSCManager.GoalObj(PE).GoalValueUnits
					End If
					.Items.Add(NumberAndName)
					.Items.Add("")


				Next SG
			End If

			' Group sum goals show the sorted group name, and their parameter text is looked up by
			' the object type.
			If GroupGoalCnt > 0 Then

				.Items.Add("")
				.Items.Add("===== APPLIED GROUP SUM GOALS LISTED IN ORDER ======")
				.Items.Add("")

				For SG = 1 To GroupGoalCnt

					PE = GroupGoalSum(SG)
					NumberAndName = "Group: "
					NumberAndName = NumberAndName & GroupGoalName(SG)
					.Items.Add(NumberAndName)

					.Items.Add("Goal #" & CStr(PE))

					NumberAndName = "Parameter: "
					NumberAndName = NumberAndName & GetGSCGoalText(GSCManager.GoalObj(PE).ObjectType, GSCManager.GoalObj(PE).ParameterType)

					Select Case GSCManager.GoalObj(PE).GoalOperator
						Case GSCGoalOperator.eEqual
							NumberAndName = NumberAndName & " = "
						Case GSCGoalOperator.eGreaterThanOrEqual
							NumberAndName = NumberAndName & " >= "
						Case GSCGoalOperator.eLessThanOrEqual
							NumberAndName = NumberAndName & " <= "
					End Select
					NumberAndName = NumberAndName & GSCManager.GoalObj(PE).GoalValue
					If UnitsExist(GSCManager.GoalObj(PE).GoalValueUnits) Then
						NumberAndName = NumberAndName & " " & GSCManager.GoalObj(PE).GoalValueUnits
					End If
					.Items.Add(NumberAndName)
					.Items.Add("")

				Next SG
			End If


			If MMGroupGoalCnt > 0 Then

				.Items.Add("")
				.Items.Add("===== APPLIED GROUP MAX/MIN GOALS LISTED IN ORDER ======")
				.Items.Add("")

				For SG = 1 To MMGroupGoalCnt

					PE = MMGroupGoal(SG)
					NumberAndName = "Group: "
					NumberAndName = NumberAndName & MMGroupGoalName(SG)
					.Items.Add(NumberAndName)

					.Items.Add("Goal #" & CStr(PE))

					NumberAndName = "Parameter: "
					' Max/min groups look up their parameter text by GroupMaxMinJctType, as in the
					' first listing.
					NumberAndName = NumberAndName & GetGSCGoalText(GSCManager.GoalObj(PE).GroupMaxMinJctType, GSCManager.GoalObj(PE).ParameterType)

					Select Case GSCManager.GoalObj(PE).GoalOperator
						Case GSCGoalOperator.eEqual
							NumberAndName = NumberAndName & " = "
						Case GSCGoalOperator.eGreaterThanOrEqual
							NumberAndName = NumberAndName & " >= "
						Case GSCGoalOperator.eLessThanOrEqual
							NumberAndName = NumberAndName & " <= "
					End Select
					NumberAndName = NumberAndName & GSCManager.GoalObj(PE).GoalValue
					If UnitsExist(GSCManager.GoalObj(PE).GoalValueUnits) Then
						NumberAndName = NumberAndName & " " & GSCManager.GoalObj(PE).GoalValueUnits
					End If
					.Items.Add(NumberAndName)
					.Items.Add("")

				Next SG
			End If

		End With


	End Sub



End Module
