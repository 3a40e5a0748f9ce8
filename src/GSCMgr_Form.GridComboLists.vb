' Builds the sorted lookup lists that feed the combo boxes of the goals and variables grids, and
' decides which grid cells may be edited. SetupSortedObjects has to run before the combo builders,
' because it fills the sorted pipe and junction index arrays, the valid group name lists and the
' valid junction type lists that they read. GetFirstJctIndexOfType and
' GetGroupSortedObjTypeFromName search those same shared arrays. The BeforeEdit handlers cancel
' edits on cells holding "NA", and on goal cells that the row's object kind does not allow. The
' second-object goal columns are shown or hidden depending on whether any row uses the
' differential goal type.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class GSCMgr_Form
	Inherits System.Windows.Forms.Form

	'Initialization flag
	
	Private Sub SetupSortedObjects()
		' Fills every shared sorted list in a fixed order: first the pipe and junction index
		' arrays, then the two group lists, then the two junction type lists. The junction type
		' loops further down walk JctIndicesSorted, so the two sort calls must come first.
		Dim TypeIndex, i, Index1 As Integer
        Dim SortedObjType As Integer

        ' Both calls return their count and their sorted index array by reference. All later loops
        ' in this form run from 1 to that count.
        CommonSort.SortedObjects(ComponentData.objtypesEnum.objtypeJct, CommonSort.sortsetEnum.sortsetTagRegistry, NumJctIndices, JctIndicesSorted, 0)
        CommonSort.SortedObjects(ComponentData.objtypesEnum.objtypePipe, CommonSort.sortsetEnum.sortsetTagRegistry, NumPipeIndices, PipeIndicesSorted, 0)

		'Skip if groups is flagged as zero
        If ComponentData.WkspGroups.NumGroups > 0 Then

            '----- Sort the valid [MaxMin] group names
            NumValidGroupMaxMinGoals = 0
            ' ReDim drops the previous contents. Slot 0 is not used and names go into slots 1 to
            ' the count. When some groups are rejected, the count ends below NumGroups and the
            ' remaining slots stay empty.
            ReDim GroupsSortedValidMaxMinGoals(ComponentData.WkspGroups.NumGroups)
            ReDim GroupSortedMaxMinGoalTypes(ComponentData.WkspGroups.NumGroups)
            ' A group counts as a max/min candidate only when it has no subgroups and holds only
            ' one kind of object. A group with 3 pipes and 0 junctions is stored with type 0. A
            ' group with 2 pipes and 2 junctions is skipped. A junction-only group is kept only
            ' when GetGroupType returns a positive type. An empty group matches no branch and is
            ' dropped.
            For i = 1 To ComponentData.WkspGroups.NumGroups
                If ComponentData.WkspGroups(i).NumSubGroups > 0 Then
                    'Skip if the number of sub groups is > 0

                ElseIf ComponentData.WkspGroups(i).NumPipes > 0 And ComponentData.WkspGroups(i).NumJcts > 0 Then
                    'Skip if the group has both pipes and nodes

                ElseIf ComponentData.WkspGroups(i).NumPipes > 0 Then
                    NumValidGroupMaxMinGoals = NumValidGroupMaxMinGoals + 1
                    GroupsSortedValidMaxMinGoals(NumValidGroupMaxMinGoals) = ComponentData.WkspGroups(i).GroupName
                    ' Type 0 marks a pipe-only group. BuildComboListGoalParameters and
                    ' BuildComboListGoalUnits route a group with type 0 to the same parameter set
                    ' as pipes.
                    GroupSortedMaxMinGoalTypes(NumValidGroupMaxMinGoals) = 0

                ElseIf ComponentData.WkspGroups(i).NumJcts > 0 Then
                    ' The junction type found here is stored beside the group name.
                    ' GetGroupSortedObjTypeFromName can then turn a name picked in the grid back
                    ' into this type.
                    TypeIndex = Common_Mod.GetGroupType(i, True)
                    '-----
                    If TypeIndex > 0 Then
                        NumValidGroupMaxMinGoals = NumValidGroupMaxMinGoals + 1
                        GroupsSortedValidMaxMinGoals(NumValidGroupMaxMinGoals) = ComponentData.WkspGroups(i).GroupName
                        GroupSortedMaxMinGoalTypes(NumValidGroupMaxMinGoals) = TypeIndex
                    End If
                End If
            Next i
            ' The names and their types are sorted together so that each type stays paired with
            ' its name. With zero or one entry there is nothing to sort.
            If NumValidGroupMaxMinGoals > 1 Then
                'Sort object names and long data list
                Call CommonSort.Sort_String_Array_With_LongData(GroupsSortedValidMaxMinGoals, _
                    GroupSortedMaxMinGoalTypes, NumValidGroupMaxMinGoals)
            End If

            '----- Sort the valid [Sum] group names
            NumValidGroupSumGoals = 0
            ReDim GroupsSortedValidSumGoals(ComponentData.WkspGroups.NumGroups)
            ' Sum goals accept any group without subgroups that holds at least one pipe or
            ' junction, and mixed groups are allowed. No type array is kept because sum rows never
            ' need a junction type.
            For i = 1 To ComponentData.WkspGroups.NumGroups
                If ComponentData.WkspGroups(i).NumSubGroups > 0 Then
                    'Skip if the number of sub groups is > 0

                ElseIf ComponentData.WkspGroups(i).NumPipes > 0 Or ComponentData.WkspGroups(i).NumJcts > 0 Then
                    'Sum goals can have both pipes and nodes

                    NumValidGroupSumGoals = NumValidGroupSumGoals + 1
                    GroupsSortedValidSumGoals(NumValidGroupSumGoals) = ComponentData.WkspGroups(i).GroupName
                End If
            Next i
            If NumValidGroupSumGoals > 1 Then
                'Sort object names only
                Call CommonSort.Sort_String_Array(GroupsSortedValidSumGoals, NumValidGroupSumGoals)
            End If

        End If

		'----- Sort the valid junction types that are junction-type specific (variables)
		NumJctTypesSortedValidVariables = 0
		' Covers junction types 1 to 29. A type's display text is added once, and only when the
		' type is valid for the application, has variables (GetGSCVarMaxIndex >= 0), and at least
		' one entry in the sorted junction list has that type. Exit For stops at the first
		' matching junction, so no type appears twice.
		ReDim JctTypesSortedValidVariables(29)
		For TypeIndex = 1 To 29
			If IsJctTypeValidForApp(TypeIndex) Then
				'Loop over junction indices to see if it is within the list
				For i = 1 To NumJctIndices
					Index1 = JctIndicesSorted(i)
                    SortedObjType = CommonSort.GetSortedJctType(Index1)
					' GetGSCVarMaxIndex depends only on the type, so for a type with no variables
					' the check fails for every junction and the type is never listed.
					If GetGSCVarMaxIndex(SortedObjType) >= 0 And SortedObjType = TypeIndex Then
						NumJctTypesSortedValidVariables = NumJctTypesSortedValidVariables + 1
                        JctTypesSortedValidVariables(NumJctTypesSortedValidVariables) = ComponentData.JunctionTypeText(TypeIndex)
						Exit For
					End If
				Next i
			End If
		Next TypeIndex
		' The array is trimmed to the count before sorting so that no empty slot is sorted in.
		' When no type qualifies, the array keeps 30 empty slots with a count of 0.
		If NumJctTypesSortedValidVariables > 0 Then
			'Sort object names only
			ReDim Preserve JctTypesSortedValidVariables(NumJctTypesSortedValidVariables)
	        Call CommonSort.Sort_String_Array(JctTypesSortedValidVariables, NumJctTypesSortedValidVariables)
		End If

		'----- Sort the valid junction types that are junction-type specific (goals)
		NumJctTypesSortedValidGoals = 0
		' Same selection as the variables list, but it tests whether the type has goals
		' (GetGSCGoalMaxIndex). BuildComboListGoalObjects offers this list as the junction object
		' kinds.
		ReDim JctTypesSortedValidGoals(29)
		For TypeIndex = 1 To 29
			If IsJctTypeValidForApp(TypeIndex) Then
				'Loop over junction indices to see if it is within the list
				For i = 1 To NumJctIndices
					Index1 = JctIndicesSorted(i)
                    SortedObjType = CommonSort.GetSortedJctType(Index1)
					If GetGSCGoalMaxIndex(SortedObjType) >= 0 And SortedObjType = TypeIndex Then
						NumJctTypesSortedValidGoals = NumJctTypesSortedValidGoals + 1
                        JctTypesSortedValidGoals(NumJctTypesSortedValidGoals) = ComponentData.JunctionTypeText(TypeIndex)
						Exit For
					End If
				Next i
			End If
		Next TypeIndex
		If NumJctTypesSortedValidGoals > 0 Then
			'Sort object names only
			ReDim Preserve JctTypesSortedValidGoals(NumJctTypesSortedValidGoals)
			Call CommonSort.Sort_String_Array(JctTypesSortedValidGoals, NumJctTypesSortedValidGoals)
		End If
	End Sub
	
    ''' <summary>
    ''' Refits columns 2 through 13 after every edit so that newly chosen text stays visible.
    ''' </summary>
    Private Sub GRD_Goals_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Goals.AfterEdit
        'Sets the width of the column
		GRD_Goals.AutoSizeCols(2, 13, 20)
	End Sub
	
    ''' <summary>
    ''' Column 3 holds the object kind, column 4 the goal parameter text and column 8 the object
    ''' name. Columns 9 and 11 are the location cells, which ShowHideDifferentialGoalColumns titles
    ''' as locations. Edits are not blocked during load, and the header row is never handled here.
    ''' </summary>
    Private Sub GRD_Goals_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Goals.BeforeEdit
        'Validates that the cell being entered can be edited
        Dim GroupObjType As Integer
		Dim JctType, Index1 As Integer
        Dim objtype As String
        Dim GSArrayText As String

		If LoadFlag Then Exit Sub
		If eventArgs.Row = 0 Then Exit Sub

        'Skip if program has forced cell to non-editable
		If GRD_Goals.TextMatrix(eventArgs.Row, eventArgs.Col) = "NA" Then
			eventArgs.Cancel = True
        Else
            Select Case eventArgs.Col
                Case 9, 11
                    'Get inlet/outlet
                    objtype = GRD_Goals.TextMatrix(eventArgs.Row, 3)
                    ' The location cell can be edited only when the row's parameter has an
                    ' inlet/outlet distinction. For a group max/min row, the junction type comes
                    ' from the group name in column 8. For pipes the type is 0, and for any other
                    ' kind the column 3 text is read as a junction type name. Group sum rows never
                    ' take a location.
                    Select Case objtype
                        Case GroupMaxMinConstant
                            GSArrayText = GRD_Goals.TextMatrix(eventArgs.Row, 8)
                            GroupObjType = GetGroupSortedObjTypeFromName(GSArrayText)
                            GSArrayText = GRD_Goals.TextMatrix(eventArgs.Row, 4)
                            Index1 = GetGSCGoalIndexFromText(GroupObjType, GSArrayText)
                            ' When the group name is not found in the max/min list, GroupObjType
                            ' is -1, and that value is passed on unchanged to the goal lookups.
                            If Not GetGSCGoalInOutType(GroupObjType, Index1) Then eventArgs.Cancel = True
                        Case GroupSumConstant
                            eventArgs.Cancel = True
                        Case PipeConstant
                            Index1 = 0
                            JctType = 0
                            GSArrayText = GRD_Goals.TextMatrix(eventArgs.Row, 4)
                            Index1 = GetGSCGoalIndexFromText(JctType, GSArrayText)
                            If Not GetGSCGoalInOutType(JctType, Index1) Then eventArgs.Cancel = True
                        Case Else
                            Index1 = 0
                            GSArrayText = GRD_Goals.TextMatrix(eventArgs.Row, 3)
                            JctType = ComponentData.GetJctTypeFromName(GSArrayText)
                            GSArrayText = GRD_Goals.TextMatrix(eventArgs.Row, 4)
                            Index1 = GetGSCGoalIndexFromText(JctType, GSArrayText)
                            If Not GetGSCGoalInOutType(JctType, Index1) Then eventArgs.Cancel = True
                    End Select

                ' Column 5 can be edited only on group max/min rows. For every other object kind
                ' its value is filled automatically.
                Case 5
                    'NOTE: these are automatic and not selectable
                    objtype = GRD_Goals.TextMatrix(eventArgs.Row, 3)
                    Select Case objtype
                        Case GroupMaxMinConstant
                            'Allowed
                        Case Else
                            eventArgs.Cancel = True
                    End Select
            End Select
        End If
	End Sub
	
    Private Sub GRD_Goals_ComboCloseUp(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Goals.ComboCloseUp
	End Sub

    ''' <summary>
    ''' Returns a position in JctIndicesSorted, not a junction object index. Callers read the name
    ''' through JctIndicesSorted at that position.
    ''' </summary>
    Private Function GetFirstJctIndexOfType(ByRef JctType As Integer, ByRef ForceExistenceInScenario As Boolean, Optional ByRef StartingIndex As Integer = 1) As Integer
        'Returns the first index after the starting index of the desired type,
        'if the type is found then starting index is the found index plus 1 unless the found index is the last one
        'if type is not found, then zero is returned as index and the starting index is set to 1
        'if ForceExistenceInScenario is set then only updates physics scenario object (does not register objects that
        '  are in the tag registry but not physics scenario

        Dim i, j, k As Integer

        j = 0
        For i = StartingIndex To NumJctIndices
            k = JctIndicesSorted(i)
            ' A positive entry indexes JctObj directly. A negative entry refers to the zero-based
            ' tag registry, so -4 reads JctTagRegister(3). Negative entries are only considered
            ' when ForceExistenceInScenario is False. Zero entries never match.
            If k > 0 Then
                If JctObj(k).JctType = JctType Then
                    j = i
                    Exit For
                End If
            ElseIf k < 0 And Not ForceExistenceInScenario Then
                k = System.Math.Abs(k)
                If ComponentData.JctTagRegister(k - 1).ObjJctType = JctType Then
                    j = i
                    Exit For
                End If
            End If
        Next i
        GetFirstJctIndexOfType = j
        ' Example with 5 sorted junctions: a match at position 3 returns 3 and sets StartingIndex
        ' to 4. A match at position 5 sets StartingIndex to 0, which ends the loop in
        ' BuildComboListGoalTags. No match returns 0 and resets StartingIndex to 1, but only when
        ' the list is not empty.
        If j < NumJctIndices Then
            StartingIndex = j + 1
        Else
            StartingIndex = 0
        End If
    End Function
	
    Private Sub GRD_Variables_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Variables.AfterEdit
		GRD_Variables.AutoSizeCols(2, 8, 20)
	End Sub
	
    ''' <summary>
    ''' The variables grid applies only the "NA" lock and has no column-specific rules.
    ''' </summary>
    Private Sub GRD_Variables_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Variables.BeforeEdit
        If LoadFlag Then Exit Sub
        If eventArgs.Row = 0 Then Exit Sub

        If GRD_Variables.TextMatrix(eventArgs.Row, eventArgs.Col) = "NA" Then
            eventArgs.Cancel = True

        Else
        End If
    End Sub

    ''' <summary>
    ''' Returns one combo string of object names and numbers. An optional null entry goes first, and
    ''' any object whose tag equals SkipObjectTag is left out. Junctions are also filtered by
    ''' JctType unless it is 0. The arrays are sized count + 1 so that the null entry and every
    ''' object fit from slot 1.
    ''' </summary>
    Private Function BuildComboListVariables(ByRef ObjType As ComponentData.objtypesEnum, Optional ByRef JctType As Integer = 0, Optional ByRef SkipObjectTag As Integer = 0, Optional ByRef AddInitialNull As Boolean = False) As String
        'Builds combo lists for junctions and pipes, any name combos should
        'be treated as user input objects
        Dim TotalObjCount As Integer
        Dim ArraySize As Integer
        Dim ListArray() As String
        Dim TempIndex As String
        Dim ScratchVar As Integer
        Dim CurrentTag As Integer

        Select Case ObjType
            Case ComponentData.objtypesEnum.objtypePipe
                TotalObjCount = 0
                ArraySize = 1
                ReDim ListArray(NumPipeIndices + 1)

                If AddInitialNull Then
                    TotalObjCount = TotalObjCount + 1
                    ListArray(1) = NullConstant
                End If

                'Add items
                For Each ScratchVar In PipeIndicesSorted
                    ' For Each walks every element of the sorted array, including slot 0. Zero
                    ' entries are skipped, so unused slots add nothing.
                    If ScratchVar <> 0 Then
                        CurrentTag = CommonSort.GetSortedObjTag(ComponentData.objtypesEnum.objtypePipe, ScratchVar)
                        'Add object if in model
                        If CurrentTag <> SkipObjectTag Then
                            TotalObjCount = TotalObjCount + 1
                            ListArray(TotalObjCount) = CommonSort.GetObjNameAndNumber(ComponentData.objtypesEnum.objtypePipe, ScratchVar, NumPipeIndices, PipeIndicesSorted)
                        End If
                    End If
                Next

                ' The array is trimmed to the number of entries actually added, and the combo
                ' string is built from slots 1 to that count.
                ReDim Preserve ListArray(TotalObjCount)
                TempIndex = CommonControls.BuildFlexComboString(ListArray, 1, TotalObjCount)
            Case ComponentData.objtypesEnum.objtypeJct
                TotalObjCount = 0
                ArraySize = 1
                ReDim ListArray(NumJctIndices + 1)

                If AddInitialNull Then
                    TotalObjCount = TotalObjCount + 1
                    ListArray(1) = NullConstant
                End If

                'Add items
                For Each ScratchVar In JctIndicesSorted
                    If ScratchVar <> 0 Then
                        CurrentTag = CommonSort.GetSortedObjTag(ComponentData.objtypesEnum.objtypeJct, ScratchVar)
                        'Add object if in model or non-model valid
                        If CurrentTag <> SkipObjectTag Then
                            If ((CommonSort.GetSortedJctType(ScratchVar)) = JctType Or JctType = 0) Then
                                TotalObjCount = TotalObjCount + 1
                                ListArray(TotalObjCount) = CommonSort.GetObjNameAndNumber(ComponentData.objtypesEnum.objtypeJct, ScratchVar, NumJctIndices, JctIndicesSorted)
                            End If
                        End If
                    End If
                Next

                ReDim Preserve ListArray(TotalObjCount)
                TempIndex = CommonControls.BuildFlexComboString(ListArray, 1, TotalObjCount)
        End Select
        BuildComboListVariables = TempIndex
    End Function

    ''' <summary>
    ''' Pipes list every sorted pipe without filtering. Junctions list only JctType and also include
    ''' entries found only in the tag registry, because False is passed as ForceExistenceInScenario.
    ''' For groups, a negative JctType selects the sum list and any other value selects the max/min
    ''' list. When the chosen list is empty, the result is left unset.
    ''' </summary>
    Private Function BuildComboListGoalTags(ByRef ObjType As ComponentData.objtypesEnum, Optional ByRef JctType As Integer = 0) As String
        'Builds a combolist of tags based on the inputs
        Dim TagNum, i, ParamIndex, Index1 As Integer
        Dim ListArray() As String

        'Initialize
        ReDim ListArray(NumPipeIndices)

        Select Case ObjType
            Case ComponentData.objtypesEnum.objtypePipe
                For i = 1 To NumPipeIndices
                    ListArray(i) = CommonSort.GetObjNameAndNumber(ComponentData.objtypesEnum.objtypePipe, PipeIndicesSorted(i), NumPipeIndices, PipeIndicesSorted)
                Next i
                BuildComboListGoalTags = CommonControls.BuildFlexComboString(ListArray, 1, NumPipeIndices)
            Case ComponentData.objtypesEnum.objtypeJct
                'Loop over all objects
                TagNum = 0
                ParamIndex = 1
                ReDim ListArray(NumJctIndices)
                ' ParamIndex is passed by reference, so each call resumes just past the previous
                ' match. With matches at positions 2 and 5 of 5, the first call returns 2 and sets
                ' ParamIndex to 3. The second returns 5 and sets ParamIndex to 0, so the loop
                ' stops with 2 names.
                Do
                    Index1 = GetFirstJctIndexOfType(JctType, False, ParamIndex)
                    If Index1 > 0 Then
                        TagNum = TagNum + 1
                        ListArray(TagNum) = CommonSort.GetObjNameAndNumber(ComponentData.objtypesEnum.objtypeJct, JctIndicesSorted(Index1), NumJctIndices, JctIndicesSorted)
                    End If
                Loop Until Index1 = 0 Or ParamIndex = 0
                ReDim Preserve ListArray(TagNum)
                BuildComboListGoalTags = BuildFlexComboString(ListArray, 1, TagNum)
            Case ComponentData.objtypesEnum.objtypeGroup
				If JctType < 0 Then
					If NumValidGroupSumGoals > 0 Then
						BuildComboListGoalTags = BuildFlexComboString(GroupsSortedValidSumGoals, 1, NumValidGroupSumGoals)
					End If
				Else
					If NumValidGroupMaxMinGoals > 0 Then
						BuildComboListGoalTags = BuildFlexComboString(GroupsSortedValidMaxMinGoals, 1, NumValidGroupMaxMinGoals)
					End If
				End If
		End Select
	End Function

    ''' <summary>
    ''' Valid variable names are packed from slot 0 upward in parameter index order, with no
    ''' sorting. The combo string then spans slots 0 to the count minus 1. The pipe branch checks
    ''' validity for type 0 but reads the text for the JctType argument, which defaults to 0.
    ''' </summary>
    Private Function BuildComboListVariableParameters(ByRef ObjType As ComponentData.objtypesEnum, Optional ByRef JctType As Integer = 0) As String
        'Builds a combolist of parameters based on the inputs
        Dim VariableIndex, TotalParameters, ParamIndex, Value0 As Integer
        Dim ListArray() As String

        Select Case ObjType
            Case ComponentData.objtypesEnum.objtypePipe
                Value0 = 0
                VariableIndex = GetGSCVarMaxIndex(Value0)
                If VariableIndex >= 0 Then
                    'Loop over parameters
                    TotalParameters = 0
                    ReDim ListArray(VariableIndex + 1)
                    For ParamIndex = 0 To VariableIndex
                        If IsValidVariableForApp(0, ParamIndex) Then
                            ListArray(TotalParameters) = GetGSCVarText(JctType, ParamIndex)
                            TotalParameters = TotalParameters + 1
                        End If
                    Next ParamIndex
                    BuildComboListVariableParameters = BuildFlexComboString(ListArray, 0, TotalParameters - 1)
                End If
            Case ComponentData.objtypesEnum.objtypeJct
                VariableIndex = GetGSCVarMaxIndex(JctType)
                If VariableIndex >= 0 Then
                    'Loop over parameters
                    TotalParameters = 0
                    ReDim ListArray(VariableIndex + 1)
                    For ParamIndex = 0 To VariableIndex
                        If IsValidVariableForApp(JctType, ParamIndex) Then
                            ListArray(TotalParameters) = GetGSCVarText(JctType, ParamIndex)
                            TotalParameters = TotalParameters + 1
                        End If
                    Next ParamIndex
                    BuildComboListVariableParameters = BuildFlexComboString(ListArray, 0, TotalParameters - 1)
                End If
        End Select
    End Function

	''' <summary>
	''' The type whose goal table is read is chosen from the object kind and JctType. Pipes, and
	''' groups with JctType 0, use type 0. Junctions, and groups with a positive type, use JctType.
	''' Every other case uses -1, for example a group whose name lookup returned -1. Names are
	''' packed from slot 1 and sorted alphabetically before the combo string is built.
	''' </summary>
	Private Function BuildComboListGoalParameters(ByRef ObjType As ComponentData.objtypesEnum, Optional ByRef JctType As Integer = 0) As String
        'Builds a combolist of parameters based on the inputs
        Dim GoalIndex, TotalParameters, ParamIndex As Integer
        Dim ListArray() As String

        If ObjType = ComponentData.objtypesEnum.objtypePipe Or (ObjType = ComponentData.objtypesEnum.objtypeGroup And JctType = 0) Then
            'Come here for pipes or group sums/group max mins
            GoalIndex = GetGSCGoalMaxIndex(0)
            If GoalIndex >= 0 Then
                'Loop over parameters
                TotalParameters = 0
                ReDim ListArray(GoalIndex + 1)
                For ParamIndex = 0 To GoalIndex
                    If IsValidGoalForApp_Arrow(0, ParamIndex) Then
                        TotalParameters = TotalParameters + 1
                        ListArray(TotalParameters) = GetGSCGoalText(0, ParamIndex)
                    End If
                Next ParamIndex
                'Sort strings and display
                Call CommonSort.Sort_String_Array(ListArray, TotalParameters)
                BuildComboListGoalParameters = BuildFlexComboString(ListArray, 1, TotalParameters)
            End If
        ElseIf ObjType = ComponentData.objtypesEnum.objtypeJct Or (ObjType = ComponentData.objtypesEnum.objtypeGroup And JctType > 0) Then
            'Come here for junctions or group max/mins
            GoalIndex = GetGSCGoalMaxIndex(JctType)
            If GoalIndex >= 0 Then
                'Loop over parameters
                TotalParameters = 0
                ReDim ListArray(GoalIndex + 1)
                For ParamIndex = 0 To GoalIndex
                    If IsValidGoalForApp_Arrow(JctType, ParamIndex) Then
                        TotalParameters = TotalParameters + 1
                        ListArray(TotalParameters) = GetGSCGoalText(JctType, ParamIndex)
                    End If
                Next ParamIndex
                'Sort strings and display
                Call CommonSort.Sort_String_Array(ListArray, TotalParameters)
                BuildComboListGoalParameters = BuildFlexComboString(ListArray, 1, TotalParameters)
            End If
        Else
            'Come here for nulls
            GoalIndex = GetGSCGoalMaxIndex(-1)
            If GoalIndex >= 0 Then
                'Loop over parameters
                TotalParameters = 0
                ReDim ListArray(GoalIndex + 1)
                For ParamIndex = 0 To GoalIndex
                    If IsValidGoalForApp_Arrow(-1, ParamIndex) Then
                        TotalParameters = TotalParameters + 1
                        ListArray(TotalParameters) = GetGSCGoalText(-1, ParamIndex)
                    End If
                Next ParamIndex
                'Sort strings and display
                Call CommonSort.Sort_String_Array(ListArray, TotalParameters)
                BuildComboListGoalParameters = BuildFlexComboString(ListArray, 1, TotalParameters)
            End If
        End If

    End Function

    Private Sub GRD_Variables_ComboCloseUp(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Variables.ComboCloseUp

    End Sub


    ''' <summary>
    ''' Rewrites column 0 of every data row as 1, 2, 3 and so on in row order. Row 0, the header, is
    ''' left alone.
    ''' </summary>
    Private Sub ResetGridIndices(ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
        'Loops over the grid rows to reset the indices from 1 to NumRows - 1
        Dim i As Integer
        With Grid1
            For i = 1 To .Rows - 1
                .TextMatrix(i, 0) = CommonStrings.ToSTR(i)
            Next i
        End With
    End Sub


    ''' <summary>
    ''' "NA" is the same marker that both BeforeEdit handlers treat as a locked cell. A parameter
    ''' without an inlet/outlet distinction therefore produces a location cell that cannot be
    ''' edited.
    ''' </summary>
    Private Function BuildComboListGoalInOut(ByRef JctType As Integer, ByRef ParamType As Integer) As String
        'Returns the inlet/outlet enum

        If GetGSCGoalInOutType(JctType, ParamType) Then
            'Allowed
            BuildComboListGoalInOut = InletConstant & "|" & OutletConstant
        Else
            BuildComboListGoalInOut = "NA"
        End If

    End Function

    ''' <summary>
    ''' RunFirstGoal places a "|" only between items, never before the first one. When GoalType is 2
    ''' and both group lists are non-empty, the result is the max/min constant, "|", then the sum
    ''' constant. When both are empty the result is an empty string. Any other GoalType gives the
    ''' pipe constant followed by each valid junction goal type name in sorted order.
    ''' </summary>
    Private Function BuildComboListGoalObjects(ByRef GoalType As Integer) As String
        'Returns a list of objects
        Dim RunFirstGoal As Boolean
        Dim i As Integer

        BuildComboListGoalObjects = ""
        RunFirstGoal = True
        Select Case GoalType
            Case 2          'only groups for now
                If NumValidGroupMaxMinGoals > 0 Then
                    If Not RunFirstGoal Then BuildComboListGoalObjects = BuildComboListGoalObjects & "|"
                    BuildComboListGoalObjects = BuildComboListGoalObjects & GroupMaxMinConstant
                    RunFirstGoal = False
                End If
                If NumValidGroupSumGoals > 0 Then
                    If Not RunFirstGoal Then BuildComboListGoalObjects = BuildComboListGoalObjects & "|"
                    BuildComboListGoalObjects = BuildComboListGoalObjects & GroupSumConstant
                    RunFirstGoal = False
                End If
            Case Else       'pipes and junctions
            If Not RunFirstGoal Then BuildComboListGoalObjects = BuildComboListGoalObjects & "|"
            BuildComboListGoalObjects = BuildComboListGoalObjects & PipeConstant
            RunFirstGoal = False

            For i = 1 To NumJctTypesSortedValidGoals
                If Not RunFirstGoal Then BuildComboListGoalObjects = BuildComboListGoalObjects & "|"
                BuildComboListGoalObjects = BuildComboListGoalObjects & JctTypesSortedValidGoals(i)
                RunFirstGoal = False
            Next i
        End Select
    End Function

	''' <summary>
	''' Searches only the max/min group list, so a sum group name or an unknown name returns -1. A
	''' pipe-only group returns 0.
	''' </summary>
	Private Function GetGroupSortedObjTypeFromName(ByRef GroupName As String) As Integer
        'Returns the group sorted obj type from the name
        Dim i As Integer
        GetGroupSortedObjTypeFromName = -1
        For i = 1 To NumValidGroupMaxMinGoals
            If GroupsSortedValidMaxMinGoals(i) = GroupName Then
                GetGroupSortedObjTypeFromName = GroupSortedMaxMinGoalTypes(i)
                Exit For
            End If
        Next i
    End Function

    ''' <summary>
    ''' Routes object kinds to a type in the same way as BuildComboListGoalParameters, then converts
    ''' the goal unit type into a combo string. IsDifferential is passed through for the pipe and
    ''' junction branches, but the branch for type -1 always passes False.
    ''' </summary>
    Private Function BuildComboListGoalUnits(ByRef ObjType As ComponentData.objtypesEnum, ByRef JctType As Integer, ByRef ParamType As Integer, Optional ByRef IsDifferential As Boolean = False) As String
        Dim TempType As Integer

        If ObjType = ComponentData.objtypesEnum.objtypePipe Or (ObjType = ComponentData.objtypesEnum.objtypeGroup And JctType = 0) Then
            'Come here for pipes or group sums/max/min
            TempType = 0
            TempType = GetGSCGoalUnitType(TempType, ParamType, IsDifferential)
            BuildComboListGoalUnits = GetGridComboUnitString(TempType, False)
        ElseIf ObjType = ComponentData.objtypesEnum.objtypeJct Or (ObjType = ComponentData.objtypesEnum.objtypeGroup And JctType > 0) Then
            'Come here for junctions or group max/mins
            TempType = GetGSCGoalUnitType(JctType, ParamType, IsDifferential)
            BuildComboListGoalUnits = GetGridComboUnitString(TempType, False)
        Else
            'Come here for nulls
            TempType = -1
            TempType = GetGSCGoalUnitType(TempType, ParamType, False)
            BuildComboListGoalUnits = GetGridComboUnitString(TempType, False)
        End If

    End Function

	''' <summary>
	''' Scans column 2 of every data row and stops at the first row whose goal type is the
	''' differential constant.
	''' </summary>
	Private Function AnyDifferentialUsed() As Boolean
		
		Dim i As Integer
		
		With GRD_Goals
			AnyDifferentialUsed = False
			For i = 1 To .Rows - 1
				If .TextMatrix(i, 2) = DifferentialConstant Then
					AnyDifferentialUsed = True
					Exit For
				End If
			Next 
		End With
	End Function
	
	''' <summary>
	''' Columns 10 and 11 hold the second object of a differential goal. They are shown, and columns
	''' 8 and 9 are retitled as "#1", only while some row is differential. The layout reflects
	''' column 2 only as it stands when this runs.
	''' </summary>
	Private Sub ShowHideDifferentialGoalColumns()
		
		With GRD_Goals
			If AnyDifferentialUsed Then
				.TextMatrix(0, 8) = "Object" & vbCrLf & "#1 ID"
				.TextMatrix(0, 9) = "Object #1" & vbCrLf & "Location"
				.ColHidden(10) = False
				.ColHidden(11) = False
			Else
				.TextMatrix(0, 8) = "Object" & vbCrLf & "ID"
				.TextMatrix(0, 9) = "Object" & vbCrLf & "Location"
				.ColHidden(10) = True
				.ColHidden(11) = True
			End If
		End With
		
	End Sub
	
End Class
