' Builds the output-window table of applied GSC goals, with one grid row per goal whose Apply flag
' is set. Each row shows the goal's type, the object or objects it targets, its parameter, the
' requested value, the achieved value, the units and, for group max/min goals, the pipe or
' junction that set the result. DispGenGSCGoals first decides whether achieved values come from
' the transient output file or from each goal's stored GoalActualUser. It then assembles each row
' as a tab-separated string and pastes it into a 12-column grid through the C1FlexGrid Clip
' property. Afterwards it drops the two differential columns and the max/min column when no goal
' uses them, and writes header text whose positions depend on which columns survived. When
' SetupOutput is True the grid is first placed on a new tab page of FORMOutput; otherwise drawing
' is suspended during the refresh and restored at the end.
Option Strict Off
Option Explicit On
Imports C1.Win.C1FlexGrid.Classic
Partial Module SolveMod
    ''' <summary>
    ''' SetupOutput True means a first build that also creates the tab page; False means a refresh
    ''' of a grid already on its page. TimeStep is ByRef, so the changes made below are written back
    ''' to the caller's variable: it is forced to -1 for steady runs, or replaced by the output
    ''' form's current step. A TimeStep of -1 means no particular step.
    ''' </summary>
    Private Sub DispGenGSCGoals(Optional ByRef SetupOutput As Boolean = True, Optional ByRef TimeStep As Integer = -1)
        ' One builder per grid row: index 0 matches the header row and stays empty, and indices 1
        ' to NumAppliedGoals hold the tab-separated cells of each applied goal in order.
        Dim GoalStrings As New List(Of System.Text.StringBuilder)
        Dim RowIndex As Integer
        Dim ColIndex As Integer
        Dim MaxMinColIndex As Integer
        Dim Idx As Integer
        Dim str As String
        Dim NumCols As Integer
        Dim MaxMinText As String
        Dim ShowDifferential As Boolean
        Dim ShowMaxMin As Boolean
        Dim ObjIndex As Integer
        Dim JctIndex As Integer
        Dim Val As Double
        Dim UseTransFile As Boolean
        Dim TransIndex As Integer
        Dim I As Integer
        Dim CurrentGoalIndex As Integer
        Dim CurrGoal As GSCGoal
        Dim CurrentObjectType As Integer
        Dim x1 As Boolean
        Dim dSpecial As Double
        Dim Idx1 As Integer
        Dim x2 As Boolean
        Dim NumRows As Integer
        Dim RowString As String
        Dim sidx As Integer
        Dim AFTRow As RENVEVIAGrid
        Dim GridRank As Integer

        ' Nothing is shown unless the GSC access level is the full use level.
        If FORMMDI.gscAccess <> gscAccessEnum.gscAccessUse Then Exit Sub

        ' A requested step or the output-file-only mode switches the Actual Goal column to values
        ' read from the transient output file. TransIndex is the file slot whose scenario equals
        ' the current one; if no slot matches, it keeps its default of 0 and the bounds check
        ' further down falls back to the stored goal values.
        If TimeStep >= 0 Or UseOutputFileOnly Then
            UseTransFile = True
            For I = 1 To MSOutputNumScenarios
                If MSOutputScenarioIndex(I) = ScenarioMgr.CurrentNumber Then
                    TransIndex = MSOutputTransFileIndex(I)
                    Exit For
                End If
            Next I
        Else
            UseTransFile = False
        End If

        ' Steady runs have no time steps, so any passed step is discarded. For a run read from
        ' file with no step given, the step currently selected on the output form is used.
        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
            TimeStep = -1
        ElseIf TimeStep = -1 And UseTransFile Then
            TimeStep = FORMOutput.CurrentStep
        End If

        ShowDifferential = False
        ShowMaxMin = False

        ' One header row plus one row per applied goal; for example, 10 goals of which 4 are
        ' applied gives 5 rows.
        NumRows = GSCManager.NumAppliedGoals + 1

        ' Twelve columns: goal number, goal type, object type, object 1 ID, object 1 location,
        ' object 2 ID, object 2 location, parameter, user goal, actual goal, units and max/min
        ' object. Each row string below is built to fill them in this order.
        GridRank = 12

        With FORMOutput.GRD_GSCGoals
            ' On first setup the grid is hidden while it is filled; on a refresh drawing is turned
            ' off instead and switched back on at the end of the routine.
            If SetupOutput Then
                .Redraw = RedrawSettings.flexRDDirect
                .Visible = False
            Else
                .Redraw = RedrawSettings.flexRDNone
            End If

            .Rows = NumRows

            ' With no applied goals only the header row remains, so the grid is shrunk and
            ' disabled and no row builders are created; the paste loop below then does not run.
            If NumRows = 1 Then
                .Cols = GridRank
                .Height = 15
                .Enabled = False
            Else
                ' NumAppliedGoals + 1 builders, so that builder index RowIndex lines up with grid
                ' row RowIndex.
                For Idx = 0 To GSCManager.NumAppliedGoals
                    GoalStrings.Add(New System.Text.StringBuilder())
                Next Idx
                .Cols = GridRank
                .Dock = System.Windows.Forms.DockStyle.Fill
                .InitRENVEVIAGrid(FORMOutput.Name, True)
                .Enabled = True

            End If
        End With
        AFTRow = Nothing

        ' The tab page is created only on first setup; a refresh reuses the page that already
        ' holds the grid.
        If SetupOutput Then
            With FORMOutput.TAB_GeneralOutput
                .Visible = False
                Dim page As New RENVEVIATabPage
                With page
                    .Name = "GSC_Goals"
                    .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "GSC Goals")
                    .Tag = "GSC Goals"
                    .Controls.Add(FORMOutput.GRD_GSCGoals)
                    .BackColor = SystemColors.Control
                End With

                .TabPages.Add(page)
            End With
        End If

        If GSCManager.NumAppliedGoals > 0 Then
            'Loop through all goals in the list
            RowIndex = 0

            ' Goals are walked by goal number and unapplied ones are skipped, so RowIndex (grid
            ' row) and CurrentGoalIndex (goal number) drift apart once a goal is skipped.
            For CurrentGoalIndex = 1 To GSCManager.NumGoals
                CurrGoal = GSCManager.GoalObj(CurrentGoalIndex)

                If CurrGoal.Apply = True Then
                    RowIndex = RowIndex + 1
                    ' Column 0 holds the goal number.
                    GoalStrings(RowIndex).Append(ToSTR(CurrentGoalIndex))

                    'Fill the Differential column
                    If CurrGoal.Differential Then
                        ' A single differential goal is enough to keep the object 2 columns.
                        ' Differential takes precedence in column 1, so a differential goal is
                        ' never labelled Point or Group.
                        ShowDifferential = True
                        GoalStrings(RowIndex).Append(ControlChars.Tab).Append(LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Differential"))
                    ElseIf CurrGoal.ObjectType >= 0 Then
                        GoalStrings(RowIndex).Append(ControlChars.Tab).Append(LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Point"))
                    Else
                        GoalStrings(RowIndex).Append(ControlChars.Tab).Append(LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Group"))
                    End If

                    'Fill the object columns
                    CurrentObjectType = CurrGoal.ObjectType

                    ' ObjectType decides the contents of columns 2 to 6: -2 is group max/min, -1
                    ' is group sum, 0 is a pipe, and anything above 0 is a junction type code.
                    ' Codes below -2 match no case and append nothing here.
                    Select Case CurrentObjectType
                        Case -2 'group max/min goal
                            ' Marks that the max/min object column is needed. Groups have no
                            ' location or second object, so columns 4 to 6 get the placeholder
                            ' text from GetSpecialOutputText(GetSpecialOutputFlags(3)), and column
                            ' 3 shows the raw group tag.
                            ShowMaxMin = True
                            GoalStrings(RowIndex).Append(ControlChars.Tab).Append(LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Group Max/Min"))

                            'fill the blank ID, Location and Value columns
                            GoalStrings(RowIndex).Append(ControlChars.Tab).Append(CurrGoal.Object1Tag) 'put in the Object ID
                            GoalStrings(RowIndex).Append(ControlChars.Tab).Append(GetSpecialOutputText(GetSpecialOutputFlags(3))) 'put in the Location
                            GoalStrings(RowIndex).Append(ControlChars.Tab).Append(GetSpecialOutputText(GetSpecialOutputFlags(3))) 'put in the Object Value column
                            GoalStrings(RowIndex).Append(ControlChars.Tab).Append(GetSpecialOutputText(GetSpecialOutputFlags(3))) 'put in the Object Units column
                        ' Group sum goals fill the same columns as max/min goals but do not set
                        ' ShowMaxMin.
                        Case -1 'group sum goal
                            GoalStrings(RowIndex).Append(ControlChars.Tab).Append(LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Group Sum"))

                            'fill the blank ID, Location and Value columns
                            GoalStrings(RowIndex).Append(ControlChars.Tab).Append(CurrGoal.Object1Tag) 'put in the Object ID
                            GoalStrings(RowIndex).Append(ControlChars.Tab).Append(GetSpecialOutputText(GetSpecialOutputFlags(3))) 'put in the Location
                            GoalStrings(RowIndex).Append(ControlChars.Tab).Append(GetSpecialOutputText(GetSpecialOutputFlags(3))) 'put in the Object Value column
                            GoalStrings(RowIndex).Append(ControlChars.Tab).Append(GetSpecialOutputText(GetSpecialOutputFlags(3))) 'put in the Object Units column
                        Case 0 'pipe goal
                            GoalStrings(RowIndex).Append(ControlChars.Tab).Append(LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe"))
                            GoalStrings(RowIndex).Append(ControlChars.Tab)
                            ' The goal stores the pipe's tag, and PipeIndexFromTag converts it to
                            ' a PipeObj index. A result of 0 or less leaves the ID cell empty; the
                            ' tab that keeps later columns aligned has already been appended.
                            Idx = Workspace_Mod.PipeIndexFromTag(CInt(CurrGoal.Object1Tag))
                            If Idx > 0 Then
                                GoalStrings(RowIndex).Append(PipeObj(Idx).NumberAndName(True))
                            End If
                            'Get the location
                            'And put in the Location
                            Select Case CurrGoal.Object1Location
                                ' Location 0 is the pipe average and shows the placeholder instead
                                ' of a word; 1 and 2 give Inlet and Outlet.
                                Case 0 'Average
                                    GoalStrings(RowIndex).Append(ControlChars.Tab).Append(GetSpecialOutputText(GetSpecialOutputFlags(3))) 'put in the Location
                                Case 1 'Inlet
                                    GoalStrings(RowIndex).Append(ControlChars.Tab).Append(LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Inlet"))
                                Case 2 'Outlet
                                    GoalStrings(RowIndex).Append(ControlChars.Tab).Append(LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Outlet"))
                            End Select

                            ' Point goals have no second object, so columns 5 and 6 get
                            ' placeholders. A differential goal puts its second pipe and that
                            ' pipe's location there, resolved the same way as the first.
                            If CurrGoal.Differential = False Then 'not a differential
                                GoalStrings(RowIndex).Append(ControlChars.Tab).Append(GetSpecialOutputText(GetSpecialOutputFlags(3)))
                                GoalStrings(RowIndex).Append(ControlChars.Tab).Append(GetSpecialOutputText(GetSpecialOutputFlags(3)))
                            Else 'a differential
                                GoalStrings(RowIndex).Append(ControlChars.Tab)
                                Idx = Workspace_Mod.PipeIndexFromTag(CInt(CurrGoal.Object2Tag))
                                If Idx > 0 Then
                                    GoalStrings(RowIndex).Append(PipeObj(Idx).NumberAndName(True))
                                End If

                                'Get the location
                                'And put in the Location
                                Select Case CurrGoal.Object2Location
                                    Case 0 'Average
                                        GoalStrings(RowIndex).Append(ControlChars.Tab).Append(GetSpecialOutputText(GetSpecialOutputFlags(3))) 'put in the Location
                                    Case 1 'Inlet
                                        GoalStrings(RowIndex).Append(ControlChars.Tab).Append(LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Inlet"))
                                    Case 2 'Outlet
                                        GoalStrings(RowIndex).Append(ControlChars.Tab).Append(LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Outlet"))
                                End Select
                            End If
                        ' Any positive ObjectType is a junction type code; its text comes from
                        ' JunctionTypeText and is translated in the junction type language group.
                        Case Is > 0  'junction
                            GoalStrings(RowIndex).Append(ControlChars.Tab).Append(LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, ComponentData.JunctionTypeText(CurrGoal.ObjectType)))
                            GoalStrings(RowIndex).Append(ControlChars.Tab)

                            'Fill the Object (tag) column
                            JctIndex = Workspace_Mod.JctIndexFromTag(CInt(CurrGoal.Object1Tag))
                            ' JctIndexFromTag maps the stored tag to a JctObj index; an index of 0
                            ' or less leaves the cell empty.
                            If JctIndex > 0 Then
                                GoalStrings(RowIndex).Append(JctObj(JctIndex).NumberAndName(True))
                            End If

                            'Fill the Location column
                            Select Case CurrGoal.Object1Location
                                Case 0 'Average
                                    GoalStrings(RowIndex).Append(ControlChars.Tab).Append(GetSpecialOutputText(GetSpecialOutputFlags(3))) 'put in the Location
                                Case 1 'Inlet
                                    GoalStrings(RowIndex).Append(ControlChars.Tab).Append(LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Inlet"))
                                Case 2 'Outlet
                                    GoalStrings(RowIndex).Append(ControlChars.Tab).Append(LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Outlet"))
                            End Select

                            'Fill the Value  And Units columns if not a differential
                            If CurrGoal.Differential = False Then 'not a differential
                                ' Same layout as the pipe case: placeholders for a point goal, or
                                ' the second junction and its location for a differential goal.
                                GoalStrings(RowIndex).Append(ControlChars.Tab).Append(GetSpecialOutputText(GetSpecialOutputFlags(3)))
                                GoalStrings(RowIndex).Append(ControlChars.Tab).Append(GetSpecialOutputText(GetSpecialOutputFlags(3)))
                            Else 'a differential
                                'add the object2 Tag and Location
                                GoalStrings(RowIndex).Append(ControlChars.Tab)
                                ' The second junction is looked up from Object2Tag, and its
                                ' location uses the same 0/1/2 coding as the first.
                                JctIndex = Workspace_Mod.JctIndexFromTag(CInt(CurrGoal.Object2Tag))
                                If JctIndex > 0 Then
                                    GoalStrings(RowIndex).Append(JctObj(JctIndex).NumberAndName(True))
                                End If

                                'Fill the Location column
                                Select Case CurrGoal.Object2Location
                                    Case 0 'Average
                                        GoalStrings(RowIndex).Append(ControlChars.Tab).Append(GetSpecialOutputText(GetSpecialOutputFlags(3))) 'put in the Location
                                    Case 1 'Inlet
                                        GoalStrings(RowIndex).Append(ControlChars.Tab).Append(LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Inlet"))
                                    Case 2 'Outlet
                                        GoalStrings(RowIndex).Append(ControlChars.Tab).Append(LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Outlet"))
                                End Select
                            End If
                    End Select

                    'Fill the Parameter column
                    If CurrGoal.ObjectType = -2 Then
                        ' For a group max/min goal, ObjectType (-2) does not say which kind of
                        ' object the group holds. GroupMaxMinJctType is therefore passed to
                        ' GetGSCGoalText in its place to pick the parameter text.
                        GoalStrings(RowIndex).Append(ControlChars.Tab).Append(LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, GetGSCGoalText(CurrGoal.GroupMaxMinJctType, CurrGoal.ParameterType)))
                    Else
                        GoalStrings(RowIndex).Append(ControlChars.Tab).Append(LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, GetGSCGoalText(CurrGoal.ObjectType, CurrGoal.ParameterType)))
                    End If

                    'Fill the User Goal column
                    GoalStrings(RowIndex).Append(ControlChars.Tab).Append(ToSTR(CurrGoal.GoalValue))

                    'Fill the Actual Goal Column
                    If UseTransFile Then
                        ' Only a TransIndex within 1..MSOutputNumScenarios addresses a loaded
                        ' output file. Otherwise, including when no scenario matched above, the
                        ' goal's stored GoalActualUser is shown. The file value is read for this
                        ' goal number at TimeStep and requested in the goal's GoalValueUnits, the
                        ' same units used for the Units column.
                        If TransIndex > 0 And TransIndex <= MSOutputNumScenarios Then
                            'Output the value from the output file
                            Val = MSOutputTransFile(TransIndex).GetSingleValue(TransObjTypeEnum.TransObjTypeGoal, CurrentGoalIndex, 1, 0.0#, TimeStep, CurrGoal.GoalValueUnits)
                        Else
                            Val = CurrGoal.GoalActualUser
                        End If
                    Else
                        Val = CurrGoal.GoalActualUser
                    End If
                    GoalStrings(RowIndex).Append(ControlChars.Tab).Append(FormattedNumber(Val, Val, Val))

                    'Fill the Units columns
                    GoalStrings(RowIndex).Append(ControlChars.Tab).Append(GetCustomDisplayUnit(GetGSCGoalUnitType(CurrGoal.ObjectType, CurrGoal.ParameterType, CurrGoal.Differential), CurrGoal.GoalValueUnits))

                    'Fill the Maximum/Minimum object column
                    If CurrGoal.ObjectType = -2 And CurrGoal.MaxMinObjIndex > 0 Then
                        If CurrGoal.GroupMaxMinJctType = 0 Then
                            GoalStrings(RowIndex).Append(ControlChars.Tab).Append(PipeObj(CurrGoal.MaxMinObjIndex).NumberAndName(True))
                        Else
                            GoalStrings(RowIndex).Append(ControlChars.Tab).Append(JctObj(CurrGoal.MaxMinObjIndex).NumberAndName(True))
                        End If
                    Else
                        GoalStrings(RowIndex).Append(ControlChars.Tab).Append(GetSpecialOutputText(GetSpecialOutputFlags(3)))
                    End If

                    ' RowData records the goal number on each grid row so that a row can be traced
                    ' back to its goal. For example, with goals 1 and 3 applied and goal 2 not,
                    ' rows 1 and 2 carry 1 and 3.
                    FORMOutput.GRD_GSCGoals.RowData(RowIndex) = CurrentGoalIndex

                End If
                CurrGoal = Nothing
            Next CurrentGoalIndex
        End If
        ' Clears any error state left in the Err object before the grid is filled.
        Err.Clear()

        ' AFTRow is a second name for the same grid object and is used for the rest of the
        ' routine.
        AFTRow = FORMOutput.GRD_GSCGoals

        ' Selecting the full row span from column 0 to GridRank - 1 and assigning Clip splits each
        ' tab-separated string into cells from left to right. GridRank is still 12 here, so the
        ' paste happens before any column is removed.
        For sidx = 1 To NumRows - 1
            AFTRow.Row = sidx
            AFTRow.RowSel = sidx
            AFTRow.Col = 0
            AFTRow.ColSel = GridRank - 1
            AFTRow.Clip = GoalStrings(sidx).ToString
        Next sidx

        'check the differential and max/min columns
        'output them only if they are needed
        If ShowDifferential And ShowMaxMin Then
            'nothing to do
        Else
            ' Reached when at least one optional column group is unused. Every column is first
            ' flagged 1 in ColData, the unused ones are then set to 0, and RemoveUnusedColumns is
            ' called on the grid.
            With FORMOutput.GRD_GSCGoals
                For ColIndex = 0 To GridRank - 1
                    .ColData(ColIndex) = 1
                Next ColIndex
            End With

            'Differential columns
            If ShowDifferential = False Then
                ' Columns 5 and 6 hold the object 2 ID and location, which only differential goals
                ' fill.
                AFTRow.ColData(5) = 0
                AFTRow.ColData(6) = 0

                ' GridRank tracks the remaining column count: with neither differential nor
                ' max/min goals, 12 - 2 - 1 leaves 9 columns.
                GridRank = GridRank - 2
            End If

            'the Max/Min column
            If ShowMaxMin = False Then
                ' Column 11 is the max/min object column.
                AFTRow.ColData(11) = 0
                GridRank = GridRank - 1

            End If

            CommonControls.RemoveUnusedColumns(FORMOutput.GRD_GSCGoals)
        End If

        ' Headers go in row 0, and their positions depend on which columns were removed. For
        ' example, with no differential goals but a max/min goal, original columns 0-4 and 7-11
        ' remain, so Parameter, User Goal, Actual Goal, Units and Object Used land at 5, 6, 7, 8
        ' and 9.
        RowIndex = 0
        ColIndex = 0
        'Fill the Header row of the table
        CommonControls.SetGridColAlignment(FORMOutput.GRD_GSCGoals, C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, ColIndex, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)

        ' Column 0 only has its alignment set above; its header text is written at the end of the
        ' routine, once the time step is known.
        ColIndex = 1
        AFTRow.TextMatrix(RowIndex, ColIndex) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Goal") & vbCrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Type")
        CommonControls.SetGridColAlignment(FORMOutput.GRD_GSCGoals, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, ColIndex, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

        ColIndex = 2
        AFTRow.TextMatrix(RowIndex, ColIndex) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Object") & vbCrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Type")
        CommonControls.SetGridColAlignment(FORMOutput.GRD_GSCGoals, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, ColIndex, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

        ' Without differential goals, columns 3 and 4 are labelled as the single object. Otherwise
        ' columns 3 to 6 are labelled object #1 and #2. This leaves ColIndex at 4 or 6 for the
        ' relative positions below.
        If ShowDifferential = False Then
            ColIndex = 3
            AFTRow.TextMatrix(RowIndex, ColIndex) = LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Object ID")
            CommonControls.SetGridColAlignment(FORMOutput.GRD_GSCGoals, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, ColIndex, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

            ColIndex = 4
            AFTRow.TextMatrix(RowIndex, ColIndex) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Object") & vbCrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Location")
            CommonControls.SetGridColAlignment(FORMOutput.GRD_GSCGoals, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, ColIndex, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
        Else
            ColIndex = 3
            AFTRow.TextMatrix(RowIndex, ColIndex) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Object") & vbCrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "#1 ID")
            CommonControls.SetGridColAlignment(FORMOutput.GRD_GSCGoals, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, ColIndex, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

            ColIndex = 4
            AFTRow.TextMatrix(RowIndex, ColIndex) = LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Object #1") & vbCrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Location")
            CommonControls.SetGridColAlignment(FORMOutput.GRD_GSCGoals, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, ColIndex, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

            ColIndex = 5
            AFTRow.TextMatrix(RowIndex, ColIndex) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Object") & vbCrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "#2 ID")
            CommonControls.SetGridColAlignment(FORMOutput.GRD_GSCGoals, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, ColIndex, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

            ColIndex = 6
            AFTRow.TextMatrix(RowIndex, ColIndex) = LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Object #2") & vbCrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Location")
            CommonControls.SetGridColAlignment(FORMOutput.GRD_GSCGoals, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, ColIndex, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
        End If
        ' From here ColIndex advances by one per header, which keeps the labels aligned with
        ' whichever columns remain.
        ColIndex = ColIndex + 1
        AFTRow.TextMatrix(RowIndex, ColIndex) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Parameter")
        CommonControls.SetGridColAlignment(FORMOutput.GRD_GSCGoals, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, ColIndex, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

        ColIndex = ColIndex + 1
        AFTRow.TextMatrix(RowIndex, ColIndex) = LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "User Goal") & vbCrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Value")
        CommonControls.SetGridColAlignment(FORMOutput.GRD_GSCGoals, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, ColIndex, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

        ColIndex = ColIndex + 1
        AFTRow.TextMatrix(RowIndex, ColIndex) = LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Actual Goal") & vbCrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Value")
        CommonControls.SetGridColAlignment(FORMOutput.GRD_GSCGoals, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, ColIndex, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

        ColIndex = ColIndex + 1
        AFTRow.TextMatrix(RowIndex, ColIndex) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Units")
        CommonControls.SetGridColAlignment(FORMOutput.GRD_GSCGoals, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, ColIndex, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

        'Put in the Object Used column for the Max/Min Object
        If ShowMaxMin Then
            ' Added only when the max/min column was kept, so it is always the last column.
            ColIndex = ColIndex + 1
            AFTRow.TextMatrix(RowIndex, ColIndex) = LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Object Used") & vbCrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "for Group Goal")
            CommonControls.SetGridColAlignment(FORMOutput.GRD_GSCGoals, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, ColIndex, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
        End If

        'grow the column with and wordwrap if necessary
        With AFTRow
            ' AutoSizeCols sizes the columns to their contents, including the two-line headers.
            For ColIndex = 1 To .Cols - 1
                .AutoSizeCols()
            Next ColIndex
        End With

        'Put this to the final block
        AFTRow.Row = 0
        ' Row and Col select the top-left cell so that Text writes the column 0 header.
        AFTRow.Col = 0
        ' For a steady run, or when no step applies, the header is just Goal. Otherwise str, never
        ' assigned before this point, acts as an empty string. The header then becomes three
        ' lines: a blank line, the step's time text from FORMOutput.CurrentTimeText, and Goal.
        If TimeStep < 0 Then
            AFTRow.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Goal")
        Else
            str = str & vbCrLf & FORMOutput.CurrentTimeText(TimeStep) & vbCrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Goal")
            AFTRow.Text = str
        End If

        ' Moves the current row across each data row, leaving it on the last one before the cursor
        ' is cleared below.
        For RowIndex = 1 To NumRows - 1
            AFTRow.Row = RowIndex
        Next RowIndex

        ' Column 0 is sized after its header text is set, since the time text may be wider than
        ' the goal numbers.
        AFTRow.AutoSizeCol(0)
        ' Row and Col of -1 leave no cell selected. The view then scrolls to the first data row
        ' and to the first column after the goal number.
        AFTRow.Row = -1
        AFTRow.Col = -1
        AFTRow.TopRow = 1 'show only the rows with values
        AFTRow.LeftCol = 1
        ' Only the local reference is released; the grid itself stays on the form.
        AFTRow = Nothing

        ' Restores the drawing that was turned off at the start of a refresh; a first setup kept
        ' direct redraw throughout.
        If SetupOutput = False Then FORMOutput.GRD_GSCGoals.Redraw = RedrawSettings.flexRDDirect

    End Sub

End Module
