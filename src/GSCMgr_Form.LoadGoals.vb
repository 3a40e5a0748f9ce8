' Fills the goals grid from GSCManager's goal list, one grid row per goal, and writes display text
' plus a "1" or "0" flag (through flexcpData) into each cell. LoadGSCGoals first works out whether
' each goal's stored objects still resolve, then either shows them or puts in defaults, and that
' choice decides which later columns it fills. BackupData and RestoreData save and restore GSCData
' and the Apply flags of every variable and goal. RestoreData reads arrays that BackupData sized,
' so a backup must come before a restore, with unchanged counts. Smaller helpers turn grid text
' into junction or pipe indices, fill default bounds in the variables grid, and show or hide
' unchecked rows when LoadFlag is not set.
Imports C1.Win.C1FlexGrid.Classic
Partial Friend Class GSCMgr_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Columns used per goal row: 1 is the Apply checkbox, 2 the point/group/differential kind, 3
    ''' the object type, 4 the goal parameter text, 5 the operator, 6 the value, 7 the units, 8 and
    ''' 9 object 1 and its location, 10 and 11 object 2 and its location, 12 the transient table and
    ''' 13 the weighting. Each filled cell also gets a "1" or "0" in its flexcpData.
    ''' </summary>
    Friend Sub LoadGSCGoals()

        Dim GoalIndex As Integer
        Dim JctIndex As Integer
        Dim PipeIndex As Integer
        Dim IsGroup As Boolean
        Dim IsValid As Boolean
        Dim ErrorFlag As Boolean
        Dim Row As Integer
        Dim TempText As String
        Dim SortedObjType As Integer
        With GRD_Goals
            ' Row 0 is the header, so goal i sits on grid row i; for example, 3 goals give 4 rows.
            ' With no goals only the header remains, and the info label is hidden at the end.
            .Rows = GSCManager.NumGoals + 1
            For Row = 1 To GSCManager.NumGoals
                GoalIndex = Row
                ErrorFlag = False
                ' RowData keeps the goal's GoalID with its row, apart from the visible text.
                .RowData(GoalIndex) = GSCManager.GoalObj(Row).GoalID
                If GSCManager.GoalObj(Row).Apply Then
                    .Cell(CellPropertySettings.flexcpChecked, GoalIndex, 1, GoalIndex, 1) = CellCheckedSettings.flexChecked
                Else
                    .Cell(CellPropertySettings.flexcpChecked, GoalIndex, 1, GoalIndex, 1) = CellCheckedSettings.flexUnchecked
                End If

                .Cell(CellPropertySettings.flexcpData, GoalIndex, 1, GoalIndex, 1) = "0"
                .Cell(CellPropertySettings.flexcpPictureAlignment, GoalIndex, 1, GoalIndex, 1) = PictureAlignmentSettings.flexPicAlignCenterCenter

                ' Differential takes precedence over the object type. Otherwise a non-negative
                ' ObjectType (0 for a pipe, above 0 for a junction type) counts as a point goal
                ' and a negative one as a group goal.
                Select Case GSCManager.GoalObj(Row).Differential
                    Case False
                        If GSCManager.GoalObj(Row).ObjectType >= 0 Then
                            .TextMatrix(GoalIndex, 2) = PointConstant
                        Else
                            .TextMatrix(GoalIndex, 2) = GroupConstant
                        End If
                    Case True
                        .TextMatrix(GoalIndex, 2) = DifferentialConstant
                End Select
                .Cell(CellPropertySettings.flexcpData, GoalIndex, 2, GoalIndex, 2) = "1"
                'Obj1 or a group
                Select Case GSCManager.GoalObj(Row).ObjectType
                    Case -2
                        .TextMatrix(GoalIndex, 3) = GroupMaxMinConstant
                        TempText = GSCManager.GoalObj(Row).Object1Tag
                        If WkspGroups.GetGroupNameIndex(TempText, Group_Cls.grouptypeEnum.grouptypeGeneral) = 0 Then IsGroup = False Else IsGroup = True
                    Case -1
                        .TextMatrix(GoalIndex, 3) = GroupSumConstant
                        TempText = GSCManager.GoalObj(Row).Object1Tag
                        If WkspGroups.GetGroupNameIndex(TempText, Group_Cls.grouptypeEnum.grouptypeGeneral) = 0 Then IsGroup = False Else IsGroup = True
                    Case 0
                        .TextMatrix(GoalIndex, 3) = PipeConstant
                        ' Object1Tag is a string and is converted with CInt for pipe and junction
                        ' tags. For group types it is used directly as the group name.
                        If PipeTagRegister.IsTagOKToUse(CInt(GSCManager.GoalObj(Row).Object1Tag)) Then IsGroup = False Else IsGroup = True
                    Case Else
                        .TextMatrix(GoalIndex, 3) = JunctionTypeText(GSCManager.GoalObj(Row).ObjectType)
                        If JctTagRegister.IsTagOKToUse(CInt(GSCManager.GoalObj(Row).Object1Tag)) Then IsGroup = False Else IsGroup = True
                End Select
                .Cell(CellPropertySettings.flexcpData, GoalIndex, 3, GoalIndex, 3) = "1"
                ' Object 1 resolved, so the stored object is shown. If a pipe or junction tag has
                ' no current index, a placeholder is built instead; for example, pipe tag 12 gives
                ' "P12" followed by three spaces from PadLeft(3) and then "(*)".
                If IsGroup Then
                    Dim Obj1Type As Integer = GSCManager.GoalObj(Row).ObjectType
                    If Obj1Type < 0 Then
                        .TextMatrix(GoalIndex, 8) = GSCManager.GoalObj(Row).Object1Tag
                    ElseIf Obj1Type = 0 Then
                        PipeIndex = PipeIndexFromTag(CInt(GSCManager.GoalObj(Row).Object1Tag))
                        If PipeIndex > 0 Then
                            .TextMatrix(GoalIndex, 8) = PipeObj(PipeIndex).NumberAndName(True, 1, False)
                        Else
                            .TextMatrix(GoalIndex, 8) = "P" & GSCManager.GoalObj(Row).Object1Tag & "".PadLeft(3) & "(*)"
                        End If
                    ElseIf Obj1Type > 0 Then
                        JctIndex = JctIndexFromTag(CInt(GSCManager.GoalObj(Row).Object1Tag))
                        If JctIndex > 0 Then
                            .TextMatrix(GoalIndex, 8) = JctObj(JctIndex).NumberAndName(True, 1, False)
                        Else
                            .TextMatrix(GoalIndex, 8) = "J" & GSCManager.GoalObj(Row).Object1Tag & "".PadLeft(3) & "(*)"
                        End If
                    End If
                    ' Location 1 is shown as inlet, 2 as outlet, and any other value as "NA".
                    ' Column 9's flag later follows this "NA" text.
                    Select Case GSCManager.GoalObj(Row).Object1Location
                        Case 1
                            .TextMatrix(GoalIndex, 9) = InletConstant
                        Case 2
                            .TextMatrix(GoalIndex, 9) = OutletConstant
                        Case Else
                            .TextMatrix(GoalIndex, 9) = "NA"
                    End Select
                Else
                    ' Object 1 did not resolve, so a default is shown. For groups this is the
                    ' first entry of the sorted valid group list of the same kind. If that list is
                    ' empty, the row is turned into a pipe goal in columns 3, 4, 7 and 9.
                    Select Case GSCManager.GoalObj(Row).ObjectType
                        Case -2
                            If NumValidGroupMaxMinGoals > 0 Then
                                .TextMatrix(GoalIndex, 8) = GroupsSortedValidMaxMinGoals(1)
                            Else
                                .TextMatrix(GoalIndex, 8) = GetObjNameAndNumber(objtypesEnum.objtypePipe, 0, NumPipeIndices, PipeIndicesSorted)
                                .TextMatrix(GoalIndex, 3) = PipeConstant
                                .TextMatrix(GoalIndex, 4) = GetGSCGoalText(0, 0)
                                .TextMatrix(GoalIndex, 7) = ParameterData.PreferredUnits(GetGSCGoalUnitType(0, 0, False))
                                .TextMatrix(GoalIndex, 9) = "NA"
                                ' ErrorFlag stops the block that starts at the Not ErrorFlag test
                                ' from overwriting the pipe defaults just written into columns 3,
                                ' 4 and 7.
                                ErrorFlag = True
                            End If
                        Case -1
                            If NumValidGroupSumGoals > 0 Then
                                .TextMatrix(GoalIndex, 8) = GroupsSortedValidSumGoals(1)
                            Else
                                .TextMatrix(GoalIndex, 8) = GetObjNameAndNumber(objtypesEnum.objtypePipe, 0, NumPipeIndices, PipeIndicesSorted)
                                .TextMatrix(GoalIndex, 3) = PipeConstant
                                .TextMatrix(GoalIndex, 4) = GetGSCGoalText(0, 0)
                                .TextMatrix(GoalIndex, 7) = ParameterData.PreferredUnits(GetGSCGoalUnitType(0, 0, False))
                                .TextMatrix(GoalIndex, 9) = "NA"
                                ErrorFlag = True
                            End If
                        Case 0
                            .TextMatrix(GoalIndex, 8) = GetObjNameAndNumber(objtypesEnum.objtypePipe, 0, NumPipeIndices, PipeIndicesSorted)
                        Case Else
                            .TextMatrix(GoalIndex, 8) = GetObjNameAndNumber(objtypesEnum.objtypeJct, 0, NumJctIndices, JctIndicesSorted)
                    End Select
                End If
                .Cell(CellPropertySettings.flexcpData, GoalIndex, 8, GoalIndex, 8) = "1"
                ' The "NA" text, whichever branch wrote it, sets column 9's flag to "0"; a real
                ' location sets it to "1".
                If .TextMatrix(GoalIndex, 9) = "NA" Then
                    .Cell(CellPropertySettings.flexcpData, GoalIndex, 9, GoalIndex, 9) = "0"
                Else
                    .Cell(CellPropertySettings.flexcpData, GoalIndex, 9, GoalIndex, 9) = "1"
                End If
                ' Object 2 columns start as "NA" with flag "0". Only differential goals replace
                ' them below.
                .TextMatrix(GoalIndex, 10) = "NA"
                .TextMatrix(GoalIndex, 11) = "NA"
                .Cell(CellPropertySettings.flexcpData, GoalIndex, 10, GoalIndex, 10) = "0"
                .Cell(CellPropertySettings.flexcpData, GoalIndex, 11, GoalIndex, 11) = "0"
                ' IsValid stays True unless a differential pipe or junction goal's Object2Tag is
                ' reported OK to use, which is the same test that marks object 1 as unresolved. A
                ' differential goal with a negative ObjectType skips both tag checks and matches
                ' neither case of the later Select. Column 10 then keeps "NA" while its flag
                ' becomes "1".
                IsValid = True
                If GSCManager.GoalObj(Row).Differential Then
                    If GSCManager.GoalObj(Row).ObjectType = 0 Then
                        If PipeTagRegister.IsTagOKToUse(CInt(GSCManager.GoalObj(Row).Object2Tag)) Then IsValid = False
                    ElseIf GSCManager.GoalObj(Row).ObjectType > 0 Then
                        If JctTagRegister.IsTagOKToUse(CInt(GSCManager.GoalObj(Row).Object2Tag)) Then IsValid = False
                    End If

                    ' An unresolved object 2 is replaced by a default pipe or junction name, and
                    ' column 11 keeps "NA" with flag "0".
                    If Not IsValid And GSCManager.GoalObj(Row).ObjectType = 0 Then
                        .TextMatrix(GoalIndex, 10) = GetObjNameAndNumber(objtypesEnum.objtypePipe, 0, NumPipeIndices, PipeIndicesSorted)
                    ElseIf Not IsValid And GSCManager.GoalObj(Row).ObjectType > 0 Then
                        .TextMatrix(GoalIndex, 10) = GetObjNameAndNumber(objtypesEnum.objtypeJct, 0, NumJctIndices, JctIndicesSorted)
                    Else
                        ' Object 2 is resolved the same way as object 1, with the same "P"/"J" tag
                        ' "(*)" placeholder when its index is missing.
                        Select Case GSCManager.GoalObj(Row).ObjectType
                            Case 0
                                PipeIndex = PipeIndexFromTag(CInt(GSCManager.GoalObj(Row).Object2Tag))
                                If PipeIndex > 0 Then
                                    .TextMatrix(GoalIndex, 10) = PipeObj(PipeIndex).NumberAndName(True, 1, False)
                                Else
                                    .TextMatrix(GoalIndex, 10) = "P" & GSCManager.GoalObj(Row).Object2Tag & "".PadLeft(3) & "(*)"
                                End If
                            Case Is > 0
                                JctIndex = JctIndexFromTag(CInt(GSCManager.GoalObj(Row).Object2Tag))
                                If JctIndex > 0 Then
                                    .TextMatrix(GoalIndex, 10) = JctObj(JctIndex).NumberAndName(True, 1, False)
                                Else
                                    .TextMatrix(GoalIndex, 10) = "J" & GSCManager.GoalObj(Row).Object2Tag & "".PadLeft(3) & "(*)"
                                End If
                        End Select

                        .Cell(CellPropertySettings.flexcpData, GoalIndex, 10, GoalIndex, 10) = "1"
                        Select Case GSCManager.GoalObj(Row).Object2Location
                            Case 1
                                .TextMatrix(GoalIndex, 11) = InletConstant
                            Case 2
                                .TextMatrix(GoalIndex, 11) = OutletConstant
                            Case Else
                                .TextMatrix(GoalIndex, 11) = "NA"
                        End Select
                        ' Column 11's flag follows the location text, matching the rule used for
                        ' column 9.
                        If .TextMatrix(GoalIndex, 11) = "NA" Then
                            .Cell(CellPropertySettings.flexcpData, GoalIndex, 11, GoalIndex, 11) = "0"
                        Else
                            .Cell(CellPropertySettings.flexcpData, GoalIndex, 11, GoalIndex, 11) = "1"
                        End If
                    End If
                End If

                ' Column 4 is chosen from the type text now in column 3. For max/min groups, the
                ' object type comes from the group name shown in column 8, which may be the
                ' substituted default group. Sum groups use -1, pipes use 0, and junctions use
                ' their own ObjectType.
                If Not ErrorFlag Then
                    Select Case .TextMatrix(GoalIndex, 3)
                        Case GroupMaxMinConstant
                            TempText = .TextMatrix(GoalIndex, 8)
                            SortedObjType = GetGroupSortedObjTypeFromName(TempText)
                            .TextMatrix(GoalIndex, 4) = GetGSCGoalText(SortedObjType, GSCManager.GoalObj(Row).ParameterType)
                        Case GroupSumConstant
                            .TextMatrix(GoalIndex, 4) = GetGSCGoalText(-1, GSCManager.GoalObj(Row).ParameterType)
                        Case PipeConstant
                            .TextMatrix(GoalIndex, 4) = GetGSCGoalText(0, GSCManager.GoalObj(Row).ParameterType)
                        Case Else
                            .TextMatrix(GoalIndex, 4) = GetGSCGoalText(GSCManager.GoalObj(Row).ObjectType, GSCManager.GoalObj(Row).ParameterType)
                    End Select

                    .Cell(CellPropertySettings.flexcpData, GoalIndex, 4, GoalIndex, 4) = "1"
                    ' GoalOperator 1 shows greater and 3 shows lesser, each with flag "1". Any
                    ' other value shows equal with flag "0".
                    Select Case GSCManager.GoalObj(Row).GoalOperator
                        Case 1
                            .TextMatrix(GoalIndex, 5) = GreaterConstant
                            .Cell(CellPropertySettings.flexcpData, GoalIndex, 5, GoalIndex, 5) = "1"
                        Case 3
                            .TextMatrix(GoalIndex, 5) = LesserConstant
                            .Cell(CellPropertySettings.flexcpData, GoalIndex, 5, GoalIndex, 5) = "1"
                        Case Else
                            .TextMatrix(GoalIndex, 5) = EqualConstant
                            .Cell(CellPropertySettings.flexcpData, GoalIndex, 5, GoalIndex, 5) = "0"
                    End Select

                    ' The value is written only when both object references resolved. Otherwise
                    ' column 6 is left untouched, although its flag is still set to "0" below.
                    If IsGroup And IsValid Then .TextMatrix(GoalIndex, 6) = ToSTR(GSCManager.GoalObj(Row).GoalValue)
                    ' Units come from the goal only on this path. The ErrorFlag path has already
                    ' put the default pipe unit into column 7.
                    .TextMatrix(GoalIndex, 7) = GSCManager.GoalObj(Row).GoalValueUnits
                End If

                .Cell(CellPropertySettings.flexcpData, GoalIndex, 6, GoalIndex, 6) = "0"
                .Cell(CellPropertySettings.flexcpData, GoalIndex, 7, GoalIndex, 7) = "1"
                ' Column 12 is touched only when XTSEnabled is set. An empty table name is shown
                ' as NullConstant instead of a blank cell.
                If XTSEnabled Then
                    If Not EmptyString(GSCManager.GoalObj(Row).TransientTableName) Then
                        .TextMatrix(GoalIndex, 12) = GSCManager.GoalObj(Row).TransientTableName
                    Else
                        .TextMatrix(GoalIndex, 12) = NullConstant
                    End If
                    .Cell(CellPropertySettings.flexcpData, GoalIndex, 12, GoalIndex, 12) = "1"
                End If
                ' The weighting is written for every row, including rows where ErrorFlag skipped
                ' the goal-text block.
                .TextMatrix(GoalIndex, 13) = ToSTR(GSCManager.GoalObj(Row).GoalWeighting)
                .Cell(CellPropertySettings.flexcpData, GoalIndex, 13, GoalIndex, 13) = "0"
            Next Row

            ' These run once after all rows are filled, so they see the final row count and the
            ' kinds written in column 2.
            ResetGridIndices(GRD_Goals)
            ShowHideDifferentialGoalColumns()

            .AutoSizeCols(2, 13, 20)
            ' Fewer than 2 rows means only the header exists, so there are no goals to describe.
            If .Rows < 2 Then
                LBL_GoalInfo.Visible = False
            Else
                LBL_GoalInfo.Visible = True
            End If
        End With
    End Sub
    ''' <summary>
    ''' Saves GSCData into GSCOptimizationBack and copies each variable's and goal's Apply flag into
    ''' VarBack and GoalBack at matching 1-based positions; element 0 is unused. When a count is
    ''' zero, that array is not ReDim'd and keeps its earlier contents.
    ''' </summary>
    Private Sub BackupData()
        Dim i As Integer
        GSCOptimizationBack.CopyMeFrom(GSCData)
        If (GSCManager.NumVariables > 0) Then
            ReDim VarBack(GSCManager.NumVariables)
            With GSCManager
                For i = 1 To .NumVariables
                    VarBack(i) = .VariableObj(i).Apply
                Next i
            End With
        End If

        If (GSCManager.NumGoals > 0) Then
            ReDim GoalBack(GSCManager.NumGoals)
            With GSCManager
                For i = 1 To .NumGoals
                    GoalBack(i) = .GoalObj(i).Apply
                Next i
            End With
        End If

    End Sub
    ''' <summary>
    ''' Reverses BackupData: GSCData is overwritten from the saved copy and the Apply flags are
    ''' written back by position. Only Apply is restored per variable and goal. VarBack and GoalBack
    ''' are indexed up to the current counts, so the counts must not have grown since the backup.
    ''' </summary>
    Friend Sub RestoreData()
        Dim i As Integer
        GSCData.CopyMeFrom(GSCOptimizationBack)
        If GSCManager.NumVariables > 0 Then
            With GSCManager
                For i = 1 To .NumVariables
                    .VariableObj(i).Apply = VarBack(i)
                Next i
            End With
        End If
        If GSCManager.NumGoals > 0 Then
            With GSCManager
                For i = 1 To .NumGoals
                    .GoalObj(i).Apply = GoalBack(i)
                Next i
            End With
        End If

    End Sub
    ''' <summary>
    ''' Returns -1 when Row is 0 or below. Otherwise the cell text has its trailing parenthetical
    ''' removed, is trimmed, is passed through RightX and is converted by CInteger into a junction
    ''' tag. JctIndexFromTag then maps that tag to the index it returns.
    ''' </summary>
    Private Function GetJctIndexForRow(ByRef Grid1 As C1FlexGridClassic, ByRef Row As Integer, ByRef ColToCheck As Integer) As Integer
        Dim JctTag As Integer
        Dim TempText As String
        GetJctIndexForRow = -1
        With Grid1
            If Row > 0 Then
                TempText = RemoveEndParentheticalString(.TextMatrix(Row, ColToCheck))
                TempText = RemoveEndParentheticalString(.TextMatrix(Row, ColToCheck)).Trim
                TempText = RightX(TempText, 1)
                JctTag = CInteger(TempText, False)
                GetJctIndexForRow = JctIndexFromTag(JctTag)
            End If

        End With
    End Function
    ''' <summary>
    ''' Works like GetJctIndexForRow, but the tag is looked up with PipeIndexFromTag; it returns -1
    ''' when Row is 0 or below.
    ''' </summary>
    Private Function GetPipeIndexForRow(ByRef Grid1 As C1FlexGridClassic, ByRef Row As Integer, ByRef ColToCheck As Integer) As Integer

        Dim PipeTag As Integer
        Dim TempText As String
        GetPipeIndexForRow = -1
        With Grid1
            If Row > 0 Then
                TempText = RemoveEndParentheticalString(.TextMatrix(Row, ColToCheck))
                TempText = RemoveEndParentheticalString(.TextMatrix(Row, ColToCheck)).Trim
                TempText = RightX(TempText, 1)
                PipeTag = CInteger(TempText, False)
                GetPipeIndexForRow = PipeIndexFromTag(PipeTag)
            End If

        End With
    End Function
    ''' <summary>
    ''' Fills default bounds in columns 7 and 8 of a variables-grid row, keyed by the object kind in
    ''' column 2 and the variable index that GetGSCVarIndexFromText finds for the text in column 5.
    ''' Both columns are cleared first. Variable indices with no case, and junction types with empty
    ''' cases or no case, leave both columns blank.
    ''' </summary>
    Private Sub AddDefaultVariableBounds(ByRef Row As Integer)

        Dim JctIndex As Integer
        Dim JctType As Integer
        Dim VarIndex As Integer
        Dim ObjText As String

        ' For pipes, type 0 is passed to GetGSCVarIndexFromText, the same convention as ObjectType
        ' 0 for a pipe goal. Pipe index 0 gets "1" in column 7; indices 1 and 3 get "0"; index 2
        ' gets "0" and "100".
        Select Case GRD_Variables.TextMatrix(Row, 2)
            Case PipeConstant
                JctType = 0
                ObjText = GRD_Variables.TextMatrix(Row, 5)
                VarIndex = GetGSCVarIndexFromText(JctType, ObjText)
                GRD_Variables.TextMatrix(Row, 7) = ""
                GRD_Variables.TextMatrix(Row, 8) = ""

                Select Case VarIndex
                    Case 0
                        GRD_Variables.TextMatrix(Row, 7) = "1"
                    Case 1
                        GRD_Variables.TextMatrix(Row, 7) = "0"
                    Case 2
                        GRD_Variables.TextMatrix(Row, 7) = "0"
                        GRD_Variables.TextMatrix(Row, 8) = "100"
                    Case 3
                        GRD_Variables.TextMatrix(Row, 7) = "0"
                End Select

            Case JunctionConstant
                JctIndex = GetJctIndexForRow(GRD_Variables, Row, 4)
                ' A junction that cannot be resolved (-1 from the helper or an unknown tag) exits
                ' before the columns are cleared, so the row's existing bounds stay as they were.
                If JctIndex <= 0 Then Exit Sub
                JctType = JctObj(JctIndex).JctType
                ObjText = GRD_Variables.TextMatrix(Row, 5)
                VarIndex = GetGSCVarIndexFromText(JctType, ObjText)
                GRD_Variables.TextMatrix(Row, 7) = ""
                GRD_Variables.TextMatrix(Row, 8) = ""

                ' Junction types 1, 9, 3, 4 and 2 have empty cases and end with both columns
                ' blank. Types 27 (index 0) and 8 (index 3) also get "100" in column 8, and type 8
                ' index 1 gets nothing.
                Select Case JctObj(JctIndex).JctType
                    Case 1
                    Case 10
                        Select Case VarIndex
                            Case 0
                                GRD_Variables.TextMatrix(Row, 7) = "0"
                            Case 1
                                GRD_Variables.TextMatrix(Row, 7) = "0"
                        End Select
                    Case 9
                    Case 3
                    Case 20
                        Select Case VarIndex
                            Case 0
                                GRD_Variables.TextMatrix(Row, 7) = "0"
                            Case 1
                                GRD_Variables.TextMatrix(Row, 7) = "0"
                        End Select
                    Case 15
                        Select Case VarIndex
                            Case 0
                                GRD_Variables.TextMatrix(Row, 7) = "0"
                            Case 5
                                GRD_Variables.TextMatrix(Row, 7) = "0"
                            Case 6
                                GRD_Variables.TextMatrix(Row, 7) = "0"
                            Case 7
                                GRD_Variables.TextMatrix(Row, 7) = "0"
                        End Select
                    Case 12
                        Select Case VarIndex
                            Case 0
                                GRD_Variables.TextMatrix(Row, 7) = "0"
                            Case 1
                                GRD_Variables.TextMatrix(Row, 7) = "0"
                            Case 3
                                GRD_Variables.TextMatrix(Row, 7) = "0"
                            Case 4
                                GRD_Variables.TextMatrix(Row, 7) = "0"
                        End Select
                    Case 4
                    Case 17
                        Select Case VarIndex
                            Case 0
                                GRD_Variables.TextMatrix(Row, 7) = "0"
                            Case 3
                                GRD_Variables.TextMatrix(Row, 7) = "0"
                        End Select
                    Case 21
                        Select Case VarIndex
                            Case 0
                                GRD_Variables.TextMatrix(Row, 7) = "0"
                            Case 1
                                GRD_Variables.TextMatrix(Row, 7) = "0"
                        End Select
                    Case 2
                    Case 14
                        Select Case VarIndex
                            Case 0
                                GRD_Variables.TextMatrix(Row, 7) = "0"
                            Case 1
                                GRD_Variables.TextMatrix(Row, 7) = "0"
                            Case 2
                                GRD_Variables.TextMatrix(Row, 7) = "0"
                        End Select
                    Case 16
                        Select Case VarIndex
                            Case 0
                                GRD_Variables.TextMatrix(Row, 7) = "0"
                            Case 1
                                GRD_Variables.TextMatrix(Row, 7) = "0"
                            Case 2, 3
                                GRD_Variables.TextMatrix(Row, 7) = "0"
                            Case 5
                                GRD_Variables.TextMatrix(Row, 7) = "0"
                        End Select
                    Case 27
                        Select Case VarIndex
                            Case 0
                                GRD_Variables.TextMatrix(Row, 7) = "0"
                                GRD_Variables.TextMatrix(Row, 8) = "100"
                        End Select
                    Case 8
                        Select Case VarIndex
                            Case 0
                                GRD_Variables.TextMatrix(Row, 7) = "0"
                            Case 1
                            Case 2
                                GRD_Variables.TextMatrix(Row, 7) = "0"
                            Case 3
                                GRD_Variables.TextMatrix(Row, 7) = "0"
                                GRD_Variables.TextMatrix(Row, 8) = "100"
                        End Select
                    Case 13
                        Select Case VarIndex
                            Case 0
                                GRD_Variables.TextMatrix(Row, 7) = "0"
                            Case 1
                                GRD_Variables.TextMatrix(Row, 7) = "0"
                        End Select
                End Select
        End Select

    End Sub
    ''' <summary>
    ''' Reads the kind text that LoadGSCGoals writes into column 2, so it depends on that constant
    ''' matching exactly.
    ''' </summary>
    Private Function IsDifferentialGoal(ByRef Row As Integer) As Boolean
        If GRD_Goals.TextMatrix(Row, 2) = DifferentialConstant Then IsDifferentialGoal = True Else IsDifferentialGoal = False
    End Function
    Private Sub OPT_GoalWeighting_DoNotNormalize_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_GoalWeighting_DoNotNormalize.CheckedChanged

        ' This option only refreshes the description text; no grid is changed here.
        UpdateDescription(eventSender)

    End Sub
    Private Sub OPT_DisplayVariables_All_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_DisplayVariables_All.CheckedChanged
        ' Does nothing while LoadFlag is True. Otherwise, passing False with check column 1 shows
        ' every variables-grid row.
        If LoadFlag = True Then Return
        HideGridUncheckedRows(GRD_Variables, 1, False)
    End Sub

    Private Sub OPT_DisplayVariables_Selected_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_DisplayVariables_Selected.CheckedChanged
        If LoadFlag = True Then Return
        ' Same as the All handler, but passing True hides the variables-grid rows whose column 1
        ' is unchecked.
        HideGridUncheckedRows(GRD_Variables, 1, True)
    End Sub

    Private Sub OPT_DisplayGoals_All_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_DisplayGoals_All.CheckedChanged
        ' Does nothing while LoadFlag is True. Otherwise it shows every goal row, using column 1,
        ' the Apply checkbox, as the check column.
        If LoadFlag = True Then Return
        HideGridUncheckedRows(GRD_Goals, 1, False)
    End Sub

End Class
