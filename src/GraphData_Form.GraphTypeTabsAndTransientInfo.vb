' Handles edits in the profile and gradeline pipe grids, switches the graph spec tab pages and
' seeds their unit and option combo boxes, and caches transient output details for each scenario
' on the shared FORMGraph.GraphGrTransObj. The BeforeEdit handlers fill a grid cell's drop-down
' with the two end pipes of that row's flow path. The gradeline AfterEdit handler turns the chosen
' entry back into a reversed path or a new common pipe. ShowGraphTypes casts its integer to the
' form-usage enum and also uses it as the tab page index, so one number drives both.
' TransientOutInfoAdd fills the scenario-keyed tag tables and time info that the check functions
' read, and the clear methods empty them again. Option Compare Text makes every string = and <>
' here case-insensitive, including the name and "*" comparisons.
Option Compare Text

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports CodeBase.Units

Partial Friend Class GraphData_Form
    Inherits System.Windows.Forms.Form

#Region " Profile Tab "

    ''' <summary>
    ''' Builds the drop-down for a profile pipe cell just before it opens, ordering the two end
    ''' pipes by ascending tag. For example, PipeTagFirst 7 and PipeTagLast 3 without valid indices
    ''' give the list "3|7". Paths with one pipe get no list. DirtySet is only reached when the cell
    ''' is in column 2 or later and carries tag data.
    ''' </summary>
    Private Sub GRD_PipesProfile_BeforeEdit(eventSender As Object, eventArgs As RowColEventArgs) Handles GRD_ProfilePipes.BeforeEdit
        ' Clearing first means that every early exit below leaves the cell with no list, so a list
        ' built for an earlier cell does not carry over.
        GRD_ProfilePipes.ComboList = ("")
        Dim sep As String = "|"
        ' Only columns 2 and up can get a list. Columns 0 and 1 reset the focus markers and
        ' return.
        If eventArgs.Col > 1 Then
        Else
            ColOnFocus = 0
            RowOnFocus = 0
            Exit Sub 'leave if Row Line 'no. and length does not ed true
        End If

        ' A cell whose data value is 0 has no pipe tag behind it, so no list is built for it.
        With GRD_ProfilePipes
            'If tag data does not exist leave without modifying field
            If .Cell(CellPropertySettings.flexcpData, eventArgs.Row, eventArgs.Col, eventArgs.Row, eventArgs.Col) = 0 Then
                Exit Sub
            End If
        End With

        With FORMGraph.GraphGrTransObj
            ' The grid row number is used directly as the ProfileFlowPaths index. This guard only
            ' rules out an empty collection.
            If .NumProfileFlowPaths < 1 Then Exit Sub
            With .ProfileFlowPaths(eventArgs.Row)
                If .NumPipes > 1 Then
                    ' When both end pipes resolve to PipeObj indices, the list shows their
                    ' number-and-name text. Otherwise it falls back to the bare tag numbers.
                    If (.PipeIndexFirst > 0) And (.PipeIndexLast > 0) Then
                        If .PipeTagFirst < .PipeTagLast Then
                            GRD_ProfilePipes.ComboList = PipeObj(.PipeIndexFirst).NumberAndName + sep + PipeObj(.PipeIndexLast).NumberAndName
                        Else
                            GRD_ProfilePipes.ComboList = PipeObj(.PipeIndexLast).NumberAndName + sep + PipeObj(.PipeIndexFirst).NumberAndName
                        End If
                    Else
                        If .PipeTagFirst < .PipeTagLast Then
                            GRD_ProfilePipes.ComboList = ToSTR(.PipeTagFirst) + sep + ToSTR(.PipeTagLast)
                        Else
                            GRD_ProfilePipes.ComboList = ToSTR(.PipeTagLast) + sep + ToSTR(.PipeTagFirst)
                        End If
                    End If
                End If
            End With
        End With
        DirtySet = True
    End Sub

#End Region

#Region " Gradeline Tab "

    ''' <summary>
    ''' Applies a gradeline grid edit to that row's flow path. Column 0 copies the check box into
    ''' Selected. Column 2 calls ReverseObjects when the chosen entry equals the current last pipe.
    ''' Column 3 moves the common pipe to the other end when the choice differs from the current
    ''' common pipe. Any exception is swallowed, but ValidateMe and DirtySet still run because they
    ''' sit after End Try.
    ''' </summary>
    Private Sub GRD_GradelinePipes_AfterEdit(eventSender As Object, eventArgs As RowColEventArgs) Handles GRD_GradelinePipes.AfterEdit
        Try
            ColOnFocus = 0
            RowOnFocus = 0
            ' Column 1 and the header row 0 carry no editable path data.
            If eventArgs.Col = 1 Or eventArgs.Row = 0 Then Exit Sub
            With FORMGraph.GraphGrTransObj.GradelineFlowPaths(eventArgs.Row)
                Select Case eventArgs.Col
                    Case 0
                        'check if flow path is selected or not
                        If GRD_GradelinePipes.Cell(CellPropertySettings.flexcpChecked, eventArgs.Row, eventArgs.Col, eventArgs.Row, eventArgs.Col) = CellCheckedSettings.flexChecked Then
                            .Selected = True
                        Else
                            .Selected = False
                        End If
                    Case 2
                        ' The comparison form must match what BeforeEdit put in the list: names
                        ' when both indices exist, tag numbers otherwise.
                        If (.PipeIndexFirst > 0) And (.PipeIndexLast > 0) Then
                            If PipeObj(.PipeIndexLast).NumberAndName = GRD_GradelinePipes.TextMatrix(eventArgs.Row, eventArgs.Col) Then
                                .ReverseObjects()
                            End If
                        Else
                            ' CInt throws on text that is not numeric. The Catch then leaves the
                            ' path unchanged.
                            If .PipeTagLast = CInt(GRD_GradelinePipes.TextMatrix(eventArgs.Row, eventArgs.Col)) Then
                                .ReverseObjects()
                            End If
                        End If
                    Case 3
                        ' Example: first tag 4, last tag 9, common 4. Picking pipe 9 makes the
                        ' text differ from the common pipe, so PipeTagFirst equals PipeTagCommon
                        ' and the common pipe becomes 9. This relies on the list offering only the
                        ' two end pipes.
                        If .PipeIndexCommon > 0 Then
                            If PipeObj(.PipeIndexCommon).NumberAndName <> GRD_GradelinePipes.TextMatrix(eventArgs.Row, eventArgs.Col) Then
                                If .PipeTagFirst = .PipeTagCommon Then
                                    .PipeTagCommon = .PipeTagLast
                                Else
                                    .PipeTagCommon = .PipeTagFirst
                                End If
                            End If
                        Else
                            If .PipeTagCommon <> CInt(GRD_GradelinePipes.TextMatrix(eventArgs.Row, eventArgs.Col)) Then
                                If .PipeTagFirst = .PipeTagCommon Then
                                    .PipeTagCommon = .PipeTagLast
                                Else
                                    .PipeTagCommon = .PipeTagFirst
                                End If
                            End If
                        End If
                End Select
            End With
        Catch ex As Exception
        End Try
        ' Runs whether or not the edit above threw, so the form's validation state always reflects
        ' the current grid.
        ValidateMe()
        DirtySet = True
    End Sub

    ''' <summary>
    ''' Gradeline version of the profile list builder, with the same column, tag-data and tag-order
    ''' rules. There is no path-count guard here. Instead, an invalid row index or any other
    ''' exception is swallowed, the cell is left with no list, and DirtySet is not set.
    ''' </summary>
    Private Sub GRD_GradelinePipes_BeforeEdit(eventSender As Object, eventArgs As RowColEventArgs) Handles GRD_GradelinePipes.BeforeEdit
        Try
            GRD_GradelinePipes.ComboList = ("")
            Dim sep As String = "|"
            If eventArgs.Col > 1 Then
            Else
                ColOnFocus = 0
                RowOnFocus = 0
                Exit Sub 'leave if Row Line 'no. and length does not ed true
            End If

            With GRD_GradelinePipes
                'If tag data does not exist leave without modifying field
                If .Cell(CellPropertySettings.flexcpData, eventArgs.Row, eventArgs.Col, eventArgs.Row, eventArgs.Col) = 0 Then
                    Exit Sub
                End If
            End With
            With FORMGraph.GraphGrTransObj.GradelineFlowPaths(eventArgs.Row)
                If .NumPipes > 1 Then
                    If (.PipeIndexFirst > 0) And (.PipeIndexLast > 0) Then
                        If .PipeTagFirst < .PipeTagLast Then
                            GRD_GradelinePipes.ComboList = (PipeObj(.PipeIndexFirst).NumberAndName + sep + PipeObj(.PipeIndexLast).NumberAndName)
                        Else
                            GRD_GradelinePipes.ComboList = (PipeObj(.PipeIndexLast).NumberAndName + sep + PipeObj(.PipeIndexFirst).NumberAndName)
                        End If

                    Else
                        ' With no PipeObj indices, the tags are shown as text through ToSTR. For
                        ' example, PipeTagFirst 12 and PipeTagLast 5 give "5|12".
                        If .PipeTagFirst < .PipeTagLast Then
                            GRD_GradelinePipes.ComboList = ToSTR(FORMGraph.GraphGrTransObj.GradelineFlowPaths(eventArgs.Row).PipeTagFirst) + sep + ToSTR(FORMGraph.GraphGrTransObj.GradelineFlowPaths(eventArgs.Row).PipeTagLast)
                        Else
                            GRD_GradelinePipes.ComboList = ToSTR(FORMGraph.GraphGrTransObj.GradelineFlowPaths(eventArgs.Row).PipeTagLast) + sep + ToSTR(FORMGraph.GraphGrTransObj.GradelineFlowPaths(eventArgs.Row).PipeTagFirst)
                        End If
                    End If
                End If
            End With
            DirtySet = True
        Catch ex As Exception
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' In profile mode, scans the profile pipe checklist for any item name starting with "*" and,
    ''' if one is found, shows the explanation in lbl_Error. It never hides the label or clears its
    ''' text, so a message from an earlier call stays up. Each item name needs at least one
    ''' character, because Substring(0, 1) throws on an empty string.
    ''' </summary>
    Public Sub ProfileDisabledPipesCheck()
        If FormUsageType = formusageEnum.formusageGraphProfile Then
            Dim testbool As Boolean
            Dim testChar As String

            ' testbool only ever turns True, so one marked item anywhere in the list is enough.
            For i = 0 To chklst_ProfilePipes.Items.Count - 1
                testChar = chklst_ProfilePipes.Items.Item(i).Name.ToString.Substring(0, 1)
                If testChar = "*" Then
                    testbool = True
                End If
            Next
            If testbool = True Then
                lbl_Error.Text = "* = Pipes with incomplete data. Select 'All station Output' in Output Pipe Stations panel in Analysis Setup to enable pipes when animating using the output file."
                lbl_Error.Visible = True
            End If

        End If

    End Sub

#Region " Selecting Forms "

    ''' <summary>
    ''' Switches the form to a graph type. It first records the units currently shown on that type's
    ''' combos, before any list is reloaded, so the reload below can restore the same selection when
    ''' UnitsExist accepts it. It then seeds the options for that usage, selects tab page GraphType
    ''' and revalidates. GraphType is passed ByRef but is never changed.
    ''' </summary>
    Friend Sub ShowGraphTypes(ByRef GraphType As Integer)
        mFormUsageType = CType(GraphType, formusageEnum)

        Dim CurrentXUnits As String
        Dim CurrentYUnits As String
        ' Values outside 0 to 9 leave both unit strings as Nothing. The X unit mostly comes from
        ' the list-selected name, while the Y unit and the forces X unit come from the combo's
        ' Text.
        Select Case GraphType
            Case 0
                CurrentXUnits = cmb_PvSXUnits.RENVEVIAListSelectedNameText
                CurrentYUnits = cmb_PvSYUnits.RENVEVIAListSelectedNameText
            Case 1
                CurrentXUnits = cmb_SystemXUnits.RENVEVIAListSelectedNameText
                CurrentYUnits = cmb_SystemYUnits.Text
            Case 2
                CurrentXUnits = cmb_TransientPipeXUnits.RENVEVIAListSelectedNameText
                CurrentYUnits = cmb_TransientPipeYUnits.Text
            Case 3
                CurrentXUnits = cmb_TransientJunctionsXUnits.RENVEVIAListSelectedNameText
                CurrentYUnits = cmb_TransientJunctionsYUnits.Text
            Case 4
                CurrentXUnits = cmb_ProfileXUnits.RENVEVIAListSelectedNameText
                CurrentYUnits = cmb_ProfileYUnits.Text
                'normally, currentXUnits and CurrentYUnits would change due to change in combobox above.
                'However, in profile the X axis and the Y axis are linked in accord with the left and right Y axis
                'A change in the Y axis units then creates a change in the X unit and changes its units to match the left or Right Y axis
            Case 5
                CurrentXUnits = cmb_GradelineXUnits.RENVEVIAListSelectedNameText
                CurrentYUnits = cmb_GradelineYUnits.Text
            Case 6
                CurrentXUnits = cmb_SolutionsXUnits.RENVEVIAListSelectedNameText
                CurrentYUnits = cmb_SolutionsYUnits.Text
            Case 7
                CurrentXUnits = cmb_XTSXUnits.RENVEVIAListSelectedNameText
                CurrentYUnits = cmb_XTSYUnits.Text
            Case 8
                CurrentXUnits = cmb_SlurryXUnits.RENVEVIAListSelectedNameText
                CurrentYUnits = cmb_SlurryYUnits.Text
            Case 9
                CurrentXUnits = cmb_XUnits_Forces.Text
                CurrentYUnits = cmb_YUnits_Forces.Text
        End Select

        Select Case mFormUsageType
            ' The Contains checks let repeated calls add each fixed option only once.
            Case formusageEnum.formusagePumpSystemCurve
                If Not cmb_PvSGenerationMethod.Items.Contains("Enhanced (Proportional Flow and Additive Head)") Then cmb_PvSGenerationMethod.Items.Add("Enhanced (Proportional Flow and Additive Head)")
                If Not cmb_PvSGenerationMethod.Items.Contains("Traditional (Equal Flow Split Through Pumps)") Then cmb_PvSGenerationMethod.Items.Add("Traditional (Equal Flow Split Through Pumps)")
                If Not cmb_PVSFlowType.Items.Contains("Volumetric") Then cmb_PVSFlowType.Items.Add("Volumetric")
                If Not cmb_PVSFlowType.Items.Contains("Mass") Then cmb_PVSFlowType.Items.Add("Mass")
                If Not cmb_PvSPressureType.Items.Contains("Head") Then cmb_PvSPressureType.Items.Add("Head")
                If Not cmb_PvSPressureType.Items.Contains("Pressure") Then cmb_PvSPressureType.Items.Add("Pressure")

                ' (re)load PvS curve type combobox on graph form, it can change depending upon number of pump sections
                cmb_PvSCurveType.Items.Clear()
                cmb_PvSCurveType.Items.Add("Single")
                ' "Single" is always offered. The composite types need more than one pump with
                ' flow, and "Interstage Bleed" also needs at least one multistage pair.
                If NumPumpsWithFlow > 1 Then
                    cmb_PvSCurveType.Items.Add("Parallel (Composite)")
                    cmb_PvSCurveType.Items.Add("Series (Composite)")
                    If NumPumpsMultistagePairs > 0 Then
                        cmb_PvSCurveType.Items.Add("Interstage Bleed")
                    End If
                End If
                ' Reset on every call, so an earlier curve type choice is not kept.
                cmb_PvSCurveType.SelectedIndex = 0

                ' PVSInit makes the method, flow and pressure defaults apply only on the first
                ' show. When GetAppNumber returns 6, index 1 is used, which is the second entry
                ' added above when the list starts empty.
                If PVSInit = False Then
                    If GetAppNumber() = 6 Then
                        cmb_PvSGenerationMethod.SelectedIndex = 1
                        cmb_PVSFlowType.SelectedIndex = 1
                        cmb_PvSPressureType.SelectedIndex = 1
                        cmb_PvSCurveType.SelectedIndex = 0
                    Else
                        cmb_PvSGenerationMethod.SelectedIndex = 0
                        cmb_PVSFlowType.SelectedIndex = 0
                        cmb_PvSPressureType.SelectedIndex = 0
                        cmb_PvSCurveType.SelectedIndex = 0
                    End If
                    PVSInit = True
                End If

            Case formusageEnum.formusageGraphSystemCurve
                If Not cmb_SystemFlowType.Items.Contains("Volumetric") Then cmb_SystemFlowType.Items.Add("Volumetric")
                If Not cmb_SystemFlowType.Items.Contains("Mass") Then cmb_SystemFlowType.Items.Add("Mass")
                If Not cmb_SystemPressureType.Items.Contains("Head") Then cmb_SystemPressureType.Items.Add("Head")
                If Not cmb_SystemPressureType.Items.Contains("Pressure") Then cmb_SystemPressureType.Items.Add("Pressure")
                If Not cmb_SystemSearchMethod.Items.Contains("Interpolation (recommended)") Then cmb_SystemSearchMethod.Items.Add("Interpolation (recommended)")
                If Not cmb_SystemSearchMethod.Items.Contains("Incremental") Then cmb_SystemSearchMethod.Items.Add("Incremental")
                ' Unlike the pump curve case, these defaults are reapplied on every call. For app
                ' numbers 6 or 20, the flow and pressure choices are fixed to index 1, their
                ' combos are replaced by labels, and the unit combos are docked to fill their
                ' containers.
                If GetAppNumber() = 6 Or GetAppNumber() = 20 Then
                    cmb_SystemFlowType.SelectedIndex = 1
                    cmb_SystemPressureType.SelectedIndex = 1
                    cmb_SystemSearchMethod.SelectedIndex = 0

                    cmb_SystemFlowType.Visible = False
                    lbl_SystemFlowType.Visible = True
                    lbl_SystemFlowType.Text = "Mass Flow Rate Units:"
                    cmb_SystemPressureType.Visible = False
                    lbl_SystemPressureType.Visible = True
                    lbl_SystemPressureType.Text = "Pressure Loss Units:"
                    cmb_SystemXUnits.Dock = DockStyle.Fill
                    cmb_SystemYUnits.Dock = DockStyle.Fill
                Else
                    cmb_SystemFlowType.SelectedIndex = 0
                    cmb_SystemPressureType.SelectedIndex = 0
                    cmb_SystemSearchMethod.SelectedIndex = 0
                End If
            Case formusageEnum.formusageTransientWHPipeData
                ' The list is reloaded, and the previously shown unit is reselected only if
                ' UnitsExist accepts it.
                Load_Time_Units(cmb_TransientPipeXUnits)
                If UnitsExist(CurrentXUnits) Then Change_ComboBox_ListIndex(cmb_TransientPipeXUnits, CurrentXUnits)
            Case formusageEnum.formusageTransientWHJctData
                Load_Time_Units(cmb_TransientJunctionsXUnits)
                If UnitsExist(CurrentXUnits) Then Change_ComboBox_ListIndex(cmb_TransientJunctionsXUnits, CurrentXUnits)
            Case formusageEnum.formusageGraphProfile

                SetupProfileGrid()
                Load_Length_Units(cmb_ProfileXUnits)
                'CurrentXUnits is the current units of the X axis, not selected X units on combo.
                Dim parIDX As Integer = GetUnitFamilyIndexFromUnitName(CurrentXUnits)
                Dim inuse As Boolean
                If parIDX > -1 Then
                    Dim GUindex As Integer = GetUnitIndex(parIDX, CurrentXUnits)
                    inuse = (GetUnitStatus(parIDX, GUindex) = 2)
                Else
                    inuse = False
                End If
                If inuse Then
                    CurrentXUnits = ParameterData.PreferredUnits(parIDX)
                End If
                If UnitsExist(CurrentXUnits) Then Change_ComboBox_ListIndex(cmb_ProfileXUnits, CurrentXUnits)


                'CurrentXUnits may not be visible in combobox due to different unit sets being used
                ' in other parts of the program vs. this one.  Change label to Length units if need be 
                lbl_ProfileXUnits.Text = "Length Units:"

                ' Calls the parameter handler directly for both the Y1 and Y2 combos, with Nothing
                ' as its event args, so it reruns its logic as if each selection had just changed.
                cmb_ProfileParameters_SelectedIndexChanged(cmb_ProfileParameters, Nothing)
                cmb_ProfileParameters_SelectedIndexChanged(cmb_ProfileParametersY2, Nothing)

                If XTSEnabled Then

                Else

                End If
                ProfileDisabledPipesCheck()

            Case formusageEnum.formusageGraphGradeline

                SetupGradelineGrid()
                ' Lists are loaded only when empty, so existing entries and selections survive
                ' repeated calls. Both axes use length units.
                If cmb_GradelineXUnits.Items.Count = 0 Then
                    Load_Length_Units(cmb_GradelineXUnits)
                End If
                If cmb_GradelineYUnits.Items.Count = 0 Then
                    Load_Length_Units(cmb_GradelineYUnits)
                End If

                If UnitsExist(CurrentXUnits) Then Change_ComboBox_ListIndex(cmb_GradelineXUnits, CurrentXUnits)
                If UnitsExist(CurrentYUnits) Then Change_ComboBox_ListIndex(cmb_GradelineYUnits, CurrentYUnits)

                lbl_GradelineXUnits.Text = "Length Units"
                lbl_GradelineYUnits.Text = "Gradeline Units:"

                'Init selections
            Case formusageEnum.formusageGraphSolutions
                ' Resets both choices to the first entry on every call. Each combo must already
                ' hold at least one item, because SelectedIndex 0 throws on an empty list.
                cmb_SolutionsComponentsFilter.SelectedIndex = 0
                cmb_SolutionsParameter.SelectedIndex = 0

            Case formusageEnum.formusageTransientXTSData

                Load_Time_Units(cmb_XTSXUnits)
                cmb_XTSXUnits.DisplayMember = "Name" 'Load_Time_Units loads an AFT combobox
                If UnitsExist(CurrentXUnits) Then Change_ComboBox_ListIndex(cmb_XTSXUnits, CurrentXUnits)
            Case formusageEnum.formusageGraphSlurrySystemCurve

            Case formusageEnum.formusageTransientWHForceData

                ' X uses time units and both Y axes use force units.
                Load_Time_Units(cmb_XUnits_Forces)
                If UnitsExist(CurrentXUnits) Then Change_ComboBox_ListIndex(cmb_XUnits_Forces, CurrentXUnits)
                lbl_ForcesXUnits.Text = "Time Units:"

                Load_Force_Units(cmb_YUnits_Forces)
                If UnitsExist(CurrentYUnits) Then Change_ComboBox_ListIndex(cmb_YUnits_Forces, CurrentYUnits)

                Load_Force_Units(cmb_YUnits_ForcesY2)
                ' The Y2 axis gets a "none" entry at position 0 with the value -1, and selecting
                ' -1 then starts that axis with no units.
                cmb_YUnits_ForcesY2.RENVEVIAList.Insert(0, New AFTListPairItem("none", "none", -1)) 'add none to the start of the force unit names used in the Y2 axis
                'set to none
                cmb_YUnits_ForcesY2.RENVEVIAListSetSelectedItem(-1, True)

                With GRD_ForcesGraphData
                    'Set initial row and column
                    If .Rows > 1 Then .Select(1, 1)
                End With
        End Select

        ' Relies on the tab pages being ordered like the GraphType numbers.
        tab_Specs.SelectedTabPageIndex = GraphType

        ValidateMe()

    End Sub


#End Region

#Region "Multi-Transient"
    ''' <summary>
    ''' Caches the output details of scenario idx: copies of the file's pipe and junction tag
    ''' tables, plus its frequency, step count, start, stop and step times. Passing the existing
    ''' tables to the Dictionary constructor copies their entries, so the cache keeps its own
    ''' tables. OpenFile sits outside the Try, so CloseFile runs only once the file has opened, and
    ''' it runs even when a read throws.
    ''' </summary>
    Public Sub TransientOutInfoAdd(ByVal idx As Integer)
        ' If the scenario already has a cached pipe table, nothing is reread. The two Add calls
        ' below would throw on a key that is already present.
        If FORMGraph.GraphGrTransObj.TransOutInfoPipes.ContainsKey(idx) Then Exit Sub

        Dim info As New GraphTransient.TransientInfo

        TransOutFile.OpenFile(False, idx, False, False)
        Try
        FORMGraph.GraphGrTransObj.TransOutInfoPipes.Add(idx, New Dictionary(Of Integer, Integer)(TransOutFile.PipeTagTable))
        FORMGraph.GraphGrTransObj.TransOutInfoJcts.Add(idx, New Dictionary(Of Integer, Integer)(TransOutFile.JctTagTable))

        info.Frequency = TransOutFile.GetFrequencyForData()
        info.NumberOfTimeSteps = TransOutFile.GetNumberOfTimeSteps()
        info.StartTimeSeconds = TransOutFile.GetStartTimeSecondsForData()
        info.StopTimeSeconds = TransOutFile.GetStopTimeSecondsForData()
        info.TimeStepSeconds = TransOutFile.GetTimeStepSecondsForData()
        info.XTSFlag = TransOutFile.XTSFlag
        FORMGraph.GraphGrTransObj.TransOutInfoTransientInfo(idx) = info

        Finally
            TransOutFile.CloseFile()
        End Try

    End Sub

    ''' <summary>
    ''' Drops scenario idx from the pipe, compute-section and junction tables. Because
    ''' TransientOutInfoAdd skips any scenario still present in TransOutInfoPipes, this lets the
    ''' next Add reread the file. The output-type and transient-info entries for idx are left in
    ''' place.
    ''' </summary>
    Public Sub TranOutInfoClear(ByVal idx As Integer)
        If FORMGraph.GraphGrTransObj.TransOutInfoPipes.ContainsKey(idx) Then
            FORMGraph.GraphGrTransObj.TransOutInfoPipes.Remove(idx)
        End If

        If FORMGraph.GraphGrTransObj.PipeNumComputeSec.ContainsKey(idx) Then
            FORMGraph.GraphGrTransObj.PipeNumComputeSec.Remove(idx) 'current Scenario
        End If

        If FORMGraph.GraphGrTransObj.TransOutInfoJcts.ContainsKey(idx) Then
            FORMGraph.GraphGrTransObj.TransOutInfoJcts.Remove(idx) 'current Scenario
        End If
    End Sub

    ''' <summary>
    ''' Empties all five caches for every scenario, unlike TranOutInfoClear, which clears three
    ''' tables for one scenario.
    ''' </summary>
    Public Sub TransOutInfoClear()
        FORMGraph.GraphGrTransObj.TransOutInfoPipes.Clear()
        FORMGraph.GraphGrTransObj.PipeNumComputeSec.Clear()
        FORMGraph.GraphGrTransObj.TransOutInfoJcts.Clear()
        FORMGraph.GraphGrTransObj.TransOutInfoPipeTransWHOutType.Clear()
        FORMGraph.GraphGrTransObj.TransOutInfoTransientInfo.Clear()
    End Sub

    ''' <summary>
    ''' Returns a comma-separated list such as "P3, P8" of checklist pipes whose cached output for
    ''' scenario ScenarioIDX cannot be used. A pipe is listed when its tag is missing from the
    ''' cached table. In inlet/outlet-only mode it is listed when the cached type is 4 or 5.
    ''' Otherwise it is listed when the pipe's current output type or section count differs from the
    ''' cached values. The current scenario always returns "".
    ''' </summary>
    Public Function TransientOutInfoPipeSectionCheck(ScenarioIDX As Integer, checklist As List(Of Integer), AllPipesInletOutletOnly As Boolean) As String
        Try
            Dim strList As String = ""
            If ScenarioIDX = ScenarioMgr.CurrentNumber Then
                Return ""
            Else
                Dim pipeIDX As Integer
                'need to add error message for pipe tags that are not in pipeobj (deleted pipes)
                For Each tag As Integer In checklist
                    pipeIDX = PipeIndexFromTag(tag)
                    ' The cached pipe table maps a tag to a position, and that position then
                    ' indexes the output-type and compute-section tables for the same scenario.
                    If Not FORMGraph.GraphGrTransObj.TransOutInfoPipes(ScenarioIDX).ContainsKey(tag) Then
                        strList &= "P" & tag & ", "
                        Continue For
                    End If
                    If AllPipesInletOutletOnly Then
                        Select Case FORMGraph.GraphGrTransObj.TransOutInfoPipeTransWHOutType(ScenarioIDX)(FORMGraph.GraphGrTransObj.TransOutInfoPipes(ScenarioIDX)(tag))
                            Case 4, 5 'eSingleSection_InletOutlet, or  eFullPipe Transient Whammer simulation output
                                strList &= "P" & tag & ", "
                            Case Else
                        End Select
                    Else
                        If PipeObj(pipeIDX).TransientOutputType = FORMGraph.GraphGrTransObj.TransOutInfoPipeTransWHOutType(ScenarioIDX)(FORMGraph.GraphGrTransObj.TransOutInfoPipes(ScenarioIDX)(tag)) Then
                            If PipeObj(pipeIDX).NSections <> FORMGraph.GraphGrTransObj.PipeNumComputeSec(ScenarioIDX)(FORMGraph.GraphGrTransObj.TransOutInfoPipes(ScenarioIDX)(tag)) Then
                                strList &= "P" & tag & ", "
                            End If
                        Else
                            strList &= "P" & tag & ", "
                        End If
                    End If
                Next
                ' Trims the final ", ". For example, "P3, P8, " becomes "P3, P8". When nothing is
                ' flagged, "" is returned.
                If strList <> "" Then strList = strList.Substring(0, strList.Length - 2)
                Return strList
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when all five cached time values for scenario IDX equal the current
    ''' transient settings exactly, with start and stop scaled by the unit multiplier. For example,
    ''' a StartTime of 0.5 with a multiplier of 60 requires a cached StartTimeSeconds of exactly 30.
    ''' A scenario missing from the cache throws, and the Catch turns that into False.
    ''' </summary>
    Public Function DoesTransFileMatchCurrentTimeParams(ByVal IDX As Integer) As Boolean
        Try
            Dim UnitMult As Single = Convert_To_seconds(TransientControl.TimeUnits)

            If FORMGraph.GraphGrTransObj.TransOutInfoTransientInfo(IDX).Frequency = TransientControl.Frequency And
                            FORMGraph.GraphGrTransObj.TransOutInfoTransientInfo(IDX).NumberOfTimeSteps = TransientControl.TotalTimeSteps And
                            FORMGraph.GraphGrTransObj.TransOutInfoTransientInfo(IDX).StartTimeSeconds = TransientControl.StartTime * UnitMult And
                            FORMGraph.GraphGrTransObj.TransOutInfoTransientInfo(IDX).StopTimeSeconds = TransientControl.StopTime * UnitMult And
                            FORMGraph.GraphGrTransObj.TransOutInfoTransientInfo(IDX).TimeStepSeconds = TransientControl.TimeStepSeconds Then

                Return True
            Else

                Return False

            End If
        Catch ex As Exception
            Return False
        End Try

    End Function
#End Region

End Class
