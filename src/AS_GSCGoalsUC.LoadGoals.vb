#Region "Imports"
Imports C1.Win.C1FlexGrid.Classic
#End Region

Partial Friend Class AS_GSCGoalsUC
    Inherits System.Windows.Forms.UserControl

#Region "Class Level Variable Declarations"

#End Region

#Region "Class Level Method Declarations"                                       'inlet/outlet parameter
    ''' <summary>
    ''' Returns the literal "NA" when the parameter has no inlet/outlet choice. LoadGSCGoals treats
    ''' an "NA" location cell as not editable.
    ''' </summary>
    Private Function BuildComboListGoalInOut(ByRef JctType As Integer, ByRef ParamType As Integer) As String
        'NOTE: Format is: "Inlet|Outlet"
        If GetGSCGoalInOutType(JctType, ParamType) = True Then
            Return InletConstant & "|" & OutletConstant
        Else
            Return "NA"
        End If
    End Function

    ''' <summary>
    ''' GoalType 2 lists only the group entries whose valid counts are above zero, so it returns ""
    ''' when there are no valid max/min or sum groups. Any other GoalType always starts with the
    ''' pipe entry, followed by the sorted junction types (1-based).
    ''' </summary>
    Private Function BuildComboListGoalObjects(ByRef GoalType As Integer) As String   'constant | groups max/min | groups sum | junction types (sorted alphabetically)
        'Builds a pipe delimited list 'string | string | .... | string'
        Dim ReturnString As String = ""
        ' FirstOne makes sure a separator is written only between entries, never before the first
        ' one. With pipe plus two junction types the result is "Pipe|A|B".
        Dim FirstOne As Boolean = True
        Dim Index As Integer

        Select Case GoalType
            Case 2  'groups case
                If NumValidGroupMaxMinGoals > 0 Then
                    If FirstOne = False Then
                        ReturnString &= "|"
                    End If
                    ReturnString &= GroupMaxMinConstant
                    FirstOne = False
                End If
                If NumValidGroupSumGoals > 0 Then
                    If FirstOne = False Then
                        ReturnString &= "|"
                    End If
                    ReturnString &= GroupSumConstant
                    FirstOne = False
                End If
            Case Else  'pipe and junction types
                If FirstOne = False Then
                    ReturnString &= "|"
                End If
                ReturnString &= PipeConstant
                FirstOne = False
                ' JctTypesSortedValidGoals is 1-based; element 0 is never read.
                For Index = 1 To NumJctTypesSortedValidGoals
                    If FirstOne = False Then
                        ReturnString &= "|"
                    End If
                    ReturnString &= JctTypesSortedValidGoals(Index)
                    FirstOne = False
                Next Index
        End Select
        Return ReturnString
    End Function

    ''' <summary>
    ''' Looks up a group name in the sorted max/min list (1-based, first exact match) and returns
    ''' its stored object type. Returns -1 when the name is not found or there are no valid max/min
    ''' groups.
    ''' </summary>
    Private Function GetGroupSortedObjTypeFromName(ByRef GroupName As String) As Integer
        Dim Index As Integer
        Dim GroupIndex As Integer = NumValidGroupMaxMinGoals
        Dim ReturnInteger As Integer = -1

        For Index = 1 To GroupIndex
            If GroupsSortedValidMaxMinGoals(Index) = GroupName Then
                ReturnInteger = GroupSortedMaxMinGoalTypes(Index)
                Exit For
            End If
        Next Index
        Return ReturnInteger
    End Function

    ''' <summary>
    ''' Pipes and groups with JctType 0 are resolved with junction type 0. Junctions and groups with
    ''' JctType &gt; 0 pass their own JctType.
    ''' </summary>
    Private Function BuildComboListGoalUnits(ByRef ObjType As ComponentData.objtypesEnum, ByRef JctType As Integer, ByRef ParamType As Integer, Optional ByRef IsDifferential As Boolean = False) As String
        'Name: BuildComboListGoalUnits
        'Inputs: Object Type and for junctions fitting joints, the fitting type, and the parameter type for which to get valid units.
        'Outputs: a single string
        'Purpose: Builds a Pipe delimited list 'string | string...|string'
        'Revision History: Created 5/6/2004
        Dim GoalUnitType As Integer
        Dim ArgumentJT As Integer

        If ObjType = ComponentData.objtypesEnum.objtypePipe Then
            ArgumentJT = 0
            GoalUnitType = GetGSCGoalUnitType(ArgumentJT, ParamType, IsDifferential)
            Return Units_Mod.GetGridComboUnitString(GoalUnitType, True)
        ElseIf ObjType = ComponentData.objtypesEnum.objtypeGroup And JctType = 0 Then
            ArgumentJT = 0
            GoalUnitType = GetGSCGoalUnitType(ArgumentJT, ParamType, IsDifferential)
            Return Units_Mod.GetGridComboUnitString(GoalUnitType, True)
        ElseIf ObjType = ComponentData.objtypesEnum.objtypeJct Then
            GoalUnitType = GetGSCGoalUnitType(JctType, ParamType, IsDifferential)
            Return Units_Mod.GetGridComboUnitString(GoalUnitType, True)
        ElseIf ObjType = ComponentData.objtypesEnum.objtypeGroup And JctType > 0 Then
            GoalUnitType = GetGSCGoalUnitType(JctType, ParamType, IsDifferential)
            Return Units_Mod.GetGridComboUnitString(GoalUnitType, True)
        Else
            'can not occur
            GoalUnitType = GetGSCGoalUnitType(-1, ParamType, False)
            Return Units_Mod.GetGridComboUnitString(GoalUnitType, True)
        End If
    End Function

    ''' <summary>
    ''' Scans column 2 of every data row, including rows hidden by the "selected only" display mode.
    ''' </summary>
    Private Function AnyDifferentialUsed() As Boolean
        Dim row As Integer

        With GRD_Goals
            For row = 1 To .Rows - 1
                If .TextMatrix(row, 2) = DifferentialConstant Then
                    Return True
                End If
            Next row
        End With

        Return False    'case if never found a diff = not used
    End Function

    ''' <summary>
    ''' When any row is differential, the object 1 headers get "#1" added and the object 2 columns
    ''' 10 and 11 are shown. Call this after column 2 is filled for all rows.
    ''' </summary>
    Private Sub ShowHideDifferentialGoalColumns()
        'shows the differential goals columns if any goal is differential, If all goals are not differential, 
        'hides diff. goal columns
        With GRD_Goals
            If AnyDifferentialUsed() = True Then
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

    ''' <summary>
    ''' Counts from the grid checkboxes, not from GoalSeekManager, so the count includes edits not
    ''' yet saved and also hidden rows.
    ''' </summary>
    Private Function CalcNumAppliedGoals() As Integer
        'Name: CalcNumAppliedGoals
        'Inputs: none
        'Outputs: number of goals which are to be applied from checkboxes in grid of goals.
        'Purpose: determines all goals marked as being applied (by being checkbox on) in grid. Returns count of those marked.
        'Revision History : Created 7/26/2001
        Dim Row As Integer
        Dim AppliedCount As Integer = 0

        With GRD_Goals
            For Row = 1 To .Rows - 1
                ' Column 1 holds the Apply checkbox; row 0 is the header and is skipped.
                If .Cell(CellPropertySettings.flexcpChecked, Row, 1, Row, 1) = CellCheckedSettings.flexChecked Then
                    AppliedCount += 1
                End If
            Next Row
        End With

        Return AppliedCount

    End Function

    Private Function CalcNumAppliedVariables() As Integer
        'Name: CalcNumAppliedVariables
        'Inputs: none
        'Outputs: the number of variables that are marked as being applied to the optimization.
        'Purpose: Determines the number of variables that are marked as being applied.
        'Revision History : Created 7/13/2001. Modified for 4.23 to use GSCManager function 5/6/2004

        Return GoalsData.GoalSeekManager.NumAppliedVariables(False)
    End Function
#End Region

#Region "Form Diagnostics"
    Private Sub OPT_DisplayGoals_All_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_DisplayGoals_All.CheckedChanged
        'Name: OPT_DisplayGoals_All_CheckedChanged
        'Inputs:none
        'Outputs: none
        'Purpose: sets grid display mode
        'Revision History : Created for version 4.23 4/27/2004
        If LoadFlag = True Then Exit Sub
        HideGridUncheckedRows(GRD_Goals, 1, False)
    End Sub

    Private Sub OPT_DisplayGoals_Selected_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_DisplayGoals_Selected.CheckedChanged
        'Name: OPT_DisplayGoals_Selected_CheckedChanged
        'Inputs:none
        'Outputs: none
        'Purpose: sets grid display mode
        'Revision History : Created for version 4.23 4/27/2004
        If LoadFlag = True Then Exit Sub
        ' True hides the rows whose column 1 checkbox is unchecked.
        HideGridUncheckedRows(GRD_Goals, 1, True)
    End Sub

#End Region

#Region "Form Interaction"
    'General load save and display functions
    Friend Sub LoadGSCGoals()
        'Name: LoadGSCGoals
        'Inputs: None
        'Outputs: None
        'Purpose:
        '   - loads the goals from the goal seek manager into the grid
        '   - sets grid widths
        Dim GoalIndex As Integer
        Dim Row As Integer
        Dim ObjectIndex1 As Integer = 0
        Dim IsGoalDifferentialValid As Boolean
        Dim IsFullGoalValid As Boolean
        Dim Location As Integer
        Dim UnitTypeVal As Integer
        Dim UnitText As String
        Dim FoundGoalIn As Boolean

        With GRD_Goals
            ' One row per goal plus the header row, so row N shows GoalObj(N). With zero goals
            ' only the header remains, and the info label is hidden below.
            .Rows = GoalsData.GoalSeekManager.NumGoals + 1
            'load Goal data into grid
            For GoalIndex = 1 To GoalsData.GoalSeekManager.NumGoals '1... to account for the header row always being present.
                Row = GoalIndex
                FoundGoalIn = False
                ' RowData keeps the GoalID so a row can be tied back to its goal after rows are
                ' hidden.
                .RowData(Row) = GoalsData.GoalSeekManager.GoalObj(GoalIndex).GoalID
                'load the Checkbox state
                If GoalsData.GoalSeekManager.GoalObj(GoalIndex).Apply Then
                    .Cell(CellPropertySettings.flexcpChecked, Row, 1, Row, 1) = CellCheckedSettings.flexChecked
                Else
                    .Cell(CellPropertySettings.flexcpChecked, Row, 1, Row, 1) = CellCheckedSettings.flexUnchecked
                End If
                .Cell(CellPropertySettings.flexcpData, Row, 1, Row, 1) = "0"
                .Cell(CellPropertySettings.flexcpPictureAlignment, Row, 1, Row, 1) = PictureAlignmentSettings.flexPicAlignCenterCenter

                'load goal Type
                Select Case GoalsData.GoalSeekManager.GoalObj(GoalIndex).Differential
                    Case True
                        .TextMatrix(Row, 2) = DifferentialConstant
                    Case False
                        ' Non-differential goals with ObjectType >= 0 are point goals (pipe or
                        ' junction); negative types are group goals.
                        If GoalsData.GoalSeekManager.GoalObj(GoalIndex).ObjectType >= 0 Then
                            .TextMatrix(Row, 2) = PointConstant
                        Else
                            .TextMatrix(Row, 2) = GroupConstant
                        End If
                End Select
                .Cell(CellPropertySettings.flexcpData, Row, 2, Row, 2) = "1"         'values editable
                'load object type
                Select Case GoalsData.GoalSeekManager.GoalObj(GoalIndex).ObjectType
                    Case -2
                        .TextMatrix(Row, 3) = GroupMaxMinConstant
                        ' A group index of 0 means the named general group no longer exists.
                        If ComponentData.WkspGroups.GetGroupNameIndex(GoalsData.GoalSeekManager.GoalObj(GoalIndex).Object1Tag, Group_Cls.grouptypeEnum.grouptypeGeneral) = 0 Then
                            IsFullGoalValid = False
                        Else
                            IsFullGoalValid = True
                        End If
                    Case -1
                        .TextMatrix(Row, 3) = GroupSumConstant
                        If ComponentData.WkspGroups.GetGroupNameIndex(GoalsData.GoalSeekManager.GoalObj(GoalIndex).Object1Tag, Group_Cls.grouptypeEnum.grouptypeGeneral) = 0 Then
                            IsFullGoalValid = False
                        Else
                            IsFullGoalValid = True
                        End If
                    Case 0
                        .TextMatrix(Row, 3) = PipeConstant
                        ' IsTagOKToUse returning True means no pipe holds that tag, so the goal's
                        ' object is gone.
                        If ComponentData.PipeTagRegister.IsTagOKToUse(CInt(GoalsData.GoalSeekManager.GoalObj(GoalIndex).Object1Tag)) = True Then
                            'tag not being used
                            IsFullGoalValid = False
                        Else
                            IsFullGoalValid = True
                        End If
                    Case Else
                        'junction type
                        .TextMatrix(Row, 3) = JunctionTypeText(GoalsData.GoalSeekManager.GoalObj(GoalIndex).ObjectType)
                        If ComponentData.JctTagRegister.IsTagOKToUse(CInt(GoalsData.GoalSeekManager.GoalObj(GoalIndex).Object1Tag)) = True Then
                            'tag not being used
                            IsFullGoalValid = False
                        Else
                            IsFullGoalValid = True
                        End If
                End Select
                .Cell(CellPropertySettings.flexcpData, Row, 3, Row, 3) = "1"         'values editable

                'load Goal object
                If IsFullGoalValid = True Then
                    Select Case GoalsData.GoalSeekManager.GoalObj(GoalIndex).ObjectType
                        Case Is < 0
                            ' For group goals Object1Tag is the group name and is shown as it is.
                            .TextMatrix(Row, 8) = GoalsData.GoalSeekManager.GoalObj(GoalIndex).Object1Tag
                        Case 0
                            ObjectIndex1 = PipeIndexFromTag(GoalsData.GoalSeekManager.GoalObj(GoalIndex).Object1Tag)
                            If ObjectIndex1 > 0 Then
                                .TextMatrix(Row, 8) = PipeObj(ObjectIndex1).NumberAndName(True, 1, False)
                            Else
                                ' If the tag has no current pipe, the tag is shown with a "(*)"
                                ' marker. For example, tag 12 gives "P12   (*)".
                                ' GetPipeIndexForRow strips the trailing parenthetical before
                                ' reading the tag back.
                                .TextMatrix(Row, 8) = "P" & GoalsData.GoalSeekManager.GoalObj(GoalIndex).Object1Tag & "".PadLeft(3) & "(*)"
                            End If
                        Case Is > 0
                            'junction
                            ObjectIndex1 = JctIndexFromTag(GoalsData.GoalSeekManager.GoalObj(GoalIndex).Object1Tag)
                            If ObjectIndex1 > 0 Then
                                .TextMatrix(Row, 8) = JctObj(ObjectIndex1).NumberAndName(True, 1, False)
                            Else
                                .TextMatrix(Row, 8) = "J" & GoalsData.GoalSeekManager.GoalObj(GoalIndex).Object1Tag & "".PadLeft(3) & "(*)"
                            End If
                    End Select
                    'load the location
                    Select Case GoalsData.GoalSeekManager.GoalObj(GoalIndex).Object1Location
                        Case 1
                            .TextMatrix(Row, 9) = InletConstant
                        Case 2
                            .TextMatrix(Row, 9) = OutletConstant
                        Case Else
                            .TextMatrix(Row, 9) = "NA"
                    End Select
                Else
                    'the goal object does not exist
                    Select Case GoalsData.GoalSeekManager.GoalObj(GoalIndex).ObjectType
                        Case -2
                            If NumValidGroupMaxMinGoals > 0 Then
                                ' A missing group is replaced by the first valid group in
                                ' alphabetical order.
                                .TextMatrix(Row, 8) = GroupsSortedValidMaxMinGoals(1)    'default sorts alphabetically with first one
                            Else
                                'no valid groups - set to the first pipe
                                'Object 8
                                .TextMatrix(Row, 8) = GetObjNameAndNumber(ComponentData.objtypesEnum.objtypePipe, 0, NumPipeIndices, PipeIndicesSorted)
                                'set the goal type
                                .TextMatrix(Row, 3) = PipeConstant
                                'set the parameter type
                                'Object 4
                                .TextMatrix(Row, 4) = GetGSCGoalText(0, 0)
                                'set the units
                                'Object 7
                                .TextMatrix(Row, 7) = Units_Mod.GetCustomDisplayUnit(GetGSCGoalUnitType(0, 0, False), ComponentData.ParameterData.PreferredUnits(GetGSCGoalUnitType(0, 0, False)))
                                'set the location .. no location for pipes
                                .TextMatrix(Row, 9) = "NA"
                                FoundGoalIn = True
                            End If
                        Case -1
                            If NumValidGroupSumGoals > 0 Then
                                .TextMatrix(Row, 8) = GroupsSortedValidSumGoals(1)    'default sorts alphabetically with first one
                            Else
                                'no valid group sums - set to the first pipe
                                'set the Object 8
                                .TextMatrix(Row, 8) = GetObjNameAndNumber(ComponentData.objtypesEnum.objtypePipe, 0, NumPipeIndices, PipeIndicesSorted)
                                'set the type
                                .TextMatrix(Row, 3) = PipeConstant
                                'set the parameter type
                                'Object 4
                                .TextMatrix(Row, 4) = GetGSCGoalText(0, 0)
                                'set the units
                                'Object 7
                                .TextMatrix(Row, 7) = Units_Mod.GetCustomDisplayUnit(GetGSCGoalUnitType(0, 0, False), ComponentData.ParameterData.PreferredUnits(GetGSCGoalUnitType(0, 0, False)))
                                'set the location .. no location for pipes
                                'Object 9
                                .TextMatrix(Row, 9) = "NA"
                                FoundGoalIn = True
                            End If
                        Case 0
                            ' no valid pipes
                            .TextMatrix(Row, 8) = GetObjNameAndNumber(ComponentData.objtypesEnum.objtypePipe, 0, NumPipeIndices, PipeIndicesSorted)
                        Case Else
                            'no valid joints
                            .TextMatrix(Row, 8) = GetObjNameAndNumber(ComponentData.objtypesEnum.objtypeJct, 0, NumJctIndices, JctIndicesSorted)
                    End Select
                End If
                'load the object 1 state
                .Cell(CellPropertySettings.flexcpData, Row, 8, Row, 8) = "1"      'values editable
                ' Pipe goals and parameters without inlet/outlet show "NA", which locks the
                ' location cell.
                If .TextMatrix(Row, 9) = "NA" Then
                    .Cell(CellPropertySettings.flexcpData, Row, 9, Row, 9) = "0"      'values not editable
                Else
                    .Cell(CellPropertySettings.flexcpData, Row, 9, Row, 9) = "1"      'values editable
                End If
                'blank fields associated with differential
                'Object 10
                .TextMatrix(Row, 10) = "NA"
                'Object 11
                .TextMatrix(Row, 11) = "NA"
                .Cell(CellPropertySettings.flexcpData, Row, 10, Row, 10) = "0"      'values not editable
                .Cell(CellPropertySettings.flexcpData, Row, 11, Row, 11) = "0"      'values not editable
                ' Starts as valid. Only pipe and junction differential goals are checked against
                ' the tag registers; group goals stay valid.
                IsGoalDifferentialValid = True
                If GoalsData.GoalSeekManager.GoalObj(GoalIndex).Differential Then
                    'load differential fields from goal
                    If GoalsData.GoalSeekManager.GoalObj(GoalIndex).ObjectType = 0 Then
                        If ComponentData.PipeTagRegister.IsTagOKToUse(CInt(GoalsData.GoalSeekManager.GoalObj(GoalIndex).Object2Tag)) = True Then
                            'tag not being used
                            IsGoalDifferentialValid = False
                        End If
                    Else
                        If GoalsData.GoalSeekManager.GoalObj(GoalIndex).ObjectType > 0 Then
                            If ComponentData.JctTagRegister.IsTagOKToUse(CInt(GoalsData.GoalSeekManager.GoalObj(GoalIndex).Object2Tag)) = True Then
                                'tag not being used
                                IsGoalDifferentialValid = False
                            End If
                        End If
                    End If
                    ' When object 2 no longer exists, column 10 gets the first pipe or junction,
                    ' and column 11 stays "NA" and locked.
                    If IsGoalDifferentialValid = False And GoalsData.GoalSeekManager.GoalObj(GoalIndex).ObjectType = 0 Then
                        'Object 10
                        .TextMatrix(Row, 10) = GetObjNameAndNumber(ComponentData.objtypesEnum.objtypePipe, 0, NumPipeIndices, PipeIndicesSorted)
                    ElseIf IsGoalDifferentialValid = False And GoalsData.GoalSeekManager.GoalObj(GoalIndex).ObjectType > 0 Then
                        .TextMatrix(Row, 10) = GetObjNameAndNumber(ComponentData.objtypesEnum.objtypeJct, 0, NumJctIndices, JctIndicesSorted)
                    Else
                        'goal is valid
                        'Object 10
                        Select Case GoalsData.GoalSeekManager.GoalObj(GoalIndex).ObjectType
                            Case 0
                                ObjectIndex1 = PipeIndexFromTag(GoalsData.GoalSeekManager.GoalObj(GoalIndex).Object2Tag)
                                If ObjectIndex1 > 0 Then
                                    .TextMatrix(Row, 10) = PipeObj(ObjectIndex1).NumberAndName(True, 1, False)
                                Else
                                    .TextMatrix(Row, 10) = "P" & GoalsData.GoalSeekManager.GoalObj(GoalIndex).Object2Tag & "".PadLeft(3) & "(*)"
                                End If
                            Case Is > 0
                                ObjectIndex1 = JctIndexFromTag(GoalsData.GoalSeekManager.GoalObj(GoalIndex).Object2Tag)
                                If ObjectIndex1 > 0 Then
                                    .TextMatrix(Row, 10) = JctObj(ObjectIndex1).NumberAndName(True, 1, False)
                                Else
                                    .TextMatrix(Row, 10) = "J" & GoalsData.GoalSeekManager.GoalObj(GoalIndex).Object2Tag & "".PadLeft(3) & "(*)"
                                End If
                        End Select
                        'values editable
                        .Cell(CellPropertySettings.flexcpData, Row, 10, Row, 10) = "1"
                        'Object 11
                        Select Case GoalsData.GoalSeekManager.GoalObj(GoalIndex).Object2Location
                            Case 1
                                .TextMatrix(Row, 11) = InletConstant
                            Case 2
                                .TextMatrix(Row, 11) = OutletConstant
                            Case Else
                                .TextMatrix(Row, 11) = "NA"
                        End Select
                        If .TextMatrix(Row, 11) = "NA" Then
                            .Cell(CellPropertySettings.flexcpData, Row, 11, Row, 11) = "0"      'values not editable
                        Else
                            .Cell(CellPropertySettings.flexcpData, Row, 11, Row, 11) = "1"      'values editable
                        End If
                    End If
                End If
                'fill out dynamic fields after done finalizing goal validity
                If FoundGoalIn = False Then
                    'load goal parameter (object 4) taking into account group sum/max/min
                    Select Case .TextMatrix(Row, 3)
                        Case GroupMaxMinConstant 'max/min groups
                            .TextMatrix(Row, 4) = GetGSCGoalText(GetGroupSortedObjTypeFromName((.TextMatrix(Row, 8))), GoalsData.GoalSeekManager.GoalObj(GoalIndex).ParameterType)
                        Case GroupSumConstant 'sum groups
                            .TextMatrix(Row, 4) = GetGSCGoalText(-1, GoalsData.GoalSeekManager.GoalObj(GoalIndex).ParameterType)
                        Case PipeConstant 'pipe
                            .TextMatrix(Row, 4) = GetGSCGoalText(0, GoalsData.GoalSeekManager.GoalObj(GoalIndex).ParameterType)
                        Case Else 'pointType
                            .TextMatrix(Row, 4) = GetGSCGoalText(GoalsData.GoalSeekManager.GoalObj(GoalIndex).ObjectType, GoalsData.GoalSeekManager.GoalObj(GoalIndex).ParameterType)
                    End Select
                    .Cell(CellPropertySettings.flexcpData, Row, 4, Row, 4) = "1" 'values editable
                    'Object 5
                    Select Case GoalsData.GoalSeekManager.GoalObj(GoalIndex).GoalOperator
                        Case 1
                            .TextMatrix(Row, 5) = GreaterConstant
                            .Cell(CellPropertySettings.flexcpData, Row, 5, Row, 5) = "1"       'values editable
                        Case 3
                            .TextMatrix(Row, 5) = LesserConstant
                            .Cell(CellPropertySettings.flexcpData, Row, 5, Row, 5) = "1"       'values editable
                        Case Else
                            .TextMatrix(Row, 5) = EqualConstant
                            .Cell(CellPropertySettings.flexcpData, Row, 5, Row, 5) = "0"       'values not editable
                    End Select
                    ' The goal value is written only when both objects exist, so a row pointing to
                    ' a replaced object has an empty value cell.
                    If IsFullGoalValid = True And IsGoalDifferentialValid = True Then
                        .TextMatrix(Row, 6) = ToSTR(GoalsData.GoalSeekManager.GoalObj(GoalIndex).GoalValue)
                    End If
                    'set the units
                    'Object 7
                    If GoalsData.GoalSeekManager.GoalObj(GoalIndex).ObjectType = -2 Then
                        GoalsData.GoalSeekManager.GoalObj(GoalIndex).UpdateGroupObjectType()
                        Location = GoalsData.GoalSeekManager.GoalObj(GoalIndex).GroupMaxMinJctType
                    Else
                        Location = GoalsData.GoalSeekManager.GoalObj(GoalIndex).ObjectType
                    End If
                    UnitTypeVal = GetGSCGoalUnitType(Location, GoalsData.GoalSeekManager.GoalObj(GoalIndex).ParameterType,
                                                     GoalsData.GoalSeekManager.GoalObj(GoalIndex).Differential)
                    ' Shows the goal's saved units, converted to the custom display text for that
                    ' unit type.
                    UnitText = Units_Mod.GetCustomDisplayUnit(UnitTypeVal, GoalsData.GoalSeekManager.GoalObj(GoalIndex).GoalValueUnits)
                    .TextMatrix(Row, 7) = UnitText
                End If
                'mark objects 6 and 7 for editing
                .Cell(CellPropertySettings.flexcpData, Row, 6, Row, 6) = "1"
                .Cell(CellPropertySettings.flexcpData, Row, 7, Row, 7) = "1"

                'Object 12
                If XTSEnabled Then
                    ' Column 12 is filled only when XTSEnabled. An empty table name shows
                    ' NullConstant.
                    If EmptyString(GoalsData.GoalSeekManager.GoalObj(GoalIndex).TransientTableName) = False Then
                        .TextMatrix(Row, 12) = GoalsData.GoalSeekManager.GoalObj(GoalIndex).TransientTableName
                    Else
                        .TextMatrix(Row, 12) = NullConstant
                    End If
                    'values editable
                    .Cell(CellPropertySettings.flexcpData, Row, 12, Row, 12) = "1"
                End If

                'Object 13
                .TextMatrix(Row, 13) = ToSTR(GoalsData.GoalSeekManager.GoalObj(GoalIndex).GoalWeighting)
                'values not editable
                .Cell(CellPropertySettings.flexcpData, Row, 13, Row, 13) = "0"
            Next GoalIndex
            'reset the grid column unique IDs
            ResetGridIndices(GRD_Goals)
            'show or hide the differential columns
            ShowHideDifferentialGoalColumns()
            'set the column widths
            .AutoSizeCols(2, 13, 20)
            'show or hide the label that tells the user how to change the goal
            If .Rows >= 2 Then
                LBL_GoalInfo.Visible = True
            Else
                LBL_GoalInfo.Visible = False
            End If

            ' The error panel is shown whenever the goals section has undefined-item text.
            If GoalsData.GSCUndefinedText(AnalysisSetup.Section.GSC_Goals).Length > 0 Then
                PNL_Errors.Visible = True
            Else
                PNL_Errors.Visible = False
            End If
        End With 'GRD_Goals
    End Sub

    ''' <summary>
    ''' The backup arrays are 1-based to match VariableObj and GoalObj; element 0 is unused. They
    ''' are resized only when the count is above zero, so a zero count leaves earlier arrays in
    ''' place.
    ''' </summary>
    Private Sub BackupData()
        Dim Index As Integer

        'get backup
        GSCOptimizationBack.CopyMeFrom(GoalsData.GoalSeekControl)

        'fill boolean arrays
        If GoalsData.GoalSeekManager.NumVariables > 0 Then
            ReDim VarBack(GoalsData.GoalSeekManager.NumVariables)
            For Index = 1 To GoalsData.GoalSeekManager.NumVariables  '10/18/2006 was 0 to < not 1 to <=
                VarBack(Index) = GoalsData.GoalSeekManager.VariableObj(Index).Apply
            Next Index
        End If

        If GoalsData.GoalSeekManager.NumGoals > 0 Then
            ReDim GoalBack(GoalsData.GoalSeekManager.NumGoals)
            For Index = 1 To GoalsData.GoalSeekManager.NumGoals  '10/18/2006 was 0 to < not 1 to <=
                GoalBack(Index) = GoalsData.GoalSeekManager.GoalObj(Index).Apply
            Next Index
        End If
    End Sub

    ''' <summary>
    ''' Precondition: BackupData has run, and NumVariables and NumGoals are not larger than at
    ''' backup time. Otherwise VarBack or GoalBack is indexed past its end.
    ''' </summary>
    Friend Sub RestoreData()
        'name: RestoreData
        'inputs: class level backup variables
        'purpose: restores the data from the backup
        'outputs:class level optimization object variable which holds the backup
        'revision history: created 8/6/2004
        Dim Index As Integer

        'load backup
        GoalsData.GoalSeekControl.CopyMeFrom(GSCOptimizationBack)

        'set apply
        If GoalsData.GoalSeekManager.NumVariables > 0 Then
            For Index = 1 To GoalsData.GoalSeekManager.NumVariables  '10/18/2006 was 0 to < not 1 to <=
                GoalsData.GoalSeekManager.VariableObj(Index).Apply = VarBack(Index)
            Next Index
        End If

        If GoalsData.GoalSeekManager.NumGoals > 0 Then
            For Index = 1 To GoalsData.GoalSeekManager.NumGoals  '10/18/2006 was 0 to < not 1 to <=
                GoalsData.GoalSeekManager.GoalObj(Index).Apply = GoalBack(Index)
            Next Index
        End If
    End Sub
#End Region

#Region "General Program"
    ''' <summary>
    ''' Returns -1 for the header row (Row 0) or when no junction matches. The cell text is expected
    ''' in the NumberAndName form, with any trailing "(*)" removed before the tag is read.
    ''' </summary>
    Private Function GetJctIndexForRow(ByRef Grid1 As C1FlexGridClassic, ByRef Row As Integer, ByRef ColToCheck As Integer) As Integer
        'Name: GetJctIndexForRow
        'Inputs: 
        '   Grid1: any grid with junction names in the column to check
        '   Row: the row to get the Element Index for
        'Outputs: the global index of the junction
        'Purpose: gets the index of the junction in your grid
        'Revision History : Created 10/11/2000
        Dim ElementString As String
        Dim TagVal As Integer
        Dim ReturnVal As Integer = -1

        With Grid1
            If Row > 0 Then
                ElementString = (RemoveEndParentheticalString(.TextMatrix(Row, ColToCheck)))
                ElementString = RemoveEndParentheticalString(.TextMatrix(Row, ColToCheck)).Trim
                ElementString = RightX(ElementString, 1)
                TagVal = CInteger(ElementString, False)
                ReturnVal = JctIndexFromTag(TagVal)
            End If
        End With

        Return ReturnVal
    End Function

    ''' <summary>
    ''' Returns -1 for the header row (Row 0) or when no pipe matches. Reads the tag back from the
    ''' display text written by LoadGSCGoals, including the "(*)" form for missing pipes.
    ''' </summary>
    Private Function GetPipeIndexForRow(ByRef Grid1 As C1FlexGridClassic, ByRef Row As Integer, ByRef ColToCheck As Integer) As Integer
        'Name: GetPipeIndexForRow
        'Inputs: 
        '   Grid1: any grid with pipe names in the column to check
        '   Row: the row to get the Element Index for
        'Outputs: the global index of the pipe
        'Purpose: gets the index of the pipe in your grid
        'Revision History : Created 10/11/2000
        Dim ElementString As String
        Dim TagVal As Integer
        Dim ReturnVal As Integer = -1

        With Grid1
            If Row > 0 Then
                ElementString = (RemoveEndParentheticalString(.TextMatrix(Row, ColToCheck)))
                ElementString = RemoveEndParentheticalString(.TextMatrix(Row, ColToCheck)).Trim
                ElementString = RightX(ElementString, 1)
                TagVal = CInteger(ElementString, False)
                ReturnVal = PipeIndexFromTag(TagVal)
            End If
        End With
        Return ReturnVal
    End Function

    ''' <summary>
    ''' Relies on column 2 holding DifferentialConstant, as written by LoadGSCGoals. Row must be a
    ''' valid grid row.
    ''' </summary>
    Private Function IsDifferentialGoal(ByRef Row As Integer) As Boolean
        'Revision history: created in 4.21 6/21/2000

        With GRD_Goals
            If .TextMatrix(Row, 2) = DifferentialConstant Then Return True
        End With

        Return False
    End Function
#End Region
End Class
