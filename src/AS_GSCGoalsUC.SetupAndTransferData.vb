' Hosts a goal-seek goals editor: the constructor copies the incoming goal data into the control's
' own GoalsData, and SetInitialInfo must run before anything else because it sets the label
' constants, cleans tags, backs up data and builds and fills GRD_Goals. The button handlers then
' edit grid rows directly, so the grid is the working copy while the dialog is open. TransferData
' writes it back: TransferGSCParameters rebuilds the manager's goal list row by row, then status,
' dependent windows and the error panel are refreshed. The same label constants are used for
' display and for parsing grid text back, so both directions depend on them.
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class AS_GSCGoalsUC
    Inherits UserControl

    Public WithEvents BTN_MoveGoal_Down As Button
    Public WithEvents BTN_MoveGoal_Up As Button

    ''' <summary>
    ''' Starts True and stays True until the end of SetInitialInfo, so it marks the whole setup
    ''' phase, including the time between construction and setup.
    ''' </summary>
    Private LoadFlag As Boolean = True

    ''' <summary>
    ''' Fills a new GoalSeekData from GoalsDataIn across all sections in the group, so this control
    ''' works on its own GoalsData instance rather than editing GoalsDataIn in place.
    ''' </summary>
    Friend Sub New(GoalsDataIn As AnalysisSetup.GoalSeekData)

        InitializeComponent()

        Me.ForeColor = SystemColors.WindowText

        GoalsData = New AnalysisSetup.GoalSeekData
        GoalsData.CopyMeFrom(CType(GoalsDataIn, AnalysisSetup.DataSection), AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)

    End Sub

    ''' <summary>
    ''' Order matters: the tags are cleaned before BackupData, so the backup already reflects that
    ''' cleanup. The sorted objects and the grid layout are then set up before LoadGSCGoals fills
    ''' the rows.
    ''' </summary>
    Friend Sub SetInitialInfo()

        LoadFlag = True


        '******Sets same properties to the different form controls (like backcolor, font, font size, etc.)******

        SetFormStyles(Me, 0)

        ' These texts are also the keys that TransferGSCParameters matches in its Select Case
        ' blocks. Changing a label here changes what the grid shows and what gets parsed back.
        JunctionConstant = "Junction"
        PipeConstant = "Pipe"
        GroupConstant = "Group"
        GroupMaxMinConstant = "Group Max/Min"
        GroupSumConstant = "Group Sum"
        NullConstant = "(None)"

        PointConstant = "Point"
        DifferentialConstant = "Differential"
        InletConstant = "Inlet"
        OutletConstant = "Outlet"

        EqualConstant = "="
        GreaterConstant = ">="
        LesserConstant = "<="
        NAConstant = "NA"

        OPT_DisplayGoals_All.Checked = True

        GSCOptimizationBack.Initialize()

        'Cleanup any tag that may not be used due to graph object deletions while the window is running in a previous session.
        ComponentData.JctTagRegister.CleanUpDeletedTags(False)
        ComponentData.PipeTagRegister.CleanUpDeletedTags(False)
        GoalsData.GoalSeekManager.ClearAllUnusedTags()

        'back up in case of cancel
        BackupData()

        SetupSortedObjects()
        SetupGridGoal()

        LoadGSCGoals()

        ' Column 12 holds the transient table name, which TransferGSCParameters still reads even
        ' though the column is always hidden.
        GRD_Goals.ColHidden(12) = True

        ' The same control value drives weighting in TransferGSCParameters: modes 0 and 1 are
        ' single-goal modes that force a weight of 1, so weighting column 13 is hidden. Modes 2
        ' and 3 leave the column visible for editing.
        Select Case NearInteger(GoalsData.GoalSeekControl.DOTCtrlData(24).ParamVal, True)
            Case 0, 1
                GRD_Goals.ColHidden(13) = True
        End Select

        ' Row 0 is the header, so the first goal is selected only when at least one data row
        ' exists.
        If GRD_Goals.Rows > 1 Then
            GRD_Goals.Select(1, 1)
        End If

        ' "Or" checks both conditions, and the overlay refreshes when either maximum index is
        ' zero.
        If MaxPipeIndex = 0 Or MaxJctIndex = 0 Then
            RefreshOverlay()
        End If

        LoadFlag = False

    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if called directly.
    ''' </summary>
    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        'The Cancel button is deleted from the UC version

        'Restore old values. Don't need to protect against open project because Cancel didn't show on background window.
        RestoreData()

    End Sub

    ''' <summary>
    ''' Setting Rows to 1 keeps only the header row, which removes every goal at once. The
    ''' LBL_GoalInfo check afterwards runs even when the user answers No.
    ''' </summary>
    Private Sub BTN_DeleteAllGoals_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
    Handles BTN_DeleteAllGoals.Click

        Dim message As String

        If GRD_Goals.Rows > 1 Then
            message = "Delete all goals?"

            Dim Result = ShowMessage(message, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)
            If Result = DialogResult.Yes Then GRD_Goals.Rows = 1
        End If
        If GRD_Goals.Rows >= 2 Then
            LBL_GoalInfo.Visible = True
        Else
            LBL_GoalInfo.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' GRD_Goals.Row is 0 when only the header is current, which is treated as having no selection.
    ''' The prompt shows the grid row number, for example "Delete Row 3?".
    ''' </summary>
    Private Sub BTN_DeleteGoal_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
    Handles BTN_DeleteGoal.Click

        Dim Response As DialogResult

        Dim strb As System.Text.StringBuilder
        Dim message As String
        If GRD_Goals.Row > 0 Then
            strb = New System.Text.StringBuilder
            strb.Append("Delete Row ").Append(ToSTR(GRD_Goals.Row)).Append("?")
            message = strb.ToString()

            Response = ShowMessage(message, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)
            If Response = DialogResult.Yes Then
                GRD_Goals.RemoveItem(GRD_Goals.Row)
                ResetGridIndices(GRD_Goals)
            End If
        Else
            ShowMessage("No row is selected for deletion.", , , Me)
        End If

        If GRD_Goals.Rows >= 2 Then
            LBL_GoalInfo.Visible = True
        Else
            LBL_GoalInfo.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' With exactly one goal (Rows = 2) and no selection, that goal is used as the source. With
    ''' more goals, a selection is required. The copy is appended through BTN_NewGoal_Click and is
    ''' taken to be the last grid row. It copies the check state of column 1 plus the text and cell
    ''' data of columns 2–13, but not RowData.
    ''' </summary>
    Private Sub BTN_DuplicateGoal_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
    Handles BTN_DuplicateGoal.Click

        Dim Row As Integer
        Dim SourceRow As Integer
        Dim Col As Integer

        If GRD_Goals.Rows = 1 Then
            ShowMessage("Nothing to duplicate.", , , Me)
            Exit Sub
        End If

        If GRD_Goals.Row = 0 And GRD_Goals.Rows > 2 Then
            ShowMessage("Please first select a row to duplicate.", , , Me)
            Exit Sub
        End If

        If GRD_Goals.Row = 0 And GRD_Goals.Rows = 2 Then
            SourceRow = 1
        Else
            SourceRow = GRD_Goals.Row
        End If

        BTN_NewGoal_Click(BTN_NewGoal, New System.EventArgs)

        Row = GRD_Goals.Rows - 1

        GRD_Goals.Cell(CellPropertySettings.flexcpChecked, Row, 1, Row, 1) = GRD_Goals.Cell(CellPropertySettings.flexcpChecked, SourceRow, 1, SourceRow, 1)

        For Col = 2 To 13
            GRD_Goals.TextMatrix(Row, Col) = GRD_Goals.TextMatrix(SourceRow, Col)
            GRD_Goals.Cell(CellPropertySettings.flexcpData, Row, Col, Row, Col) = GRD_Goals.Cell(CellPropertySettings.flexcpData, SourceRow, Col, SourceRow, Col)
        Next Col

    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
    Handles BTN_Help.Click

    End Sub

    ''' <summary>
    ''' Always returns True. When ShowMessages is set and goal seeking is not in use, the user is
    ''' offered to switch it on, but only if at least one goal and at least one variable are
    ''' applied.
    ''' </summary>
    Friend Function TransferData(ByVal ShowMessages As Boolean) As Boolean

        Dim message As New System.Text.StringBuilder
        TransferGSCParameters()

        If ShowMessages Then
            If FORMMDI.gscAccess <> gscAccessEnum.gscAccessUse Then
                If CalcNumAppliedGoals() > 0 And CalcNumAppliedVariables() > 0 Then
                    message.AppendLine("Goal seeking is currently being ignored. Select 'Goal Seek and Control' on the Analysis menu to use goal seeking.")
                    message.AppendLine()
                    message.AppendLine("Would you like goal seeking to be turned on right now?")
                    Dim Response As DialogResult = ShowMessage(message.ToString(), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)
                    If Response = Windows.Forms.DialogResult.Yes Then
                        FORMMDI.gscAccess = gscAccessEnum.gscAccessUse
                        DirectCast(Me.ParentForm, AnalysisSetup_Form).SetGSCFromIgnoreToUse()
                    End If
                End If

            End If
        End If

        ' Runs after TransferGSCParameters, so the index and status updates work on the goal list
        ' just rebuilt from the grid.
        GoalsData.GoalSeekManager.SetObjectIndices()
        GoalsData.GoalSeekManager.SetGSCStatus()
        ' The model data window is refreshed immediately. Any other window except the workspace is
        ' only flagged through WorkspaceChangeFlag, and the workspace gets neither.
        If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.MODEL_DATA_WINDOW Then
            FillMDGSC()
        ElseIf FORMMDI.PrimaryWindowActive <> PrimaryWindowEnum.WORKSPACE_WINDOW Then
            WorkspaceChangeFlag = True
        End If

        ' The error panel is shown only when the goals section reports non-empty undefined text.
        If GoalsData.GSCUndefinedText(CodeBase.AnalysisSetup.Section.GSC_Goals).Length > 0 Then
            PNL_Errors.Visible = True
        Else
            PNL_Errors.Visible = False
        End If

        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput

        Return True

    End Function

    ''' <summary>
    ''' Clears all goals and adds one per data row (1 to Rows − 1), so grid order becomes goal
    ''' order. Columns: 1 apply, 2 goal kind, 3 object type, 4 parameter, 5 operator, 6 value, 7
    ''' units, 8/9 first object and location, 10/11 second object and location, 12 table, 13 weight.
    ''' </summary>
    Private Sub TransferGSCParameters()

        Dim index As Integer
        Dim Row As Integer
        Dim ObjectType As Integer
        Dim LocationTag1 As String
        Dim LocationTag2 As String
        Dim ParameterType As Integer
        Dim GoalUnitType As Integer

        GoalsData.GoalSeekManager.ClearGoals()

        For Row = 1 To GRD_Goals.Rows - 1

            ' Reset for every row. It stays "None" unless the row is a differential pipe or
            ' junction goal.
            LocationTag2 = "None"

            index = GoalsData.GoalSeekManager.AddGoal()

            ' A positive RowData is kept as the existing goal ID. Zero or a negative value gets
            ' the manager's next ID instead.
            Dim tempid As Integer = GRD_Goals.RowData(Row)
            If tempid > 0 Then
                GoalsData.GoalSeekManager.GoalObj(index).GoalID = tempid
            Else
                GoalsData.GoalSeekManager.GoalObj(index).GoalID = GoalsData.GoalSeekManager.GetNextGoalIDToUse
            End If

            If GRD_Goals.Cell(CellPropertySettings.flexcpChecked, Row, 1, Row, 1) = CellCheckedSettings.flexChecked Then
                GoalsData.GoalSeekManager.GoalObj(index).Apply = True
            Else
                GoalsData.GoalSeekManager.GoalObj(index).Apply = False
            End If

            ' Text matching none of these cases leaves Differential as AddGoal set it.
            Select Case GRD_Goals.TextMatrix(Row, 2)
                Case DifferentialConstant
                    GoalsData.GoalSeekManager.GoalObj(index).Differential = True
                Case PointConstant, GroupConstant
                    GoalsData.GoalSeekManager.GoalObj(index).Differential = False
            End Select

            Select Case GRD_Goals.TextMatrix(Row, 3)
                ' For group max/min, the stored ObjectType is -2, while the local ObjectType comes
                ' from the group name and is what GetGSCGoalIndexFromText receives below. Group
                ' sum uses -1 in both places and pipes use 0.
                Case GroupMaxMinConstant
                    'Need to find index for this object
                    ObjectType = GetGroupSortedObjTypeFromName(GRD_Goals.TextMatrix(Row, 8))
                    GoalsData.GoalSeekManager.GoalObj(index).ObjectType = -2
                    LocationTag1 = GRD_Goals.TextMatrix(Row, 8)
                Case GroupSumConstant
                    ObjectType = -1
                    GoalsData.GoalSeekManager.GoalObj(index).ObjectType = -1
                    LocationTag1 = GRD_Goals.TextMatrix(Row, 8)
                Case PipeConstant
                    'Need to find index of pipe in sorted array
                    ObjectType = 0
                    GoalsData.GoalSeekManager.GoalObj(index).ObjectType = 0
                    ' The tag is taken from the column 8 text: the trailing parenthetical is
                    ' removed, RightX is applied and the result is trimmed. Column 10 is read the
                    ' same way only for differential goals.
                    LocationTag1 = RemoveEndParentheticalString(GRD_Goals.TextMatrix(Row, 8))
                    LocationTag1 = RightX(LocationTag1, 1).Trim
                    If GRD_Goals.TextMatrix(Row, 2) = DifferentialConstant Then
                        LocationTag2 = RemoveEndParentheticalString(GRD_Goals.TextMatrix(Row, 10))
                        LocationTag2 = RightX(LocationTag2, 1).Trim
                    End If
                Case Else 'One of the junction types
                    'Need to find index of junction in sorted array
                    ObjectType = GetJctTypeFromName(GRD_Goals.TextMatrix(Row, 3))
                    GoalsData.GoalSeekManager.GoalObj(index).ObjectType = ObjectType
                    LocationTag1 = RemoveEndParentheticalString(GRD_Goals.TextMatrix(Row, 8))
                    LocationTag1 = RightX(LocationTag1, 1).Trim
                    If GRD_Goals.TextMatrix(Row, 2) = DifferentialConstant Then
                        LocationTag2 = RemoveEndParentheticalString(GRD_Goals.TextMatrix(Row, 10))
                        LocationTag2 = RightX(LocationTag2, 1).Trim
                    End If
            End Select

            ParameterType = GetGSCGoalIndexFromText(ObjectType, GRD_Goals.TextMatrix(Row, 4))
            GoalsData.GoalSeekManager.GoalObj(index).ParameterType = ParameterType

            ' Operator codes are: ">=" gives 1, "=" gives 2, "<=" gives 3. Any other text leaves
            ' GoalOperator untouched.
            Select Case GRD_Goals.TextMatrix(Row, 5)
                Case EqualConstant
                    GoalsData.GoalSeekManager.GoalObj(index).GoalOperator = 2
                Case GreaterConstant
                    GoalsData.GoalSeekManager.GoalObj(index).GoalOperator = 1
                Case LesserConstant
                    GoalsData.GoalSeekManager.GoalObj(index).GoalOperator = 3
            End Select

            GoalsData.GoalSeekManager.GoalObj(index).GoalValue = CSingle(GRD_Goals.TextMatrix(Row, 6), False, False)

            GoalsData.GoalSeekManager.GoalObj(index).Object1Tag = LocationTag1
            GoalsData.GoalSeekManager.GoalObj(index).Object2Tag = LocationTag2

            'Set unit, indices, and locations for these two objects
            GoalsData.GoalSeekManager.GoalObj(index).SetObjectIndices()


            ' -2 is not a junction type, so for group max/min the unit lookup uses the junction
            ' type resolved by UpdateGroupObjectType. This happens after SetObjectIndices has run
            ' on the goal.
            If GoalsData.GoalSeekManager.GoalObj(index).ObjectType = -2 Then
                GoalsData.GoalSeekManager.GoalObj(index).UpdateGroupObjectType()
                ObjectType = GoalsData.GoalSeekManager.GoalObj(index).GroupMaxMinJctType
            Else
                ObjectType = GoalsData.GoalSeekManager.GoalObj(index).ObjectType
            End If

            ' The unit type depends on the resolved object type, the parameter and Differential.
            ' The column 7 unit text is then converted to an internal unit of that type.
            GoalUnitType = GetGSCGoalUnitType(ObjectType, GoalsData.GoalSeekManager.GoalObj(index).ParameterType, GoalsData.GoalSeekManager.GoalObj(index).Differential)
            GoalsData.GoalSeekManager.GoalObj(index).GoalValueUnits = GetRENVEVIAInternalUnit(GoalUnitType, GRD_Goals.TextMatrix(Row, 7))

            ' Inlet maps to 1, Outlet to 2, and anything else, including a blank cell, maps to 0.
            Select Case GRD_Goals.TextMatrix(Row, 9)
                Case InletConstant
                    GoalsData.GoalSeekManager.GoalObj(index).Object1Location = 1
                Case OutletConstant
                    GoalsData.GoalSeekManager.GoalObj(index).Object1Location = 2
                Case Else
                    GoalsData.GoalSeekManager.GoalObj(index).Object1Location = 0
            End Select

            Select Case GRD_Goals.TextMatrix(Row, 11)
                Case InletConstant
                    GoalsData.GoalSeekManager.GoalObj(index).Object2Location = 1
                Case OutletConstant
                    GoalsData.GoalSeekManager.GoalObj(index).Object2Location = 2
                Case Else
                    GoalsData.GoalSeekManager.GoalObj(index).Object2Location = 0
            End Select

            ' The display text "(None)" is stored as "None", the same value LocationTag2 uses for
            ' an unset second object.
            If GRD_Goals.TextMatrix(Row, 12) = NullConstant Then
                GoalsData.GoalSeekManager.GoalObj(index).TransientTableName = "None"
            Else
                GoalsData.GoalSeekManager.GoalObj(index).TransientTableName = GRD_Goals.TextMatrix(Row, 12)
            End If

            ' For example, mode 2 with column 13 reading "0.5" gives a weight of 0.5. Modes
            ' outside 0–3 leave GoalWeighting as AddGoal set it.
            Select Case NearInteger(GoalsData.GoalSeekControl.DOTCtrlData(24).ParamVal, True)
                Case 0, 1 'Single Goal
                    GoalsData.GoalSeekManager.GoalObj(index).GoalWeighting = 1
                Case 2, 3
                    GoalsData.GoalSeekManager.GoalObj(index).GoalWeighting = CSingle(GRD_Goals.TextMatrix(Row, 13), False, False)
            End Select

        Next Row

    End Sub
End Class
