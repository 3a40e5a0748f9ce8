' Backs the goal-seek-and-control dialog: two buttons append default rows to the variables and
' goals grids, and the OK button copies both grids into GSCManager, checks them, and closes the
' form only when they are consistent. On OK the steps run in a fixed order: DataOK,
' ClearOutputWindows, TransferGSCParameters (which rebuilds GSCManager from the grids),
' TransferGSCOptParameters, an optional prompt to turn goal seeking on, SetObjectIndices, then
' CheckVariablesAndGoals. The grids are the shared state, with RowData holding the saved ID and
' each cell's Data holding a "1"/"0" warning flag. The remaining handlers show a context menu that
' reloads grids, open a spec window or a popup for the object in a goal row, and refresh a
' description.
Option Strict Off
Option Explicit On
Imports CodeBase.Common_Mod

Imports System.Text
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.XtraCharts
Imports CodeBase.GlobalDeclarations

Partial Friend Class GSCMgr_Form
    Inherits System.Windows.Forms.Form


    Private Sub BTN_NewVariable_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_NewVariable.Click

        ' Only in EXE_Mode does a runtime error get skipped, with execution moving on to the next
        ' statement, so a failure partway through can leave the new row only partly filled;
        ' otherwise errors propagate to the caller.
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next

        Dim JctTypeIndex As Integer
        Dim JctIndex As Integer
        Dim JctTypeIndexGotten As Integer
        Dim RowNumber As Integer
        Dim Cntr As Integer

        With GRD_Variables
            ' Row 0 is the header, so the appended row's index is Rows - 1; column 0 shows that
            ' index as the row number.
            .Rows = .Rows + 1

            RowNumber = .Rows - 1
            .TextMatrix(RowNumber, 0) = ToSTR(RowNumber)

            .Cell(CellPropertySettings.flexcpData, RowNumber, 0, RowNumber, 0) = "0" 'Variable ID
            .Cell(CellPropertySettings.flexcpChecked, RowNumber, 1, RowNumber, 1) = CellCheckedSettings.flexChecked
            .Cell(CellPropertySettings.flexcpData, RowNumber, 1, RowNumber, 1) = "0" 'Apply flag
            .Cell(CellPropertySettings.flexcpPictureAlignment, RowNumber, 1, RowNumber, 1) = PictureAlignmentSettings.flexPicAlignCenterCenter
            .TextMatrix(RowNumber, 2) = JunctionConstant
            .Cell(CellPropertySettings.flexcpData, RowNumber, 2, RowNumber, 2) = "1" 'Display warning if not in combo box list

            ' Picks the first junction type in the sorted valid list whose NumberOfComponentTypes
            ' is nonzero (the integer is tested as a Boolean); e.g. if entries 1 and 2 give 0 and
            ' entry 3 gives 2, entry 3 is used. JctTypeIndexGotten stays 0 when none qualify.
            If NumJctTypesSortedValidVariables > 0 Then
                JctTypeIndexGotten = 0
                For Cntr = 1 To NumJctTypesSortedValidVariables
                    JctTypeIndex = GetJctTypeFromName(JctTypesSortedValidVariables(Cntr))
                    If NumberOfComponentTypes(JctTypeIndex) Then
                        'Valid variable type
                        JctTypeIndexGotten = Cntr
                        Exit For
                    End If
                Next
                If JctTypeIndexGotten > 0 Then
                    .TextMatrix(RowNumber, 3) = JctTypesSortedValidVariables(JctTypeIndexGotten)
                    ' Gives the same index the loop held when it exited, now tied to the chosen
                    ' name.
                    JctTypeIndex = GetJctTypeFromName(JctTypesSortedValidVariables(JctTypeIndexGotten))
                    .Cell(CellPropertySettings.flexcpData, RowNumber, 3, RowNumber, 3) = "1" 'Display warning if not in combo box list
                Else
                    JctTypeIndex = 0  'shouldn't happen
                    .Cell(CellPropertySettings.flexcpData, RowNumber, 3, RowNumber, 3) = "0" 'Display warning if not in combo box list
                End If
            Else
                JctTypeIndex = 0  'shouldn't happen
                .Cell(CellPropertySettings.flexcpData, RowNumber, 3, RowNumber, 3) = "0" 'Display warning if not in combo box list
            End If

            ' The result of GetFirstJctIndexOfType is used as a position into JctIndicesSorted,
            ' not as a junction index.
            If JctTypeIndex > 0 Then
                JctIndex = GetFirstJctIndexOfType(JctTypeIndex, True, 1)

                .TextMatrix(RowNumber, 4) = GetObjNameAndNumber(objtypesEnum.objtypeJct, JctIndicesSorted(JctIndex), NumJctIndices, JctIndicesSorted)
                .Cell(CellPropertySettings.flexcpData, RowNumber, 4, RowNumber, 4) = "1" 'Display warning if not in combo box list
            Else
                .Cell(CellPropertySettings.flexcpData, RowNumber, 4, RowNumber, 4) = "0" 'Should not be more than one jct without valid variables anymore. Leave want warning anyway.
            End If

            If JctTypeIndex > 0 Then
                ' Passing -1 asks GetGSCVarText for the text it returns for this junction type,
                ' which becomes the default parameter for the row.
                .TextMatrix(RowNumber, 5) = GetGSCVarText(JctTypeIndex, -1)
                .Cell(CellPropertySettings.flexcpData, RowNumber, 5, RowNumber, 5) = "1" 'Display warning if not in combo box list
            Else
                .Cell(CellPropertySettings.flexcpData, RowNumber, 5, RowNumber, 5) = "0" 'Should not appear without a jct anymore. Leave want warning anyway.
            End If

            ' A link of NullConstant is stored as LinkTag 0 when the grid is transferred.
            .TextMatrix(RowNumber, 6) = NullConstant
            .Cell(CellPropertySettings.flexcpData, RowNumber, 6, RowNumber, 6) = "1" 'Display warning if not in combo box list

            ' Resizes only columns 2 through 8, the data columns of this grid, with 20 units of
            ' extra space.
            .AutoSizeCols(2, 8, 20)

            ' After an append there is always at least one data row below the header, so the label
            ' is shown here.
            If .Rows >= 2 Then
                LBL_VariableInfo.Visible = True
            Else
                LBL_VariableInfo.Visible = False
            End If
        End With

        With GRD_Variables
            If .Rows > 1 Then
                ' Selects the first data row, not the row just added.
                .Select(1, 1)
            End If
        End With

    End Sub

    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
        Dim AnyInconsistencies As Boolean
        Dim InconsistencyString As String
        Dim sb = New StringBuilder()
        Dim ButtonPushed As System.Windows.Forms.DialogResult

        ' Any failure in DataOK leaves GSCManager untouched and the form open.
        If DataOK() = False Then Exit Sub


        ' ClearOutputWindows reports through AnyInconsistencies; when that comes back True the OK
        ' is abandoned before any data is transferred.
        ClearOutputWindows(False, True, True, AnyInconsistencies, True)
        If AnyInconsistencies = True Then Exit Sub

        ' Both transfers must run before SetObjectIndices and CheckVariablesAndGoals, because
        ' those work on what GSCManager now holds.
        TransferGSCParameters()
        TransferGSCOptParameters()

        ' The prompt is offered only while goal seeking is not set to gscAccessUse.
        If FORMMDI.gscAccess <> GlobalDeclarations.gscAccessEnum.gscAccessUse Then

            ' And does not short-circuit, so both counts are always computed; both must be above
            ' zero for the prompt to appear.
            If CalcNumAppliedGoals() > 0 And CalcNumAppliedVariables() > 0 Then
                'We have variables and goals (maybe not applied), but goal seeking is off.  Ask user
                'if they wish to use goal seek.
                sb.AppendLine("Goal seeking is currently being ignored. Select 'Goal Seek and Control' on the Analysis menu to use goal seeking.")
                sb.AppendLine()
                sb.AppendLine("Would you like goal seeking to be turned on right now?")
                ' The form stays open here. The prompt, SetObjectIndices and the consistency
                ' check below still run with it.
                ButtonPushed = ShowMessage(sb.ToString(), Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Exclamation, Me, -1, Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
                ' Only a Yes answer switches access to gscAccessUse; No leaves goal seeking
                ' ignored, but the OK still goes on.
                If ButtonPushed = Windows.Forms.DialogResult.Yes Then FORMMDI.gscAccess = gscAccessEnum.gscAccessUse
            End If
        End If

        ' Object indices are set before the consistency check so the check sees the current model
        ' objects.
        GSCManager.SetObjectIndices()

        ' On failure the inconsistencies are listed in a modal info form and this form stays open,
        ' with GSCManager already holding the transferred grid data.
        If Not GSCManager.CheckVariablesAndGoals(InconsistencyString, -1, False) = True Then

            Dim FRM_GeneralInfo As New General_Info_Form

            With FRM_GeneralInfo
                .Text = "Goal Seek and Control Inconsistencies"
                .HelpTopic = HelpSource.HelpEnum.Goal_Seek_And_Control_Inconsistencies

                AddStringArrayToListBox(.LST_Info, InconsistencyString, True)
                .ShowData(0, 0, True)

            End With
            FRM_GeneralInfo.ShowDialog()
        Else

            ' Reached only when the check passes; the status, window refresh and unsaved flag are
            ' set before the form closes.
            GSCManager.SetGSCStatus()

            ' The model data window is refilled at once; any window other than the workspace is
            ' flagged through WorkspaceChangeFlag.
            If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.MODEL_DATA_WINDOW Then
                FillMDGSC()
            ElseIf FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then
                'No data on workspace that needs to be carried between windows, so nothing needs to be done.
            Else
                WorkspaceChangeFlag = True
            End If

            ' Marks the model as unsaved while keeping the existing output.
            ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput

            Me.Close()
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds GSCManager's variables and goals from scratch, one variable per GRD_Variables data
    ''' row and one goal per GRD_Goals data row, so grid row order becomes index order.
    ''' </summary>
    Private Sub TransferGSCParameters()

        Dim Row As Integer
        Dim VariableIndex As Integer
        Dim GoalIndex As Integer

        Dim ObjString, TagString As String
        Dim ObjIndex As Integer
        Dim ParameterIndex As Integer
        Dim ObjTypeIndex As Integer
        Dim VariableID As Integer
        Dim Object1Tag, Object2Tag As String
        Dim VariableString, GoalString As String

        ' Clearing first means rows deleted from the grid vanish from GSCManager, and repeated OK
        ' clicks do not add duplicates.
        GSCManager.ClearAllData()

        With GRD_Variables

            ' Row 0 is the header and is skipped.
            For Row = 1 To .Rows - 1

                VariableIndex = GSCManager.AddVariable

                ' A positive RowData keeps the variable's existing ID; zero or less draws a new
                ' one from GetNextVaraibleIDToUse.
                VariableID = .RowData(Row)
                If VariableID > 0 Then
                    GSCManager.VariableObj(VariableIndex).VariableID = VariableID
                Else
                    GSCManager.VariableObj(VariableIndex).VariableID = GSCManager.GetNextVaraibleIDToUse
                End If

                If .Cell(CellPropertySettings.flexcpChecked, Row, 1, Row, 1) = CellCheckedSettings.flexChecked Then
                    GSCManager.VariableObj(VariableIndex).Apply = True
                Else
                    GSCManager.VariableObj(VariableIndex).Apply = False
                End If

                ' Junction rows take their object type from the junction type name in column 3,
                ' and pipe rows use objtypePipe; any other text leaves ObjectType as AddVariable
                ' set it.
                Select Case .TextMatrix(Row, 2)
                    Case JunctionConstant 'Junction
                        GSCManager.VariableObj(VariableIndex).ObjectType = GetJctTypeFromName(.TextMatrix(Row, 3))
                    Case PipeConstant 'PipeConstant
                        GSCManager.VariableObj(VariableIndex).ObjectType = objtypesEnum.objtypePipe
                End Select

                ' The object text in column 4 has its trailing parenthetical removed and is
                ' trimmed before the tag is taken from it.
                ObjString = CommonStrings.RemoveEndParentheticalString(.TextMatrix(Row, 4))
                ObjString = ObjString.Trim

                ' A non-negative object type takes the tag through RightX(ObjString, 1); a
                ' negative type converts the whole trimmed text.
                If GSCManager.VariableObj(VariableIndex).ObjectType >= 0 Then
                    TagString = CommonStrings.RightX(ObjString, 1)
                Else
                    TagString = ObjString
                End If
                GSCManager.VariableObj(VariableIndex).ObjectTag = CommonNumbers.CInteger(TagString, False)

                ' The index is looked up from column 3 even for pipe rows, and
                ' GetGSCVarIndexFromText maps the parameter text in column 5 against it.
                ObjTypeIndex = GetJctTypeFromName(.TextMatrix(Row, 3))
                GSCManager.VariableObj(VariableIndex).ParameterType = GetGSCVarIndexFromText(ObjTypeIndex, .TextMatrix(Row, 5))

                ' NullConstant means no link and becomes LinkTag 0; any other link text is parsed
                ' the same way as the object text.
                If .TextMatrix(Row, 6) = NullConstant Then
                    GSCManager.VariableObj(VariableIndex).LinkTag = 0
                Else
                    TagString = CommonStrings.RemoveEndParentheticalString(.TextMatrix(Row, 6)).Trim
                    TagString = CommonStrings.RightX(TagString, 1)
                    GSCManager.VariableObj(VariableIndex).LinkTag = CommonNumbers.CSingle(TagString, False, False)
                End If

                ' A blank bound is stored as the value from GetSpecialOutputFlags(3, False) rather
                ' than a number; a filled bound is converted with CSingle.
                If (.TextMatrix(Row, 7) = vbNullString) = False Then
                    GSCManager.VariableObj(VariableIndex).BoundLower = CommonNumbers.CSingle(.TextMatrix(Row, 7), False, False)
                Else
                    GSCManager.VariableObj(VariableIndex).BoundLower = Common_Mod.GetSpecialOutputFlags(3, False)
                End If
                If (.TextMatrix(Row, 8) = vbNullString) = False Then
                    GSCManager.VariableObj(VariableIndex).BoundUpper = CommonNumbers.CSingle(.TextMatrix(Row, 8), False, False)
                Else
                    GSCManager.VariableObj(VariableIndex).BoundUpper = Common_Mod.GetSpecialOutputFlags(3, False)
                End If

            Next Row

        End With

        With GRD_Goals

            For Row = 1 To .Rows - 1

                ' Reset on every row, so a row that sets neither tag cannot inherit values from
                ' the previous row.
                Object1Tag = "None"
                Object2Tag = "NA"

                GoalIndex = GSCManager.AddGoal

                ' Same ID rule as for variables: a positive RowData keeps the goal ID, anything
                ' else gets GetNextGoalIDToUse.
                VariableID = .RowData(Row)
                If VariableID > 0 Then
                    GSCManager.GoalObj(GoalIndex).GoalID = VariableID
                Else
                    GSCManager.GoalObj(GoalIndex).GoalID = GSCManager.GetNextGoalIDToUse
                End If

                If .Cell(CellPropertySettings.flexcpChecked, Row, 1, Row, 1) = CellCheckedSettings.flexChecked Then
                    GSCManager.GoalObj(GoalIndex).Apply = True
                Else
                    GSCManager.GoalObj(GoalIndex).Apply = False
                End If


                ' Point and group goals are not differential; any other text in column 2 leaves
                ' Differential as AddGoal set it.
                Select Case .TextMatrix(Row, 2)
                    Case DifferentialConstant 'Differential
                        GSCManager.GoalObj(GoalIndex).Differential = True
                    Case PointConstant, GroupConstant
                        GSCManager.GoalObj(GoalIndex).Differential = False
                End Select

                ' Column 3 picks the object kind. Group rows take column 8 as is, as a group name;
                ' pipe and junction rows parse a tag from column 8 and, for differential goals, a
                ' second tag from column 10.
                Select Case .TextMatrix(Row, 3)

                    Case GroupMaxMinConstant
                        ' For group max/min goals, ObjTypeIndex comes from the group name and is
                        ' used only for the parameter lookup below; the goal's ObjectType is still
                        ' objtypeGroupMaxMin.
                        ObjTypeIndex = GetGroupSortedObjTypeFromName(.TextMatrix(Row, 8))
                        GSCManager.GoalObj(GoalIndex).ObjectType = objtypesEnum.objtypeGroupMaxMin
                        TagString = .TextMatrix(Row, 8)
                    Case GroupSumConstant
                        ObjTypeIndex = objtypesEnum.objtypeGroupSum
                        GSCManager.GoalObj(GoalIndex).ObjectType = objtypesEnum.objtypeGroupSum
                        TagString = .TextMatrix(Row, 8)
                    Case PipeConstant
                        ObjTypeIndex = objtypesEnum.objtypePipe
                        GSCManager.GoalObj(GoalIndex).ObjectType = objtypesEnum.objtypePipe

                        TagString = CommonStrings.RemoveEndParentheticalString(.TextMatrix(Row, 8))
                        TagString = CommonStrings.RightX(TagString, 1).Trim

                        If .TextMatrix(Row, 2) = DifferentialConstant Then
                            Object1Tag = CommonStrings.RemoveEndParentheticalString(.TextMatrix(Row, 10))
                            Object1Tag = CommonStrings.RightX(Object1Tag, 1).Trim
                        End If

                    Case Else

                        ObjTypeIndex = GetJctTypeFromName(.TextMatrix(Row, 3))

                        GSCManager.GoalObj(GoalIndex).ObjectType = ObjTypeIndex

                        TagString = CommonStrings.RemoveEndParentheticalString(.TextMatrix(Row, 8))
                        TagString = CommonStrings.RightX(TagString, 1).Trim

                        If .TextMatrix(Row, 2) = DifferentialConstant Then
                            Object1Tag = CommonStrings.RemoveEndParentheticalString(.TextMatrix(Row, 10))
                            Object1Tag = CommonStrings.RightX(Object1Tag, 1).Trim
                        End If

                End Select

                ' The parameter text in column 4 is resolved against ObjTypeIndex, so it depends
                ' on the object kind chosen above.
                ParameterIndex = Optimization_Mod.GetGSCGoalIndexFromText(ObjTypeIndex, .TextMatrix(Row, 4))
                GSCManager.GoalObj(GoalIndex).ParameterType = ParameterIndex


                ' An operator text matching none of the three constants leaves GoalOperator
                ' unchanged.
                Select Case .TextMatrix(Row, 5)

                    Case EqualConstant
                        GSCManager.GoalObj(GoalIndex).GoalOperator = GlobalDeclarations.gscOperatorEnum.gscOperationEQ
                    Case GreaterConstant
                        GSCManager.GoalObj(GoalIndex).GoalOperator = GlobalDeclarations.gscOperatorEnum.gscOperationGE
                    Case LesserConstant
                        GSCManager.GoalObj(GoalIndex).GoalOperator = GlobalDeclarations.gscOperatorEnum.gscOperationLE

                End Select

                ' The value comes from column 6 through CSingle; the units text in column 7 is
                ' stored as is.
                GSCManager.GoalObj(GoalIndex).GoalValue = CommonNumbers.CSingle(.TextMatrix(Row, 6), False, False)
                GSCManager.GoalObj(GoalIndex).GoalValueUnits = .TextMatrix(Row, 7)
                ' Object1Tag the local holds the second object's tag; it is the one written to
                ' Object2Tag, and stays "None" except for differential pipe or junction goals.
                GSCManager.GoalObj(GoalIndex).Object1Tag = TagString
                GSCManager.GoalObj(GoalIndex).Object2Tag = Object1Tag
                ' Inlet maps to 1 and Outlet to 2; anything else, such as the "NA" a new goal row
                ' starts with, maps to 0.
                Select Case .TextMatrix(Row, 9)
                    Case InletConstant
                        GSCManager.GoalObj(GoalIndex).Object1Location = 1
                    Case OutletConstant
                        GSCManager.GoalObj(GoalIndex).Object1Location = 2
                    Case Else
                        GSCManager.GoalObj(GoalIndex).Object1Location = 0
                End Select

                Select Case .TextMatrix(Row, 11)
                    Case InletConstant
                        GSCManager.GoalObj(GoalIndex).Object2Location = 1
                    Case OutletConstant
                        GSCManager.GoalObj(GoalIndex).Object2Location = 2
                    Case Else
                        GSCManager.GoalObj(GoalIndex).Object2Location = 0
                End Select

                ' NullConstant is stored as the table name "None".
                If .TextMatrix(Row, 12) = NullConstant Then
                    GSCManager.GoalObj(GoalIndex).TransientTableName = "None"
                Else
                    GSCManager.GoalObj(GoalIndex).TransientTableName = .TextMatrix(Row, 12)
                End If

                ' The dialog changed to a checkbox which was never checked if it was turned off.
                ' The text box is set to 1, so this covers the Case where it wasn't changed. 
                ' If it was changed to checked without changing the text box value, then it would equal 1 anyway
                If CommonControls.IsCheckBoxChecked(Me.CHK_UseWeightFactorsOnGoals) Then
                    ' With the checkbox on, the weight comes from column 13; with it off, every
                    ' goal gets 1.0 whatever the column holds.
                    GSCManager.GoalObj(GoalIndex).GoalWeighting = CommonNumbers.CSingle(.TextMatrix(Row, 13), False, False)
                Else
                    GSCManager.GoalObj(GoalIndex).GoalWeighting = 1.0
                End If

            Next Row

        End With

    End Sub


    ''' <summary>
    ''' Appends one goal row with defaults: a point goal on the first sorted pipe, using the
    ''' parameter and units for goal text index (0, 1), with a blank value and weight 1.
    ''' </summary>
    Private Sub BTN_NewGoal_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_NewGoal.Click

        If GlobalDeclarations.EXE_Mode Then On Error Resume Next
        Dim RowNumber As Integer

        With GRD_Goals

            ' Row 0 is the header, so the new row's index is Rows - 1.
            .Rows = .Rows + 1

            RowNumber = .Rows - 1
            .TextMatrix(RowNumber, 0) = ToSTR(RowNumber)

            .Cell(CellPropertySettings.flexcpData, RowNumber, 0, RowNumber, 0) = "0" 'Goal ID
            .Cell(CellPropertySettings.flexcpChecked, RowNumber, 1, RowNumber, 1) = CellCheckedSettings.flexChecked
            .Cell(CellPropertySettings.flexcpData, RowNumber, 1, RowNumber, 1) = "0" 'Apply flag
            .Cell(CellPropertySettings.flexcpPictureAlignment, RowNumber, 1, RowNumber, 1) = PictureAlignmentSettings.flexPicAlignCenterCenter

            .TextMatrix(RowNumber, 2) = PointConstant
            .Cell(CellPropertySettings.flexcpData, RowNumber, 2, RowNumber, 2) = "1" 'Display warning if not in combo box list

            .TextMatrix(RowNumber, 3) = PipeConstant
            .Cell(CellPropertySettings.flexcpData, RowNumber, 3, RowNumber, 3) = "1" 'Display warning if not in combo box list

            ' GetGSCGoalText(0, 1) and GetGSCGoalUnitType(0, 1, False) below use the same
            ' arguments, so the default units match the default parameter.
            .TextMatrix(RowNumber, 4) = GetGSCGoalText(0, 1)
            .Cell(CellPropertySettings.flexcpData, RowNumber, 4, RowNumber, 4) = "1" 'Display warning if not in combo box list

            ' The default object is the pipe at position 1 in PipeIndicesSorted.
            .TextMatrix(RowNumber, 8) = GetObjNameAndNumber(objtypesEnum.objtypePipe, PipeIndicesSorted(1), NumPipeIndices, PipeIndicesSorted)
            .Cell(CellPropertySettings.flexcpData, RowNumber, 8, RowNumber, 8) = "1" 'Display warning if not in combo box list
            ' The three location and second-object columns start as "NA", which the transfer maps
            ' to location 0 and ignores for point goals.
            .TextMatrix(RowNumber, 9) = "NA"
            .Cell(CellPropertySettings.flexcpData, RowNumber, 9, RowNumber, 9) = "0" 'Display warning if not in combo box list

            .TextMatrix(RowNumber, 10) = "NA"
            .Cell(CellPropertySettings.flexcpData, RowNumber, 10, RowNumber, 10) = "0" 'Targeted goal location
            .TextMatrix(RowNumber, 11) = "NA"
            .Cell(CellPropertySettings.flexcpData, RowNumber, 11, RowNumber, 11) = "0" 'Targeted goal location

            .TextMatrix(RowNumber, 5) = "="
            .Cell(CellPropertySettings.flexcpData, RowNumber, 5, RowNumber, 5) = "0" 'Display warning if not in combo box list
            ' The goal value starts blank and has to be filled in before the row holds a real
            ' number.
            .TextMatrix(RowNumber, 6) = ""
            .Cell(CellPropertySettings.flexcpData, RowNumber, 6, RowNumber, 6) = "0" 'Display warning if not in combo box list

            .TextMatrix(RowNumber, 7) = ComponentData.ParameterData.PreferredUnits(Optimization_Mod.GetGSCGoalUnitType(0, 1, False))
            .Cell(CellPropertySettings.flexcpData, RowNumber, 7, RowNumber, 7) = "1" 'Display warning if not in combo box list

            .TextMatrix(RowNumber, 12) = NullConstant
            .Cell(CellPropertySettings.flexcpData, RowNumber, 12, RowNumber, 12) = "1" 'Display warning if not in combo box list

            ' A starting weight of 1 matches the 1.0 used when weight factors are off.
            .TextMatrix(RowNumber, 13) = CStr(1)
            ' Overwrites the column 12 flag set just above: tab option 2 turns the warning off,
            ' any other option leaves it on.
            If CommonControls.GetOption(Me._FRM_TabFolder_0, -1) = 2 Then
                .Cell(CellPropertySettings.flexcpData, RowNumber, 12, RowNumber, 12) = "0" 'Display warning if not in combo box list
            Else
                .Cell(CellPropertySettings.flexcpData, RowNumber, 12, RowNumber, 12) = "1" 'Display warning if not in combo box list
            End If

            ' Resizes the goal data columns 2 through 13 with 20 units of extra space.
            .AutoSizeCols(2, 13, 20)

        End With

        With GRD_Goals
            If .Rows > 1 Then
                ' Selects the first data row, not the new one, and shows the info label once a
                ' data row exists.
                .Select(1, 1)
            End If

            If .Rows >= 2 Then
                LBL_GoalInfo.Visible = True
            Else
                LBL_GoalInfo.Visible = False
            End If
        End With

    End Sub

    ''' <summary>
    ''' Drops mEditGrid down directly below the button by using the button's height as the vertical
    ''' offset.
    ''' </summary>
    Private Sub BTN_SameAsParent_Click(ByVal Sender As Object, ByVal eventArgs As System.EventArgs) Handles BTN_SameAsParent.Click
        'show the menu
        Me.mEditGrid.Show(Sender, 0, CType(Sender, Button).Height)
    End Sub

    Private Sub mEditGrid_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mEditGrid.ItemClicked

        Me.Cursor = Cursors.WaitCursor

        Dim Target As Integer

        ' Maps the clicked item to which grid to reload; an item matching none of the names leaves
        ' Target at 0, and 0 reloads all three.
        Select Case e.ClickedItem.Name
            Case mVariables.Name
                Target = 1
            Case mGoals.Name
                Target = 2
            Case mNumericalControl.Name
                Target = 3
        End Select

        'Inc. transient hydraulic data is a page in GSC now
        If (Target = 1 Or Target = 0) Then LoadGSCVariables()
        If (Target = 2 Or Target = 0) Then LoadGSCGoals()
        If (Target = 3 Or Target = 0) Then LoadGSCOptParameters()

        Me.Cursor = Cursors.Default

        ' Focus is returned to OK only when it is visible and enabled.
        With BTN_OK
            If (.Visible = True) And (.Enabled = True) Then .Focus()
        End With

    End Sub

    Private Sub CMB_GradientMethod_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_GradientMethod.SelectedIndexChanged

        ' Called from both SelectedIndexChanged and Enter, so the description is current when the
        ' combo is entered as well as when the choice changes.
        Call UpdateDescription(eventSender)

    End Sub

    Private Sub CMB_GradientMethod_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_GradientMethod.Enter

        Call UpdateDescription(eventSender)

    End Sub

    ''' <summary>
    ''' Opens the spec window for the pipe or junction named in column 8 of the current goal row;
    ''' the header row, group rows and rows whose object cannot be resolved are ignored.
    ''' </summary>
    Private Sub GRD_Goals_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GRD_Goals.DoubleClick

        Dim JctIndex, PipeIndex As Integer
        Dim RowNum As Integer

        RowNum = GRD_Goals.Row

        If RowNum = 0 Then Exit Sub

        With GRD_Goals

            Select Case .TextMatrix(RowNum, 3)
                Case GroupMaxMinConstant, GroupSumConstant
                    Exit Sub
                Case PipeConstant
                    PipeIndex = GetPipeIndexForRow(GRD_Goals, RowNum, 8)
                    If PipeIndex <= 0 Then Exit Sub
                Case Else  'Junction Data
                    JctIndex = GetJctIndexForRow(GRD_Goals, RowNum, 8)
                    If JctIndex <= 0 Then Exit Sub
            End Select

        End With

        ' Only one Select branch runs, so one of the two indices stays 0 when it is handed to the
        ' workspace.
        With FORMWorkspace
            .WorkspaceJctIndex = JctIndex
            .WorkspacePipeIndex = PipeIndex
        End With

        Workspace_Mod.OpenSpecWindow(-1, -1, specwinUsageEnum.specwinUsageNormalNoJump)

    End Sub

    Private Sub GRD_Goals_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles GRD_Goals.MouseDown
        ' Ignore clicks in the grid that aren't part of the grid

        If GlobalDeclarations.EXE_Mode Then On Error Resume Next
        Dim ButtonPushed As Integer
        Dim JctIndex As Integer
        Dim PipeIndex As Integer
        Dim MouseRow, MouseCol As Integer

        ' Converts the click position to a grid cell so that clicks outside the cells can be
        ' ignored.
        MouseCol = CommonControls.GridColForX(GRD_Goals, eventArgs.X)
        MouseRow = CommonControls.GridRowForY(GRD_Goals, eventArgs.Y)

        ' If my row = 1 (selected = 1 because they might use the sub selected row method of selecting,
        ' and I don't always have to check has focus.
        With GRD_Goals
            ' The move buttons follow the grid's current row: up is disabled on the first data row
            ' and down on the last.
            If .Row = 1 Then
                BTN_MoveGoal_Up.Enabled = False
            Else
                BTN_MoveGoal_Up.Enabled = True
            End If

            If .Row = .Rows - 1 Then
                BTN_MoveGoal_Down.Enabled = False
            Else
                BTN_MoveGoal_Down.Enabled = True
            End If
        End With

        ' A right click shows a popup only when the column is 0 or less and the row is a data row;
        ' clicks in the data columns and on the header do nothing more.
        If eventArgs.Button = Windows.Forms.MouseButtons.Right Then
            If MouseCol > 0 Then
                Exit Sub
            Else
                If MouseRow = 0 Then Exit Sub

                With GRD_Goals
                    ' Select Case Case ButtonPushed
                    Select Case .TextMatrix(MouseRow, 3)
                        Case GroupMaxMinConstant, GroupSumConstant
                            Exit Sub
                        Case PipeConstant
                            PipeIndex = GetPipeIndexForRow(GRD_Goals, MouseRow, 8)
                            If PipeIndex <= 0 Then Exit Sub
                        Case Else
                            JctIndex = GetJctIndexForRow(GRD_Goals, MouseRow, 8)
                            If JctIndex <= 0 Then Exit Sub

                    End Select
                End With

                ' The resolved junction or pipe is passed by its Number to globalToolTipShow,
                ' which opens the select-data popup over the grid.
                If JctIndex > 0 Then
                    globalToolTipShow(objtypesEnum.objtypeJct, JctObj(JctIndex).Number, GRD_Goals, PopUpConstants.popupSelectData, False)
                ElseIf PipeIndex > 0 Then
                    globalToolTipShow(objtypesEnum.objtypePipe, PipeObj(PipeIndex).Number, GRD_Goals, PopUpConstants.popupSelectData, False)
                End If

            End If
        End If

    End Sub

End Class
