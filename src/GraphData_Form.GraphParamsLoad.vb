' Restores a saved graph specification into the form so the user can review or re-run it.
' GraphParamsLoad hands the parameter string to DataGraphSet.SetProperties, then branches on the
' saved GraphType to select one specification tab and fill only that tab's lists, grids, check
' boxes and unit combos from DataGraphSet. While it runs, the form-level flag LoadingParams is
' True and several event handlers are called directly with Nothing arguments to rebuild dependent
' lists. Problems are reported through GraphParamsLoadError, not by exceptions. Option Compare
' Text makes the string "=" comparisons in this file ignore case.
Option Compare Text

#Region "Imports"
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
#End Region

Partial Friend Class GraphData_Form
    Inherits Form

    '******************************************************************************************************
    '**                                                                                                  **
    '**                          Graph Parameters Load Method                                            **
    '**                                                                                                  **
    '******************************************************************************************************

    Public Sub GraphParamsLoad(ByVal s As String)

        'This subroutine sets all Specification Controls Selected Values to those appropriate for the selected currentGraphRows row in the grid.

        GraphParamsLoadError = ""

        ' The outer Try has an empty Catch, so any exception not caught closer in ends the load
        ' silently, leaving the controls of the current branch partly set. Exit Try on the early
        ' checks and any swallowed exception still pass through Finally, so Converted,
        ' LoadingParams, validation and repainting are always handled.
        Try

            'Don't try to load if there are no parameters.
            If s = "" Then Exit Try

            'Make sure these are not set for a -1 or -2 entry in the list.
            If s.Substring(0, 2) = "-1" Then
                ' Only a leading "-1" is rejected here. The message is left for the caller, and
                ' nothing on the form is changed before exiting.
                GraphParamsLoadError = "There was an error loading the parameters for this graph. Please check your parameters and re-generate."
                Exit Try
            End If

            ' Set only after the early exits, so an empty or rejected string never raises the
            ' flag. Every handler called directly below runs while it is True, and Finally clears
            ' it even when an exception ends the load.
            LoadingParams = True

            's contains our list of parameters to set.
            DataGraphSet.SetProperties(s)
            ' The saved graph type is stored in the form's usage field before any branch runs, so
            ' the handlers called below already see the restored type.
            mFormUsageType = DataGraphSet.GraphType

            ' A negative saved AnalysisType skips the comparison entirely. Only a non-negative
            ' value is checked against the analysis type currently active in FORMMDI.
            If DataGraphSet.AnalysisType > -1 Then
                ' A mismatch only adds a warning to GraphParamsLoadError; loading goes on and
                ' still restores every control below.
                If Not DataGraphSet.AnalysisType = FORMMDI.AnalysisType Then
                    ' Both names stay empty when a type matches none of the Case lines below, and
                    ' the message is then built with a blank analysis name.
                    Dim AnalType1 As String = ""
                    Dim AnalType2 As String = ""

                    Select Case DataGraphSet.AnalysisType
                        Case GlobalDeclarations.analysisTypeEnum.analysisTypeSteady
                            AnalType1 = "Steady State"
                        ' Both transient variants, WH and XTS, are shown to the user under the
                        ' single name "Transient".
                        Case GlobalDeclarations.analysisTypeEnum.analysisTypeTransientWH, GlobalDeclarations.analysisTypeEnum.analysisTypeTransientXTS
                            AnalType1 = "Transient"
                    End Select

                    Select Case FORMMDI.AnalysisType
                        Case GlobalDeclarations.analysisTypeEnum.analysisTypeSteady
                            AnalType2 = "Steady State"
                        Case GlobalDeclarations.analysisTypeEnum.analysisTypeTransientWH, GlobalDeclarations.analysisTypeEnum.analysisTypeTransientXTS
                            AnalType2 = "Transient"
                    End Select

                    ' The three appends build a single message, for example "...created in a
                    ' scenario using Steady State analysis, but this scenario is using Transient
                    ' analysis. ...".
                    GraphParamsLoadError = GraphParamsLoadError & "This graph list item was created in a scenario using " & AnalType1 & " analysis, "
                    GraphParamsLoadError = GraphParamsLoadError & "but this scenario is using " & AnalType2 & " analysis. "
                    GraphParamsLoadError = GraphParamsLoadError & "You will need to re-select the parameters and re-run the graph by clicking 'Generate'. "
                End If
            End If

            '1 parm, X(x)-Y(y1,y2)
            Select Case DataGraphSet.GraphType
                ' Pump versus system curve. The curve type is applied first because its handler
                ' changes what the flow, pressure and pump controls that follow must match.
                Case formusageEnum.formusagePumpSystemCurve

                    tab_Specs.SelectedTabPage = tab_PvS

                    cmb_PvSCurveType.SelectedIndex = DataGraphSet.CurveType
                    ' The handler is called directly so its dependent updates run even if setting
                    ' SelectedIndex raised no change event, for example when the index already
                    ' held the saved value.
                    cmb_PvSCurveType_SelectedIndexChanged(Nothing, Nothing)

                    cmb_PVSFlowType.SelectedIndex = DataGraphSet.FlowType
                    cmb_PvSPressureType.SelectedIndex = DataGraphSet.PressureType

                    ' Multi-pump entries are rebuilt from the pump lists below only when the saved
                    ' set has no MultiPumps. A non-empty saved set is passed to the pump tree
                    ' unchanged.
                    Dim AddMultiPump As Boolean = False
                    If DataGraphSet.MultiPumps.Count > 0 Then
                        AddMultiPump = False
                    Else
                        AddMultiPump = True
                    End If

                    ' A List1 entry is either a plain junction tag or "tag^group". For example,
                    ' "12^3" stores group "3" on the PumpData entry for tag 12 and selects item 12
                    ' in the single-pump list.
                    For Each item As String In DataGraphSet.List1
                        If item.Contains("^") Then
                            Dim group() As String = item.Split("^")
                            ' GetPumpDataIndexFromJctTag converts the junction tag into an index
                            ' into PumpData. The group text after "^" is stored as given.
                            PumpData(GetPumpDataIndexFromJctTag(group(0))).GroupSelected = group(1)
                            ' Val takes the leading number of the tag text. Any text that does not
                            ' start with a number gives 0.
                            lst_PvSSinglePumps.RENVEVIAListSetSelectedItem(CInt(Val(group(0))), True)
                            If AddMultiPump Then SetMultiPumpItem(group(0))
                        Else
                            lst_PvSSinglePumps.RENVEVIAListSetSelectedItem(CInt(Val(item)), True)
                        End If
                    Next


                    'Deselect all Pumps in Multi-Pump list.
                    For i As Integer = 0 To chklst_PvSMultiplePumps.Items.Count - 1
                        ' Every multi-pump item is unchecked first, so only pumps listed in List2
                        ' end up checked, whatever the list showed before.
                        chklst_PvSMultiplePumps.SetItemChecked(i, False)
                    Next

                    ' This applies only to curve types 1 and 2, and only when multi-pump entries
                    ' are being rebuilt. CurveType 2 passes both tests, while 0 and 3 fail one.
                    ' The colon puts both statements under the If, so MultiPumps is cleared before
                    ' SetMultiPumpItem(0) runs.
                    If DataGraphSet.CurveType > 0 And DataGraphSet.CurveType < 3 And AddMultiPump Then DataGraphSet.MultiPumps.Clear() : SetMultiPumpItem(0)

                    ' List2 has the same "tag^group" or plain-tag format as List1, but its entries
                    ' check items in the multiple-pump list instead of selecting in the
                    ' single-pump list.
                    For Each item As String In DataGraphSet.List2
                        If item.Contains("^") Then
                            Dim group() As String = item.Split("^")
                            PumpData(GetPumpDataIndexFromJctTag(group(0))).GroupSelected = group(1)
                            ' A tag that is not in the checked list gives -1, and the If below
                            ' then skips checking it.
                            Dim idx As Integer = chklst_PvSMultiplePumps.RENVEVIAListGetIndex(CInt(Val(group(0))))
                            If idx > -1 Then chklst_PvSMultiplePumps.SetItemChecked(idx, True)
                            If AddMultiPump Then SetMultiPumpItem(group(0))
                        Else
                            chklst_PvSMultiplePumps.SetItemChecked(chklst_PvSMultiplePumps.RENVEVIAListGetIndex(CInt(Val(item))), True)
                        End If
                    Next

                    ' For curve types 1 and 2 with rebuilding active, SetMultiPumpItem(0) runs
                    ' again after the List2 pumps, which matches the call made after List1.
                    If DataGraphSet.CurveType > 0 And DataGraphSet.CurveType < 3 And AddMultiPump Then SetMultiPumpItem(0)

                    'Deselect all Valves.
                    For i As Integer = 0 To chklst_PvSControlValves.Items.Count - 1
                        ' Valves are cleared before List3 is applied, so the check state reflects
                        ' only the saved valves.
                        chklst_PvSControlValves.SetItemChecked(i, False)
                    Next
                    For Each item As String In DataGraphSet.List3
                        ' The inner Try affects only one valve. A non-numeric entry makes CInt
                        ' throw, that valve is skipped, and the rest of List3 still loads.
                        Try
                            chklst_PvSControlValves.SetItemChecked(chklst_PvSControlValves.RENVEVIAListGetIndex(CInt(item)), True)
                        Catch ex As Exception

                        End Try
                    Next

                    ' The handler runs after both pump lists are final, so whatever it derives
                    ' from the multi-pump checks uses the restored selection.
                    chklst_PvSMultiplePumps_SelectedIndexChanged(Nothing, Nothing)

                    chk_PvSValveStateChanges.Checked = DataGraphSet.AllowValveStateChanges

                    'General
                    cmb_PvSGenerationMethod.SelectedIndex = DataGraphSet.GenerationMethod
                    chk_PvSShowIndividualPumpCurves.Checked = DataGraphSet.ShowIndividualPumpCurves
                    chk_PvSShowCompositePumpCurves.Checked = DataGraphSet.ShowAllCompositeCombinations
                    chk_PvSShowCompositeEfficiencyCurve.Checked = DataGraphSet.ShowEfficiencyCurve
                    ' DataPointPerCurve is assigned as the combo text rather than as an index, so
                    ' the combo shows the saved number even if no list item matches it.
                    cmb_PvSDataPoints.Text = DataGraphSet.DataPointPerCurve

                    'Units
                    If IsNumeric(DataGraphSet.XUnits) Then
                        ' The saved units are either numeric text, such as "2", which goes to the
                        ' Integer form of RENVEVIAListSetSelectedItem as 2, or a name, which goes
                        ' to the String form as written. The same pattern is used for every unit
                        ' combo below.
                        cmb_PvSXUnits.RENVEVIAListSetSelectedItem(CInt(DataGraphSet.XUnits), True)
                    Else
                        cmb_PvSXUnits.RENVEVIAListSetSelectedItem(DataGraphSet.XUnits, True)
                    End If
                    If IsNumeric(DataGraphSet.YUnits) Then
                        cmb_PvSYUnits.RENVEVIAListSetSelectedItem(CInt(DataGraphSet.YUnits), True)
                    Else
                        cmb_PvSYUnits.RENVEVIAListSetSelectedItem(DataGraphSet.YUnits, True)
                    End If

                    'Graph Range
                    If DataGraphSet.FlowRateAuto Then
                        ' Only the radio button depends on FlowRateAuto. The start and end texts
                        ' are filled either way, so saved user limits reappear if the user
                        ' switches to manual.
                        opt_PvSFlowRangeAutomatic.Checked = True
                    Else
                        opt_PvSFlowRangeUser.Checked = True
                    End If
                    txt_PvSFlowStart.Text = DataGraphSet.FlowRateStart
                    txt_PvSFlowEnd.Text = DataGraphSet.FlowRateEnd

                    'Pumps
                    tvw_PVSMultiPump.loadPumps(DataGraphSet.MultiPumps)
                    ' Both boxes are cleared first. The saved PORAOR then turns on one or both,
                    ' and any value not listed leaves both off.
                    chk_PVSPOR.Checked = False
                    chk_PVSAOR.Checked = False
                    Select Case DataGraphSet.PORAOR
                        Case PORAORTypeEnum.PORAORperff50
                            chk_PVSPOR.Checked = True
                        Case PORAORTypeEnum.PORAORperff75
                            chk_PVSAOR.Checked = True
                        Case PORAORTypeEnum.PORAORBoth
                            chk_PVSPOR.Checked = True
                            chk_PVSAOR.Checked = True
                    End Select


                ' System curve: flow and pressure types, search method, flow range, junctions and
                ' units.
                Case formusageEnum.formusageGraphSystemCurve

                    tab_Specs.SelectedTabPage = tab_SystemCurve

                    'General
                    cmb_SystemFlowType.SelectedIndex = DataGraphSet.FlowType
                    cmb_SystemPressureType.SelectedIndex = DataGraphSet.PressureType
                    cmb_SystemSearchMethod.SelectedIndex = DataGraphSet.SearchMethod

                    'Graph Range
                    txt_SystemFlowStart.Text = DataGraphSet.FlowRateStart
                    txt_SystemFlowEnd.Text = DataGraphSet.FlowRateEnd

                    'Junctions
                    For Each item As String In DataGraphSet.List1
                        ' There is no inner Try here. A non-numeric List1 entry makes CInt throw
                        ' out to the outer Catch, and the valve-state box and unit combos of this
                        ' branch then stay as they were.
                        cmb_SystemJunctions.RENVEVIAListSetSelectedItem(CInt(item), True)
                    Next
                    chk_SystemValveStateChanges.Checked = DataGraphSet.AllowValveStateChanges

                    'Units
                    cmb_SystemDataPoints.RENVEVIAListSetSelectedItem(DataGraphSet.DataPointPerCurve, True)
                    If IsNumeric(DataGraphSet.XUnits) Then
                        cmb_SystemXUnits.RENVEVIAListSetSelectedItem(CInt(DataGraphSet.XUnits), True)
                    Else
                        cmb_SystemXUnits.RENVEVIAListSetSelectedItem(DataGraphSet.XUnits, True)
                    End If
                    If IsNumeric(DataGraphSet.YUnits) Then
                        cmb_SystemYUnits.RENVEVIAListSetSelectedItem(CInt(DataGraphSet.YUnits), True)
                    Else
                        cmb_SystemYUnits.RENVEVIAListSetSelectedItem(DataGraphSet.YUnits, True)
                    End If

                ' Transient pipe data: chosen pipe stations, scenarios, time range, Y1/Y2
                ' parameters, units and the parameter tree.
                Case formusageEnum.formusageTransientWHPipeData

                    tab_Specs.SelectedTabPage = tab_TransientPipe

                    ' Layout of the destination list stays suspended while it is rebound and
                    ' refilled, and is resumed once all saved sections have been added.
                    lst_TransientPipeSections.SuspendLayout()
                    lst_TransientPipeSections.BindStart()
                    lst_TransientPipeSections.BindEnd()

                    'Sections
                    ConvertPipeList()

                    ' The scenario list for this usage type is always emptied. It is refilled only
                    ' when more than one scenario was saved, so a single saved scenario is treated
                    ' as "current only".
                    ScenarioIDXsSelected(FormUsageType).Clear()
                    If DataGraphSet.Scenarios.Count > 1 Then

                        For Each scenarioIdx As Integer In DataGraphSet.Scenarios
                            ScenarioIDXsSelected(FormUsageType).Add(scenarioIdx)
                        Next

                        ' For example, saved Scenarios {4, 7} add two indexes and the label reads
                        ' "2 Scenarios".
                        lbl_TransientPipeScenarios.Text = CStr(ScenarioIDXsSelected(FormUsageType).Count) & " Scenarios"
                    Else
                        lbl_TransientPipeScenarios.Text = "Current Only"
                    End If

                    ' Each entry has the layout two-character object type, six-digit ID, then
                    ' optional extra text. For example, "XY000042ab" gives ObjType "XY", ID 42 and
                    ' Extra "ab".
                    For Each item As String In DataGraphSet.List1
                        Try
                            ' An entry shorter than eight characters, or one whose six ID
                            ' characters are not numeric, throws here. The inner Catch then skips
                            ' just that entry.
                            Dim ID As Integer = CInt(item.Substring(2, 6))
                            Dim ObjType As String = item.Substring(0, 2)
                            Dim Extra As String = ""
                            If item.Length > 8 Then
                                Extra = item.Substring(8)
                            End If

                            ' The saved ID is mapped through PipeIndexFromTag and formatted back
                            ' to six digits. A result of 5 becomes "000005", giving the search tag
                            ' "XY000005ab".
                            Dim Identifier As String = Format(PipeIndexFromTag(ID), "000000")
                            Dim NodeFind As TreeNode = FindTreeNodebyTag(TVW_TransientPipeSelect, ObjType & Identifier & Extra, False)
                            If NodeFind Is Nothing Then
                                ' A saved section with no matching tree node is skipped, so only
                                ' sections that still exist in the model are listed.
                                Continue For
                            Else
                                AddNode(NodeFind, lst_TransientPipeSections)
                            End If
                        Catch ex As Exception

                        End Try
                    Next

                    ' The first section is selected whenever at least one was restored, which
                    ' gives the list a current item.
                    If lst_TransientPipeSections.Items.Count > 0 Then lst_TransientPipeSections.SelectedIndex = 0

                    lst_TransientPipeSections.ResumeLayout()

                    'Determine Times
                    If DataGraphSet.FlowRateAuto = True Then
                        ' The time range follows the same pattern as the flow range: FlowRateAuto
                        ' picks the option, and FlowRateStart and FlowRateEnd hold the start and
                        ' stop times.
                        opt_TransientPipeStartStoptimeAllTimes.Checked = True
                    Else
                        opt_TransientPipeStartStoptimeUserSpecified.Checked = True
                    End If
                    txt_TransientPipeStartTime.Text = DataGraphSet.FlowRateStart
                    txt_TransientPipeStoptime.Text = DataGraphSet.FlowRateEnd


                    Try
                        ' Parameters(0) is the Y1 parameter. If Parameters is empty, this throws,
                        ' the inner Catch skips the whole Y1/Y2 block, and both combos keep their
                        ' previous values.
                        cmb_TransientPipeParameters.RENVEVIAListSetSelectedItem(DataGraphSet.Parameters(0), True)
                        If DataGraphSet.Parameters.Count > 1 Then
                            ' A saved second parameter of -1 collapses the Y1 label. Any other
                            ' value expands it.
                            If DataGraphSet.Parameters(1) = -1 Then
                                lbl_TransientPipeParameterY1.RENVEVIACollapse = True
                            Else
                                lbl_TransientPipeParameterY1.RENVEVIACollapse = False
                            End If
                            cmb_TransientPipeParametersY2.RENVEVIAListSetSelectedItem(DataGraphSet.Parameters(1), True)
                        Else
                            ' With only one saved parameter, Y2 is set to -1 and the Y1 label
                            ' collapsed, the same as an explicit -1.
                            cmb_TransientPipeParametersY2.RENVEVIAListSetSelectedItem(-1, True)
                            lbl_TransientPipeParameterY1.RENVEVIACollapse = True
                        End If
                    Catch ex As Exception

                    End Try

                    If IsNumeric(DataGraphSet.XUnits) Then
                        cmb_TransientPipeXUnits.RENVEVIAListSetSelectedItem(CInt(DataGraphSet.XUnits), True)
                    Else
                        cmb_TransientPipeXUnits.RENVEVIAListSetSelectedItem(DataGraphSet.XUnits, True)
                    End If
                    If IsNumeric(DataGraphSet.YUnits) Then
                        cmb_TransientPipeYUnits.RENVEVIAListSetSelectedItem(CInt(DataGraphSet.YUnits), True)
                    Else
                        cmb_TransientPipeYUnits.RENVEVIAListSetSelectedItem(DataGraphSet.YUnits, True)
                    End If
                    ' The Y2 units are kept in List2(0). With no saved entry, the Y2 unit combo is
                    ' set to 0.
                    If DataGraphSet.List2.Count > 0 Then
                        cmb_TransientPipeYUnitsY2.RENVEVIAListSetSelectedItem(DataGraphSet.List2(0), True)
                    Else
                        cmb_TransientPipeYUnitsY2.RENVEVIAListSetSelectedItem(0, True)
                    End If

                    'Show Design Alerts
                    CHK_TransientPipeDesignAlerts.Checked = DataGraphSet.ShowDesignAlerts
                    ' A saved set with no Multiparams gets one built from the controls just
                    ' restored. This must follow the parameter, unit and design-alert assignments
                    ' above, because it reads their current values.
                    If DataGraphSet.Multiparams.Count = 0 Then
                        Dim NewMP As New GraphMultiParms
                        NewMP.Y1 = cmb_TransientPipeParameters.RENVEVIAListSelectedValue
                        NewMP.Y1Show = True
                        NewMP.Y1Units = cmb_TransientPipeYUnits.RENVEVIAListSelectedNameText
                        NewMP.Y1UnitsDisplay = cmb_TransientPipeYUnits.RENVEVIAListSelectedNameDisplayText
                        NewMP.Y1DesignAlerts = CHK_TransientPipeDesignAlerts.Checked
                        DataGraphSet.Multiparams.Add(NewMP)
                    End If
                    ' The tree always receives a non-empty Multiparams list, either as saved or
                    ' with the single default entry.
                    tvw_TransientPipeParameters.SetGraphs(DataGraphSet.Multiparams)

                ' Transient junction data: junctions are added by driving the same selection list
                ' and Add button the user would use.
                Case formusageEnum.formusageTransientWHJctData

                    lst_TransientJunctionsSelect.SuspendLayout()
                    lst_TransientJunctions.SuspendLayout()

                    ' Same scenario rule as the pipe branch: saved indexes are copied only when
                    ' there is more than one.
                    ScenarioIDXsSelected(FormUsageType).Clear()
                    If DataGraphSet.Scenarios.Count > 1 Then
                        For Each scenarioIdx As Integer In DataGraphSet.Scenarios
                            ScenarioIDXsSelected(FormUsageType).Add(scenarioIdx)
                        Next

                        lbl_TransientJunctionsScenario.Text = CStr(ScenarioIDXsSelected(FormUsageType).Count) & " Scenarios"
                    Else
                        lbl_TransientJunctionsScenario.Text = "Current Only"
                    End If

                    tab_Specs.SelectedTabPage = tab_TransientJct

                    lst_TransientJunctions.BindStart()
                    lst_TransientJunctions.BindEnd()
                    ' Tag is reset to an empty string once the destination list is rebound and
                    ' before junctions are added.
                    lst_TransientJunctions.Tag = ""

                    'Selected Tank Junctions
                    For Each item As String In DataGraphSet.List1
                        ' Each saved junction is selected in the source list, and then the Add
                        ' button handler is run, so additions go through the same code as a user
                        ' click. A non-numeric entry throws out to the outer Catch and ends the
                        ' load.
                        lst_TransientJunctionsSelect.SelectedIndex = lst_TransientJunctionsSelect.RENVEVIAListGetIndex(CInt(item))

                        BTN_AddJunction_Click(Nothing, Nothing)
                    Next
                    ' After the additions, the source list is returned to its first item whenever
                    ' it has any.
                    If lst_TransientJunctionsSelect.Items.Count > 0 Then lst_TransientJunctionsSelect.SelectedIndex = 0


                    lst_TransientJunctionsSelect.ResumeLayout()
                    lst_TransientJunctions.ResumeLayout()

                    'Determine Times
                    If DataGraphSet.FlowRateAuto = True Then
                        opt_TransientJunctionsTimeAllTimes.Checked = True
                    Else
                        opt_TransientJunctionsTimeUserSpecified.Checked = True
                    End If
                    txt_TransientJunctionsStartTime.Text = DataGraphSet.FlowRateStart
                    txt_TransientJunctionsStoptime.Text = DataGraphSet.FlowRateEnd

                    Try
                        cmb_TransientJunctionsParameter.RENVEVIAListSetSelectedItem(DataGraphSet.Parameters(0), True)
                        If DataGraphSet.Parameters.Count > 1 Then
                            If DataGraphSet.Parameters(1) = -1 Then
                                lbl_TransientJunctionsParameterY1.RENVEVIACollapse = True
                            Else
                                lbl_TransientJunctionsParameterY1.RENVEVIACollapse = False
                            End If
                            cmb_TransientJunctionsParameterY2.RENVEVIAListSetSelectedItem(DataGraphSet.Parameters(1), True)
                        Else
                            ' Unlike the pipe branch, a missing second parameter selects index 0
                            ' of the Y2 combo instead of the -1 item.
                            cmb_TransientJunctionsParameterY2.SelectedIndex = 0
                            lbl_TransientJunctionsParameterY1.RENVEVIACollapse = True
                        End If
                    Catch ex As Exception

                    End Try

                    If IsNumeric(DataGraphSet.XUnits) Then
                        cmb_TransientJunctionsXUnits.RENVEVIAListSetSelectedItem(CInt(DataGraphSet.XUnits), True)
                    Else
                        cmb_TransientJunctionsXUnits.RENVEVIAListSetSelectedItem(DataGraphSet.XUnits, True)
                    End If
                    If IsNumeric(DataGraphSet.YUnits) Then
                        cmb_TransientJunctionsYUnits.RENVEVIAListSetSelectedItem(CInt(DataGraphSet.YUnits), True)
                    Else
                        cmb_TransientJunctionsYUnits.RENVEVIAListSetSelectedItem(DataGraphSet.YUnits, True)
                    End If
                    Try
                        ' The Try keeps a non-numeric saved Y2 unit from ending the load. With no
                        ' List2 entry, the Y2 units keep their current selection.
                        If DataGraphSet.List2.Count > 0 Then cmb_TransientJunctionsY2Units.RENVEVIAListSetSelectedItem(CInt(DataGraphSet.List2(0)), True)
                    Catch ex As Exception

                    End Try

                    'Show Design Alerts
                    chk_TransientJunctionsDesignAlerts.Checked = DataGraphSet.ShowDesignAlerts
                    ' Or makes the default entry replace the saved Multiparams both when none were
                    ' saved and when no junction was added. For example, two saved entries with an
                    ' empty junction list are cleared and become one new entry.
                    If DataGraphSet.Multiparams.Count = 0 Or lst_TransientJunctions.Items.Count = 0 Then
                        Dim NewMP As New GraphMultiParms
                        NewMP.Y1 = cmb_TransientJunctionsParameter.RENVEVIAListSelectedValue
                        NewMP.Y1Show = True
                        NewMP.Y1Units = cmb_TransientJunctionsYUnits.RENVEVIAListSelectedNameText
                        NewMP.Y1UnitsDisplay = cmb_TransientJunctionsYUnits.RENVEVIAListSelectedNameDisplayText
                        NewMP.Y1DesignAlerts = chk_TransientJunctionsDesignAlerts.Checked
                        DataGraphSet.Multiparams.Clear()
                        DataGraphSet.Multiparams.Add(NewMP)
                    End If
                    tvw_TransientJunctionParameters.SetGraphs(DataGraphSet.Multiparams)

                ' Profile: a path of pipes, station rows in the profile grid, animation, max/min
                ' and Y1/Y2 parameters.
                Case formusageEnum.formusageGraphProfile

                    tab_Specs.SelectedTabPage = tab_Profile

                    'SETUP GRID SO YOU CAN ADD COLUMNS
                    SetupProfileGrid()

                    ' Max/min, animation and steady-state options are restored from the saved set
                    ' only for the two transient analyses. Otherwise fixed defaults are used.
                    If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Or FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then

                        cmb_ProfileMaxMin.SelectedIndex = DataGraphSet.ShowMaxMin
                        Select Case DataGraphSet.ShowAnimationUsing
                            Case GlobalDeclarations.animateEnum.animateNone
                                opt_ProfileAnimateNone.Checked = True
                            Case GlobalDeclarations.animateEnum.animateOutput
                                ' Output animation is restored only when some or all stations are
                                ' in the output. Otherwise it falls back to solver animation.
                                If AllStationsInOutput Or SomeStationsInOutput Then
                                    Opt_ProfileAnimateOutput.Checked = True
                                Else
                                    Opt_ProfileAnimateSolver.Checked = True
                                End If
                            Case GlobalDeclarations.animateEnum.animateSolver
                                Opt_ProfileAnimateSolver.Checked = True
                            Case Else
                                opt_ProfileAnimateNone.Checked = True
                        End Select
                        ' The steady-state box keeps its saved value only under TransientWH. Under
                        ' TransientXTS it stays unchecked.
                        chk_ProfileSteadyState.Checked = False
                        If FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientWH Then
                            chk_ProfileSteadyState.Checked = DataGraphSet.ShowSteadyState
                        End If

                    Else
                        chk_ProfileSteadyState.Checked = True
                        cmb_ProfileMaxMin.SelectedIndex = 0 'None
                        opt_ProfileAnimateNone.Checked = True

                    End If

                    'Path Type
                    cmb_ProfilePathType.SelectedIndex = DataGraphSet.PathType

                    ' For a converted set, each List1 entry is an index into PipeObj and is
                    ' replaced in place by that pipe's Number. For example, "3" becomes
                    ' PipeObj(3).Number as text. Finally resets Converted, so the replacement
                    ' happens once.
                    If DataGraphSet.Converted Then
                        'Pipes
                        For i As Integer = 0 To DataGraphSet.List1.Count - 1
                            'Convert pipe Serial Number to New Pipe Number
                            DataGraphSet.List1(i) = CStr(PipeObj(CInt(DataGraphSet.List1(i))).Number)
                        Next
                    End If

                    'Selected Pipes
                    'Deselect all Pipes.
                    For i As Integer = 0 To chklst_ProfilePipes.Items.Count - 1
                        ' The pipes are cleared so that only pipes named in List1 end up checked.
                        chklst_ProfilePipes.SetItemChecked(i, False)
                    Next

                    'Scenarios
                    ScenarioIDXsSelected(FormUsageType).Clear()
                    If DataGraphSet.Scenarios.Count > 1 Then

                        For Each scenarioIdx As Integer In DataGraphSet.Scenarios
                            ScenarioIDXsSelected(FormUsageType).Add(scenarioIdx)
                        Next

                        lbl_ProfileScenario.Text = CStr(ScenarioIDXsSelected(FormUsageType).Count) & " Scenarios"
                    Else
                        lbl_ProfileScenario.Text = "Current Only"
                    End If

                    ' s1 records whether any saved pipe was missing from the list or not numeric.
                    Dim s1 As Boolean = False
                    For Each item As String In DataGraphSet.List1
                        Try
                            Dim idx As Integer = chklst_ProfilePipes.RENVEVIAListGetIndex(CInt(item))
                            If idx = -1 Then
                                s1 = True
                            Else
                                chklst_ProfilePipes.SetItemChecked(idx, True)
                            End If
                        Catch ex As Exception
                            s1 = True
                        End Try
                    Next

                    ' When output animation is on and some saved pipe could not be checked, the
                    ' option switches to solver animation and the pipe checks are applied again,
                    ' this time without tracking misses.
                    If Opt_ProfileAnimateOutput.Checked And s1 = True Then
                        Opt_ProfileAnimateSolver.Checked = True

                        'Deselect all Pipes.
                        For i As Integer = 0 To chklst_ProfilePipes.Items.Count - 1
                            chklst_ProfilePipes.SetItemChecked(i, False)
                        Next

                        For Each item As String In DataGraphSet.List1
                            Try
                                chklst_ProfilePipes.SetItemChecked(chklst_ProfilePipes.RENVEVIAListGetIndex(CInt(item)), True)
                            Catch ex As Exception

                            End Try
                        Next

                    End If

                    'Selected Profile Stations.
                    For i As Integer = 1 To GRD_ProfilePipes.Rows - 1
                        Try
                            GRD_ProfilePipes.Cell(CellPropertySettings.flexcpChecked, i, 0) = CheckEnum.Unchecked
                        Catch ex As Exception

                        End Try
                    Next

                    ' A List2 entry is either a station name or "name<TAB>col2<TAB>col3". For
                    ' example, "P5\t10\t20" checks the row whose column 1 reads "p5", then writes
                    ' "10" to column 2 and "20" to column 3.
                    For Each item As String In DataGraphSet.List2

                        If item.Contains(vbTab) Then
                            Dim tlist() As String = item.Split(vbTab)
                            ' Matching ignores case and surrounding spaces, and there is no Exit
                            ' For, so every row with that name is checked. This scan begins at row
                            ' 0.
                            For j As Integer = 0 To GRD_ProfilePipes.Rows - 1
                                If GRD_ProfilePipes.TextMatrix(j, 1).ToUpper.Trim = tlist(0).ToUpper.Trim Then
                                    'Set this to on
                                    GRD_ProfilePipes.Cell(CellPropertySettings.flexcpChecked, j, 0) = CheckEnum.Checked
                                    ' The extra columns are written only when the entry supplies
                                    ' them, so a "name<TAB>value" entry leaves column 3 untouched.
                                    If tlist.Length > 1 Then
                                        GRD_ProfilePipes.Cell(CellPropertySettings.flexcpText, j, 2) = tlist(1)
                                    End If
                                    If tlist.Length > 2 Then
                                        GRD_ProfilePipes.Cell(CellPropertySettings.flexcpText, j, 3) = tlist(2)
                                    End If

                                End If
                            Next
                        Else
                            For j As Integer = 0 To GRD_ProfilePipes.Rows - 1
                                If GRD_ProfilePipes.TextMatrix(j, 1).ToUpper.Trim = item.ToUpper.Trim Then
                                    'Set this to on
                                    GRD_ProfilePipes.Cell(CellPropertySettings.flexcpChecked, j, 0) = CheckEnum.Checked
                                End If
                            Next

                        End If

                    Next

                    'Parameters
                    Try
                        cmb_ProfileParameters.RENVEVIAListSetSelectedItem(DataGraphSet.Parameters(0), True)
                        If DataGraphSet.Parameters.Count > 1 Then
                            cmb_ProfileParametersY2.RENVEVIAListSetSelectedItem(DataGraphSet.Parameters(1), True)
                        Else
                            cmb_ProfileParametersY2.RENVEVIAListSetSelectedItem(-1, True)
                            ' With only one saved parameter, Y2 is set to -1 and the parameter
                            ' label collapsed.
                            lbl_ProfileParameter.RENVEVIACollapse = True
                        End If
                    Catch ex As Exception

                    End Try
                    chk_ProfileDesignAlerts.Checked = DataGraphSet.ShowDesignAlerts

                    If IsNumeric(DataGraphSet.XUnits) Then
                        cmb_ProfileXUnits.RENVEVIAListSetSelectedItem(CInt(DataGraphSet.XUnits), True)
                    Else
                        cmb_ProfileXUnits.RENVEVIAListSetSelectedItem(DataGraphSet.XUnits, True)
                    End If
                    If IsNumeric(DataGraphSet.YUnits) Then
                        cmb_ProfileYUnits.RENVEVIAListSetSelectedItem(CInt(DataGraphSet.YUnits), True)
                    Else
                        cmb_ProfileYUnits.RENVEVIAListSetSelectedItem(DataGraphSet.YUnits, True)
                    End If

                    ' For this graph type, FlowType holds the animation time unit. A value of 0
                    ' means using the transient control's own TimeUnits, and any other value is
                    ' used directly as the combo index.
                    If DataGraphSet.FlowType = 0 Then
                        cmb_ProfileAnimationTimeUnits.RENVEVIAListSetSelectedItem(ComponentData.TransientControl.TimeUnits, True)
                    Else
                        cmb_ProfileAnimationTimeUnits.SelectedIndex = DataGraphSet.FlowType
                    End If

                    ' The default entry copies the current profile controls, including the
                    ' steady-state and max/min choices set above.
                    If DataGraphSet.Multiparams.Count = 0 Then
                        Dim NewMP As New GraphMultiParms
                        NewMP.Y1 = cmb_ProfileParameters.RENVEVIAListSelectedValue
                        NewMP.Y1Show = True
                        NewMP.Y1Units = cmb_ProfileYUnits.RENVEVIAListSelectedNameText
                        NewMP.Y1UnitsDisplay = cmb_ProfileYUnits.RENVEVIAListSelectedNameDisplayText
                        NewMP.Y1DesignAlerts = chk_ProfileDesignAlerts.Checked
                        NewMP.Y1SteadyState = chk_ProfileSteadyState.Checked
                        ' Max/min index mapping: 0 none, 1 both, 2 maximum only, 3 minimum only.
                        ' Any other index leaves the GraphMultiParms defaults. The Y2 block below
                        ' applies the same mapping.
                        Select Case cmb_ProfileMaxMin.SelectedIndex
                            Case 0
                                NewMP.Y1Maximum = False
                                NewMP.Y1Minimum = False
                            Case 1
                                NewMP.Y1Maximum = True
                                NewMP.Y1Minimum = True
                            Case 2
                                NewMP.Y1Maximum = True
                                NewMP.Y1Minimum = False
                            Case 3
                                NewMP.Y1Maximum = False
                                NewMP.Y1Minimum = True
                        End Select
                        NewMP.Y2 = cmb_ProfileParametersY2.RENVEVIAListSelectedValue
                        NewMP.Y2Show = True
                        NewMP.Y2Units = cmb_ProfileY2Units.RENVEVIAListSelectedNameText
                        NewMP.Y2UnitsDisplay = cmb_ProfileY2Units.RENVEVIAListSelectedNameDisplayText
                        NewMP.Y2DesignAlerts = chk_ProfileDesignAlerts.Checked
                        NewMP.Y2SteadyState = chk_ProfileSteadyState.Checked
                        Select Case cmb_ProfileMaxMin.SelectedIndex
                            Case 0
                                NewMP.Y2Maximum = False
                                NewMP.Y2Minimum = False
                            Case 1
                                NewMP.Y2Maximum = True
                                NewMP.Y2Minimum = True
                            Case 2
                                NewMP.Y2Maximum = True
                                NewMP.Y2Minimum = False
                            Case 3
                                NewMP.Y2Maximum = False
                                NewMP.Y2Minimum = True
                        End Select
                        DataGraphSet.Multiparams.Add(NewMP)
                    End If
                    tvw_ProfileParameters.SetGraphs(DataGraphSet.Multiparams)

                ' Gradeline: the path of pipes, station rows, several parameters at once, max/min,
                ' animation and units.
                Case formusageEnum.formusageGraphGradeline

                    tab_Specs.SelectedTabPage = tab_Gradeline

                    'SETUP GRID SO YOU CAN ADD COLUMNS
                    SetupGradelineGrid(False)

                    'Path Type
                    cmb_GradelinePathType.SelectedIndex = DataGraphSet.PathType

                    'Deselect all Pipes.
                    For i As Integer = 0 To chklst_GradelinePipes.Items.Count - 1
                        ' Here the pipes are cleared before any conversion of saved serial
                        ' numbers, while the profile branch does it afterwards. The outcome is the
                        ' same.
                        chklst_GradelinePipes.SetItemChecked(i, False)
                    Next

                    'Pipes
                    If DataGraphSet.Converted Then
                        For i As Integer = 0 To DataGraphSet.List1.Count - 1
                            'Convert pipe Serial Number to New Pipe Number
                            DataGraphSet.List1(i) = CStr(PipeObj(CInt(DataGraphSet.List1(i))).Number)
                        Next
                    End If

                    For Each item As String In DataGraphSet.List1
                        Try
                            ' An unknown or non-numeric pipe makes the statement throw, and only
                            ' that entry is skipped.
                            chklst_GradelinePipes.SetItemChecked(chklst_GradelinePipes.RENVEVIAListGetIndex(CInt(item)), True)
                        Catch ex As Exception

                        End Try
                    Next

                    'Selected Profile Stations.
                    For i As Integer = 1 To GRD_GradelinePipes.Rows - 1
                        ' Clearing skips the header row, and unlike the profile grid, no per-row
                        ' Try is used.
                        GRD_GradelinePipes.Cell(CellPropertySettings.flexcpChecked, i, 0) = CheckEnum.Unchecked
                    Next
                    For Each item As String In DataGraphSet.List2
                        ' Station entries here are plain names with no tab-separated column
                        ' values. Every row from 1 on whose column 1 matches is checked.
                        For j As Integer = 1 To GRD_GradelinePipes.Rows - 1
                            If GRD_GradelinePipes.TextMatrix(j, 1).ToUpper.Trim = item.ToUpper.Trim Then
                                'Set this to on
                                GRD_GradelinePipes.Cell(CellPropertySettings.flexcpChecked, j, 0) = CheckEnum.Checked
                            End If
                        Next
                    Next

                    'Deselect all Parameters.
                    For i As Integer = 0 To chklst_GradelineParameters.Items.Count - 1
                        chklst_GradelineParameters.SetItemChecked(i, False)
                    Next
                    'Parameters
                    For Each item As String In DataGraphSet.Parameters
                        Try
                            chklst_GradelineParameters.SetItemChecked(chklst_GradelineParameters.RENVEVIAListGetIndex(CInt(item)), True)
                        Catch ex As Exception

                        End Try
                    Next
                    If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Or FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                        ' Saved ShowMaxMin uses the same codes as the profile combo: 1 both, 2
                        ' maximum, 3 minimum, anything else none.
                        Select Case DataGraphSet.ShowMaxMin
                            Case 1 'Max and Min
                                chk_GradelineMax.Checked = True : chk_GradelineMin.Checked = True
                            Case 2 'Max
                                chk_GradelineMax.Checked = True : chk_GradelineMin.Checked = False
                            Case 3 'Min
                                chk_GradelineMax.Checked = False : chk_GradelineMin.Checked = True
                            Case Else 'None
                                chk_GradelineMax.Checked = False : chk_GradelineMin.Checked = False
                        End Select
                        ' There is no Case Else here, so an unknown saved animation value leaves
                        ' the option buttons as they were. The profile branch falls back to none
                        ' instead.
                        Select Case DataGraphSet.ShowAnimationUsing
                            Case GlobalDeclarations.animateEnum.animateNone
                                OPT_GradelineAnimateNone.Checked = True
                            Case GlobalDeclarations.animateEnum.animateOutput
                                OPT_GradelineAnimateOutput.Checked = True
                            Case GlobalDeclarations.animateEnum.animateSolver
                                OPT_GradelineAnimateSolver.Checked = True
                        End Select
                        chk_GradelineSteadyState.Checked = False
                        If FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientWH Then
                            chk_GradelineSteadyState.Checked = DataGraphSet.ShowSteadyState
                        End If
                    Else
                        ' Outside transient analysis, the gradeline always shows steady state,
                        ' with max/min and animation off.
                        chk_GradelineSteadyState.Checked = True
                        chk_GradelineMax.Checked = False
                        chk_GradelineMin.Checked = False
                        OPT_GradelineAnimateNone.Checked = True
                    End If
                    chk_GradelineDesignAlerts.Checked = DataGraphSet.ShowDesignAlerts

                    If IsNumeric(DataGraphSet.XUnits) Then
                        cmb_GradelineXUnits.RENVEVIAListSetSelectedItem(CInt(DataGraphSet.XUnits), True)
                    Else
                        cmb_GradelineXUnits.RENVEVIAListSetSelectedItem(DataGraphSet.XUnits, True)
                    End If
                    If IsNumeric(DataGraphSet.YUnits) Then
                        cmb_GradelineYUnits.RENVEVIAListSetSelectedItem(CInt(DataGraphSet.YUnits), True)
                    Else
                        cmb_GradelineYUnits.RENVEVIAListSetSelectedItem(DataGraphSet.YUnits, True)
                    End If
                    ' Same rule as the profile branch: FlowType 0 takes the transient control's
                    ' TimeUnits, and other values are used as the combo index.
                    If DataGraphSet.FlowType = 0 Then
                        cmb_GradelineAnimationTimeUnits.RENVEVIAListSetSelectedItem(ComponentData.TransientControl.TimeUnits, True)
                    Else
                        cmb_GradelineAnimationTimeUnits.SelectedIndex = DataGraphSet.FlowType
                    End If

                ' Solutions: a filtered set of pipes or junctions, with checked parameters and
                ' units.
                Case formusageEnum.formusageGraphSolutions

                    tab_Specs.SelectedTabPage = tab_Solutions

                    'Solutions Components Filter.
                    cmb_SolutionsComponentsFilter.SelectedIndex = DataGraphSet.ComponentsFilter
                    ' In a converted set, filter 0 means List1 holds pipe serial numbers, which
                    ' are mapped through PipeObj. Any other filter maps them through JctObj to
                    ' junction numbers.
                    If DataGraphSet.Converted Then
                        If DataGraphSet.ComponentsFilter = 0 Then
                            For i As Integer = 0 To DataGraphSet.List1.Count - 1
                                'Convert pipe Serial Number to New Pipe Number
                                DataGraphSet.List1(i) = CStr(PipeObj(CInt(DataGraphSet.List1(i))).Number)
                            Next
                        Else
                            For i As Integer = 0 To DataGraphSet.List1.Count - 1
                                'Convert junction Serial Number to New Junction Number
                                DataGraphSet.List1(i) = CStr(JctObj(CInt(DataGraphSet.List1(i))).Number)
                            Next
                        End If
                    End If

                    'Deselect all Solutions Components.
                    For i As Integer = 0 To chklst_SolutionsComponents.Items.Count - 1
                        ' All components are cleared first, so only the saved List1 components end
                        ' up checked.
                        chklst_SolutionsComponents.SetItemChecked(i, False)
                    Next
                    For Each item As String In DataGraphSet.List1
                        Try
                            chklst_SolutionsComponents.SetItemChecked(chklst_SolutionsComponents.RENVEVIAListGetIndex(CInt(item)), True)
                        Catch ex As Exception

                        End Try
                    Next

                    'Solutions Parameters Filter.
                    cmb_SolutionsParameter.SelectedIndex = DataGraphSet.ParameterFilter

                    'Deselect all Solutions Parameters.
                    For i As Integer = 0 To chklst_SolutionsParameters.Items.Count - 1
                        chklst_SolutionsParameters.SetItemChecked(i, False)
                    Next
                    ' Each saved parameter is both checked and made the selected item, so the last
                    ' valid one in Parameters ends up selected.
                    For Each item As String In DataGraphSet.Parameters
                        Try
                            chklst_SolutionsParameters.SetItemChecked(chklst_SolutionsParameters.RENVEVIAListGetIndex(CInt(item)), True)
                            chklst_SolutionsParameters.SelectedIndex = chklst_SolutionsParameters.RENVEVIAListGetIndex(CInt(item))
                        Catch ex As Exception

                        End Try
                    Next

                    If IsNumeric(DataGraphSet.XUnits) Then
                        cmb_SolutionsXUnits.RENVEVIAListSetSelectedItem(CInt(DataGraphSet.XUnits), True)
                    Else
                        cmb_SolutionsXUnits.RENVEVIAListSetSelectedItem(DataGraphSet.XUnits, True)
                    End If
                    If IsNumeric(DataGraphSet.YUnits) Then
                        cmb_SolutionsYUnits.RENVEVIAListSetSelectedItem(CInt(DataGraphSet.YUnits), True)
                    Else
                        cmb_SolutionsYUnits.RENVEVIAListSetSelectedItem(DataGraphSet.YUnits, True)
                    End If

                ' XTS data: object type, objects, time range, parameter filter, Y parameter, units
                ' and scenarios.
                Case formusageEnum.formusageTransientXTSData

                    tab_Specs.SelectedTabPage = tab_XTS

                    'Path Type
                    cmb_XTSTypes.RENVEVIAListSetSelectedItem(DataGraphSet.PathType, True)
                    ' The types handler runs before the objects are checked, so the checks apply
                    ' to the object list as that handler leaves it.
                    cmb_XTSTypes_SelectedIndexChanged(Nothing, Nothing)

                    'Objects
                    'Deselect all Objects.
                    For i As Integer = 0 To chklst_XTSObjects.Items.Count - 1
                        chklst_XTSObjects.SetItemChecked(i, False)
                    Next

                    For Each item As String In DataGraphSet.List1
                        ' There is no inner Try here. A saved object that is not numeric ends the
                        ' load through the outer Catch.
                        chklst_XTSObjects.SetItemChecked(chklst_XTSObjects.RENVEVIAListGetIndex(CInt(item)), True)
                    Next

                    'Determine Times
                    If DataGraphSet.FlowRateAuto = True Then
                        opt_XTSTimeRange_AllTimes.Checked = True
                    Else
                        opt_XTSTimeRange_UserSpecified.Checked = True
                    End If
                    txt_XTSTimeRangeStart.Text = DataGraphSet.FlowRateStart
                    txt_XTSTimeRangeStop.Text = DataGraphSet.FlowRateEnd

                    cmb_XTSParameterFilter.SelectedIndex = DataGraphSet.ParameterFilter
                    ' The filter handler is called before the Y parameter is chosen, so the
                    ' selection is made after any change the handler makes to the parameter list.
                    cmb_XTSParameterFilter_SelectedIndexChanged(Nothing, Nothing)

                    'Select the first parameter.
                    For Each item As String In DataGraphSet.Parameters
                        cmb_XTSParameterY.RENVEVIAListSetSelectedItem(CInt(item), True)
                        ' Only the first saved parameter is used. An empty Parameters list leaves
                        ' the Y combo unchanged.
                        Exit For
                    Next

                    If IsNumeric(DataGraphSet.XUnits) Then
                        cmb_XTSXUnits.RENVEVIAListSetSelectedItem(CInt(DataGraphSet.XUnits), True)
                    Else
                        cmb_XTSXUnits.RENVEVIAListSetSelectedItem(DataGraphSet.XUnits, True)
                    End If
                    If IsNumeric(DataGraphSet.YUnits) Then
                        cmb_XTSYUnits.RENVEVIAListSetSelectedItem(CInt(DataGraphSet.YUnits), True)
                    Else
                        cmb_XTSYUnits.RENVEVIAListSetSelectedItem(DataGraphSet.YUnits, True)
                    End If

                    ScenarioIDXsSelected(FormUsageType).Clear()
                    If DataGraphSet.Scenarios.Count > 1 Then
                        For Each scenarioIdx As Integer In DataGraphSet.Scenarios
                            ScenarioIDXsSelected(FormUsageType).Add(scenarioIdx)
                        Next

                        lbl_XTSScenario.Text = CStr(ScenarioIDXsSelected(FormUsageType).Count) & " Scenarios"
                    Else
                        lbl_XTSScenario.Text = "Current Only"
                    End If

                    ' The default XTS entry sets only the Y1 parameter, visibility and units. No
                    ' design-alert flag is copied, because this tab has none.
                    If DataGraphSet.Multiparams.Count = 0 Then
                        Dim NewMP As New GraphMultiParms
                        NewMP.Y1 = cmb_XTSParameterY.RENVEVIAListSelectedValue
                        NewMP.Y1Show = True
                        NewMP.Y1Units = cmb_XTSYUnits.RENVEVIAListSelectedNameText
                        NewMP.Y1UnitsDisplay = cmb_XTSYUnits.RENVEVIAListSelectedNameDisplayText
                        DataGraphSet.Multiparams.Add(NewMP)
                    End If
                    tvw_XTSParameters.SetGraphs(DataGraphSet.Multiparams)

                ' Slurry system curve: data points, curve options, flow and pressure parameters,
                ' units and range.
                Case formusageEnum.formusageGraphSlurrySystemCurve

                    tab_Specs.SelectedTabPage = tab_SlurrySystem

                    cmb_SlurryDataPoints.Text = DataGraphSet.DataPointPerCurve
                    ' This tab stores its water-curve and pump-curve choices in the
                    ' ShowIndividualPumpCurves and ShowEfficiencyCurve fields.
                    chk_SlurryShowWaterCurve.Checked = DataGraphSet.ShowIndividualPumpCurves
                    chk_SlurryShowPumpCurve.Checked = DataGraphSet.ShowEfficiencyCurve
                    'Units
                    For Each item As String In DataGraphSet.List1
                        ' Only the first List1 entry is used, as the flow parameter. An ID that is
                        ' not found gives index -1, which leaves the combo with no selection.
                        cmb_SlurryFlowParameter.SelectedIndex = cmb_SlurryFlowParameter.RENVEVIAListGetIndex(CInt(item))
                        Exit For
                    Next
                    ' Only the first Parameters entry is used, as the pressure parameter.
                    For Each item As String In DataGraphSet.Parameters
                        cmb_SlurryPressureParameter.SelectedIndex = cmb_SlurryPressureParameter.RENVEVIAListGetIndex(CInt(item))
                        Exit For
                    Next

                    If IsNumeric(DataGraphSet.XUnits) Then
                        cmb_SlurryXUnits.RENVEVIAListSetSelectedItem(CInt(DataGraphSet.XUnits), True)
                    Else
                        cmb_SlurryXUnits.RENVEVIAListSetSelectedItem(DataGraphSet.XUnits, True)
                    End If
                    If IsNumeric(DataGraphSet.YUnits) Then
                        cmb_SlurryYUnits.RENVEVIAListSetSelectedItem(CInt(DataGraphSet.YUnits), True)
                    Else
                        cmb_SlurryYUnits.RENVEVIAListSetSelectedItem(DataGraphSet.YUnits, True)
                    End If

                    txt_SlurryStart.Text = DataGraphSet.FlowRateStart
                    txt_SlurryEnd.Text = DataGraphSet.FlowRateEnd

                ' Transient forces: grid rows, force components, time range and Y/Y2 units.
                Case formusageEnum.formusageTransientWHForceData

                    tab_Specs.SelectedTabPage = tab_Forces

                    ' The None button handler is run first to uncheck every grid pair, so only
                    ' saved rows end up checked.
                    BTN_SelectGridPair_None_Click(Nothing, Nothing)


                    ScenarioIDXsSelected(FormUsageType).Clear()
                    If DataGraphSet.Scenarios.Count > 1 Then
                        For Each scenarioIdx As Integer In DataGraphSet.Scenarios
                            ScenarioIDXsSelected(FormUsageType).Add(scenarioIdx)
                        Next

                        lbl_ForcesScenario.Text = CStr(ScenarioIDXsSelected(FormUsageType).Count) & " Scenarios"
                    Else
                        lbl_ForcesScenario.Text = "Current Only"
                    End If


                    '(X,Y1) ----- Results at Junctions and Pipes
                    For Each item As String In DataGraphSet.List1
                        'Start at Row 1 (Col Headers are Row 0)
                        For i As Integer = 1 To GRD_ForcesGraphData.Rows - 1
                            'If this is the right row, select it.
                            If GRD_ForcesGraphData.RowData(i).ToString() = item Or GRD_ForcesGraphData.Cell(CellPropertySettings.flexcpText, i, 1).ToString() = item Then
                                GRD_ForcesGraphData.SetCellCheck(i, 0, CheckEnum.Checked)
                                Exit For
                            End If
                        Next
                    Next

                    ' Runs after the grid checks are final, so the force check list is built from
                    ' the restored rows.
                    SetForceCheckList()

                    If DataGraphSet.FlowRateAuto = True Then
                        opt_StartStoptimeForce_AllTimes.Checked = True
                    Else
                        opt_StartStoptimeForce_UserSpecified.Checked = True
                    End If
                    txt_StartTimeForce.Text = DataGraphSet.FlowRateStart
                    txt_Stoptimeforce.Text = DataGraphSet.FlowRateEnd
                    ' The forces tab stores its momentum and friction component flags in the
                    ' ShowDesignAlerts and ShowSteadyState fields.
                    chk_ForcesComponentsMomentum.Checked = DataGraphSet.ShowDesignAlerts ' momentum
                    chk_ForcesComponentsFriction.Checked = DataGraphSet.ShowSteadyState

                    If IsNumeric(DataGraphSet.XUnits) Then
                        cmb_XUnits_Forces.RENVEVIAListSetSelectedItem(CInt(DataGraphSet.XUnits), True)
                    Else
                        cmb_XUnits_Forces.RENVEVIAListSetSelectedItem(DataGraphSet.XUnits, True)
                    End If
                    If IsNumeric(DataGraphSet.YUnits) Then
                        cmb_YUnits_Forces.RENVEVIAListSetSelectedItem(CInt(DataGraphSet.YUnits), True)
                    Else
                        cmb_YUnits_Forces.RENVEVIAListSetSelectedItem(DataGraphSet.YUnits, True)
                    End If

                    Try
                        ' Y2 units are first set to -1 and then replaced by List2(0) when it
                        ' exists. A non-numeric entry is swallowed, leaving the -1 choice.
                        cmb_YUnits_ForcesY2.RENVEVIAListSetSelectedItem(-1, True)
                        If DataGraphSet.List2.Count > 0 Then cmb_YUnits_ForcesY2.RENVEVIAListSetSelectedItem(CInt(DataGraphSet.List2(0)), True)
                    Catch ex As Exception

                    End Try

                ' Pipe station selection for the tab_PFA page. Entries are in the same
                ' type-ID-extra layout as in the transient pipe branch.
                Case formusageEnum.formusagePFA

                    tab_Specs.SelectedTabPage = tab_PFA

                    lst_PFAPipeStationSelected.SuspendLayout()
                    lst_PFAPipeStationSelected.BindStart()
                    lst_PFAPipeStationSelected.BindEnd()


                    'Sections
                    ConvertPipeList()
                    For Each item As String In DataGraphSet.List1
                        Try
                            ' As in the transient pipe branch, short or non-numeric entries throw
                            ' and are skipped, and the ID goes through PipeIndexFromTag before the
                            ' node search.
                            Dim ID As Integer = CInt(item.Substring(2, 6))
                            Dim ObjType As String = item.Substring(0, 2)
                            Dim Extra As String = ""
                            If item.Length > 8 Then
                                Extra = item.Substring(8)
                            End If

                            Dim Identifier As String = Format(PipeIndexFromTag(ID), "000000")
                            Dim NodeFind As TreeNode = FindTreeNodebyTag(tvw_PFAPipeStationSelect, ObjType & Identifier & Extra, False)
                            If NodeFind Is Nothing Then
                                Continue For
                            Else
                                AddNode(NodeFind, lst_PFAPipeStationSelected)
                            End If
                        Catch ex As Exception

                        End Try
                    Next

                    If lst_PFAPipeStationSelected.Items.Count > 0 Then lst_PFAPipeStationSelected.SelectedIndex = 0

                    lst_PFAPipeStationSelected.ResumeLayout()

                    ' This tab takes the saved units only by name: XUnits goes to the pressure
                    ' units and YUnits to the flow units.
                    cmb_PFAPressureUnits.RENVEVIAListSetSelectedItem(DataGraphSet.XUnits, True)
                    cmb_PFAFlowUnits.RENVEVIAListSetSelectedItem(DataGraphSet.YUnits, True)

                ' Force frequency shares tab_PFA. It switches the selection type to index 1 and
                ' runs its handler before setting the units and the grid rows.
                Case formusageEnum.formusageForceFrequencyData

                    tab_Specs.SelectedTabPage = tab_PFA

                    cmb_PFASelectType.SelectedIndex = 1
                    cmb_PFASelectType_SelectedValueChanged(Nothing, Nothing)
                    cmb_PFAPressureUnits.RENVEVIAListSetSelectedItem(DataGraphSet.XUnits, True)
                    ' The flow units are fixed to the "None" item, not taken from the saved set.
                    cmb_PFAFlowUnits.RENVEVIAListSetSelectedItem("None", True)

                    BTN_SelectGridPair_None_Click(Nothing, Nothing)

                    ' Rows are matched against RowData or column-1 text, as in the forces branch,
                    ' with one check per saved item.
                    For Each item As String In DataGraphSet.List1
                        For i As Integer = 1 To GRD_ForcesGraphData.Rows - 1
                            If GRD_ForcesGraphData.RowData(i).ToString() = item Or GRD_ForcesGraphData.Cell(CellPropertySettings.flexcpText, i, 1).ToString() = item Then
                                GRD_ForcesGraphData.SetCellCheck(i, 0, CheckEnum.Checked)
                                Exit For
                            End If
                        Next
                    Next

                    SetForceCheckList()

            End Select
        Catch ex As Exception

        Finally
            ' Cleared in every case, so a later load of the same set does not convert the already
            ' converted List1 numbers a second time.
            DataGraphSet.Converted = False
            ' The flag drops before validation and layout run, so they see the form in its normal
            ' state, not in loading mode.
            LoadingParams = False
            ValidateMe()

            ResizeMe()
            ' Repaints the first control of the selected tab and then the tab page itself, which
            ' shows the restored values. This line expects the selected page to contain at least
            ' one control.
            tab_Specs.SelectedTabPage.Controls(0).Invalidate()
            tab_Specs.SelectedTabPage.Invalidate()
        End Try

    End Sub

End Class
