' Collects the graph settings chosen on this form into the shared DataGraphSet object and returns
' the string produced by its GetProperties call. GraphParamsSave first empties the list
' collections and copies the selected scenario indexes. It then branches on FormUsageType, so only
' the controls of the active graph kind are read. Each branch reuses the same generic DataGraphSet
' fields (List1 to List3, Parameters, FlowRateStart and others) with a meaning specific to that
' graph kind, so any loader must read them per GraphType. Option Compare Text makes the string
' Select Case matches below case-insensitive, so "inlet" matches "Inlet".
Option Compare Text

Imports C1.C1Excel
Imports C1.Win.C1FlexGrid
Imports DevExpress.DXperience.Demos
Imports DevExpress.Office.Utils
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraNavBar
Imports EGIS.ShapeFileLib
Imports Northwoods.Go
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Imports System.Net.Mime.MediaTypeNames
Imports System.Runtime.InteropServices

Partial Friend Class GraphData_Form
    Inherits System.Windows.Forms.Form

    Public Function GraphParamsSave() As String
        ' Any runtime error, such as reading a property of an unselected combo item or converting
        ' bad text, skips just the failing statement and execution carries on. The returned string
        ' therefore reflects whatever was set before and after the failure, and no error ever
        ' reaches the caller.
        On Error Resume Next

        ' Only the collections are emptied here; scalar fields such as FlowRateStart, PathType or
        ' ShowAnimationUsing are not reset, so a branch that does not assign one keeps the value
        ' from an earlier call.
        DataGraphSet.List1.Clear()
        DataGraphSet.List2.Clear()
        DataGraphSet.List3.Clear()
        DataGraphSet.Parameters.Clear()
        DataGraphSet.Multiparams.Clear()
        DataGraphSet.Scenarios.Clear()

        ' Scenario indexes are stored only when more than one is selected for the current usage
        ' type; a single selection, or no entry in the dictionary, leaves Scenarios empty.
        If ScenarioIDXsSelected.ContainsKey(FormUsageType) Then
            If ScenarioIDXsSelected(FormUsageType).Count <= 1 Then
                DataGraphSet.Scenarios.Clear()
            Else
                For Each index As Integer In ScenarioIDXsSelected(FormUsageType)
                    DataGraphSet.Scenarios.Add(index)
                Next
            End If
        End If


        ' Only the case matching the current usage type runs; an unlisted FormUsageType fills
        ' nothing but the scenario, analysis type and autorun values.
        Select Case FormUsageType
            Case formusageEnum.formusageGraphGradeline
                DataGraphSet.GraphType = formusageEnum.formusageGraphGradeline
                DataGraphSet.PathType = cmb_GradelinePathType.SelectedIndex
                For Each item As AFTListItem In chklst_GradelinePipes.CheckedItems
                    DataGraphSet.List1.Add(item.Value)
                Next
                ' Row 0 is skipped; each later row whose column 0 is checked contributes its
                ' column 1 text to List2.
                For intloop = 1 To GRD_GradelinePipes.Rows - 1
                    If GRD_GradelinePipes.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, intloop, 0) = CheckEnum.Checked Then
                        DataGraphSet.List2.Add(GRD_GradelinePipes.TextMatrix(intloop, 1))
                    End If
                Next
                For Each item As AFTListItem In chklst_GradelineParameters.CheckedItems
                    DataGraphSet.Parameters.Add(item.Value)
                Next
                ' ShowMaxMin is coded as 1 for both boxes, 2 for max only, 3 for min only, 0 for
                ' neither; with only Min checked, the first two tests fail and 3 is stored.
                If chk_GradelineMax.Checked = True And chk_GradelineMin.Checked = True Then
                    DataGraphSet.ShowMaxMin = 1
                ElseIf chk_GradelineMax.Checked = True Then
                    DataGraphSet.ShowMaxMin = 2
                ElseIf chk_GradelineMin.Checked = True Then
                    DataGraphSet.ShowMaxMin = 3
                Else
                    DataGraphSet.ShowMaxMin = 0
                End If
                ' Coded as 0 none, 1 output, 2 solver. If none of the three options is checked,
                ' ShowAnimationUsing is not assigned and keeps its previous value.
                If OPT_GradelineAnimateNone.Checked = True Then
                    DataGraphSet.ShowAnimationUsing = 0
                ElseIf OPT_GradelineAnimateOutput.Checked = True Then
                    DataGraphSet.ShowAnimationUsing = 1
                ElseIf OPT_GradelineAnimateSolver.Checked = True Then
                    DataGraphSet.ShowAnimationUsing = 2
                End If
                DataGraphSet.ShowSteadyState = chk_GradelineSteadyState.Checked
                DataGraphSet.ShowDesignAlerts = chk_GradelineDesignAlerts.Checked
                DataGraphSet.XUnits = cmb_GradelineXUnits.RENVEVIAListSelectedNameText
                DataGraphSet.YUnits = cmb_GradelineYUnits.RENVEVIAListSelectedNameText
                ' In this branch FlowType carries the selected animation time units index rather
                ' than a flow type.
                DataGraphSet.FlowType = cmb_GradelineAnimationTimeUnits.SelectedIndex

            Case formusageEnum.formusageGraphProfile
                DataGraphSet.GraphType = formusageEnum.formusageGraphProfile
                DataGraphSet.PathType = cmb_ProfilePathType.SelectedIndex
                For Each item As AFTListItem In chklst_ProfilePipes.CheckedItems
                    DataGraphSet.List1.Add(item.Value)
                Next
                For intloop = 1 To GRD_ProfilePipes.Rows - 1
                    If GRD_ProfilePipes.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, intloop, 0) = CheckEnum.Checked Then
                        ' Columns 1 to 3 of each checked row are joined with tabs, so a row
                        ' holding A, B and C is stored as "A" & vbTab & "B" & vbTab & "C".
                        Dim strValues As String() = {GRD_ProfilePipes.TextMatrix(intloop, 1), GRD_ProfilePipes.TextMatrix(intloop, 2), GRD_ProfilePipes.TextMatrix(intloop, 3)}
                        DataGraphSet.List2.Add(strValues(0) & vbTab & strValues(1) & vbTab & strValues(2))
                    End If
                Next
                ' Parameters holds exactly two entries for profiles, in order: the primary Y
                ' parameter, then the Y2 parameter.
                DataGraphSet.Parameters.Add(cmb_ProfileParameters.RENVEVIAListSelectedValue())
                DataGraphSet.Parameters.Add(cmb_ProfileParametersY2.RENVEVIAListSelectedValue())
                ' Unlike the gradeline branch, ShowMaxMin here is the combo's selected index taken
                ' directly, not a code built from checkboxes.
                DataGraphSet.ShowMaxMin = cmb_ProfileMaxMin.SelectedIndex
                If opt_ProfileAnimateNone.Checked = True Then
                    DataGraphSet.ShowAnimationUsing = 0
                ElseIf Opt_ProfileAnimateOutput.Checked = True Then
                    DataGraphSet.ShowAnimationUsing = 1
                ElseIf Opt_ProfileAnimateSolver.Checked = True Then
                    DataGraphSet.ShowAnimationUsing = 2
                End If
                DataGraphSet.ShowSteadyState = chk_ProfileSteadyState.Checked
                DataGraphSet.ShowDesignAlerts = chk_ProfileDesignAlerts.Checked

                DataGraphSet.XUnits = cmb_ProfileXUnits.RENVEVIAListSelectedNameText
                DataGraphSet.YUnits = cmb_ProfileYUnits.RENVEVIAListSelectedNameText
                ' List3 holds the single Y2 units value for profile graphs.
                DataGraphSet.List3.Add(cmb_ProfileY2Units.RENVEVIAListSelectedValue)
                ' Every graph returned by the parameter tree is appended to Multiparams in the
                ' order the tree returns them.
                For Each item In tvw_ProfileParameters.GetGraphs(True)
                    DataGraphSet.Multiparams.Add(item)
                Next
                DataGraphSet.FlowType = cmb_ProfileAnimationTimeUnits.SelectedIndex

            Case formusageEnum.formusageGraphSlurrySystemCurve
                DataGraphSet.GraphType = formusageEnum.formusageGraphSlurrySystemCurve
                ' The raw text of the start and end boxes is assigned without any numeric check.
                DataGraphSet.FlowRateStart = Me.txt_SlurryStart.Text
                DataGraphSet.FlowRateEnd = Me.txt_SlurryEnd.Text
                DataGraphSet.DataPointPerCurve = Me.cmb_SlurryDataPoints.Text
                ' The water curve checkbox is saved in ShowIndividualPumpCurves and the pump curve
                ' checkbox in ShowEfficiencyCurve, so the loading side must map them back the same
                ' way.
                DataGraphSet.ShowIndividualPumpCurves = Me.chk_SlurryShowWaterCurve.Checked
                DataGraphSet.ShowEfficiencyCurve = Me.chk_SlurryShowPumpCurve.Checked
                ' If no item is selected, reading value fails, the statement is skipped under On
                ' Error Resume Next, and List1 stays empty.
                DataGraphSet.List1.Add(cmb_SlurryFlowParameter.SelectedItem.value)
                DataGraphSet.Parameters.Add(cmb_SlurryPressureParameter.SelectedItem.value)
                DataGraphSet.XUnits = cmb_SlurryXUnits.RENVEVIAListSelectedNameText
                DataGraphSet.YUnits = cmb_SlurryYUnits.RENVEVIAListSelectedNameText


            Case formusageEnum.formusageGraphSolutions
                DataGraphSet.GraphType = formusageEnum.formusageGraphSolutions
                DataGraphSet.ComponentsFilter = cmb_SolutionsComponentsFilter.SelectedIndex
                For Each item As AFTListItem In chklst_SolutionsComponents.CheckedItems
                    DataGraphSet.List1.Add(item.Value)
                Next
                DataGraphSet.ParameterFilter = cmb_SolutionsParameter.SelectedIndex
                For Each item As AFTListItem In chklst_SolutionsParameters.CheckedItems
                    DataGraphSet.Parameters.Add(item.Value)
                Next
                DataGraphSet.XUnits = cmb_SolutionsXUnits.RENVEVIAListSelectedNameText
                DataGraphSet.YUnits = cmb_SolutionsYUnits.RENVEVIAListSelectedNameText
            Case formusageEnum.formusageGraphSystemCurve
                DataGraphSet.GraphType = formusageEnum.formusageGraphSystemCurve
                ' FlowType, PressureType and SearchMethod are stored as combo indexes, so
                ' reordering the combo items changes the meaning of saved values.
                DataGraphSet.FlowType = cmb_SystemFlowType.SelectedIndex
                DataGraphSet.PressureType = cmb_SystemPressureType.SelectedIndex
                DataGraphSet.SearchMethod = cmb_SystemSearchMethod.SelectedIndex
                DataGraphSet.FlowRateStart = txt_SystemFlowStart.Text
                DataGraphSet.FlowRateEnd = txt_SystemFlowEnd.Text
                DataGraphSet.List1.Add(cmb_SystemJunctions.SelectedItem.value)
                DataGraphSet.AllowValveStateChanges = chk_SystemValveStateChanges.Checked
                ' Here DataPointPerCurve is the combo's selected index, whereas the slurry and
                ' pump-versus-system branches store the combo's text.
                DataGraphSet.DataPointPerCurve = cmb_SystemDataPoints.SelectedIndex
                DataGraphSet.XUnits = cmb_SystemXUnits.RENVEVIAListSelectedNameText
                DataGraphSet.YUnits = cmb_SystemYUnits.RENVEVIAListSelectedNameText

            Case formusageEnum.formusagePumpSystemCurve
                DataGraphSet.GraphType = formusageEnum.formusagePumpSystemCurve
                DataGraphSet.CurveType = cmb_PvSCurveType.SelectedIndex
                DataGraphSet.FlowType = cmb_PVSFlowType.SelectedIndex
                DataGraphSet.PressureType = cmb_PvSPressureType.SelectedIndex
                ' Both option paths copy the start and end text; only FlowRateAuto tells the two
                ' apart.
                If opt_PvSFlowRangeAutomatic.Checked Then
                    DataGraphSet.FlowRateAuto = True
                    DataGraphSet.FlowRateStart = txt_PvSFlowStart.Text
                    DataGraphSet.FlowRateEnd = txt_PvSFlowEnd.Text
                Else
                    DataGraphSet.FlowRateAuto = False
                    DataGraphSet.FlowRateStart = txt_PvSFlowStart.Text
                    DataGraphSet.FlowRateEnd = txt_PvSFlowEnd.Text
                End If
                ' Single pumps come from the selected items of a list, while multiple pumps and
                ' control valves come from checked items. Each pump entry is its value, a caret
                ' and its GroupSelected value, for example "J5^G2" for item value J5 with group
                ' G2.
                For Each item As AFTListItem In Me.lst_PvSSinglePumps.SelectedItems
                    Dim strGroupSelected As String = PumpData(Me.GetPumpDataIndexFromJctTag(item.Value)).GroupSelected
                    DataGraphSet.List1.Add(item.Value & "^" & strGroupSelected)
                Next
                For Each item As AFTListItem In Me.chklst_PvSMultiplePumps.CheckedItems
                    Dim strGroupSelected As String = PumpData(Me.GetPumpDataIndexFromJctTag(item.Value)).GroupSelected
                    DataGraphSet.List2.Add(item.Value & "^" & strGroupSelected)
                Next
                For Each item As AFTListItem In Me.chklst_PvSControlValves.CheckedItems
                    DataGraphSet.List3.Add(item.Value)
                Next
                DataGraphSet.AllowValveStateChanges = chk_PvSValveStateChanges.Checked
                DataGraphSet.GenerationMethod = cmb_PvSGenerationMethod.SelectedIndex
                DataGraphSet.ShowIndividualPumpCurves = chk_PvSShowIndividualPumpCurves.Checked
                DataGraphSet.ShowAllCompositeCombinations = chk_PvSShowCompositePumpCurves.Checked
                DataGraphSet.ShowEfficiencyCurve = chk_PvSShowCompositeEfficiencyCurve.Checked
                DataGraphSet.DataPointPerCurve = Me.cmb_PvSDataPoints.Text
                DataGraphSet.XUnits = cmb_PvSXUnits.RENVEVIAListSelectedNameText
                DataGraphSet.YUnits = cmb_PvSYUnits.RENVEVIAListSelectedNameText
                ' MultiPumps is not cleared at the top of the method, so it is emptied here before
                ' the tree's pumps are copied in.
                DataGraphset.MultiPumps.Clear
                For Each pump As GraphMultiPump In tvw_PVSMultiPump.GetPumps(GraphDataMultiPump_Form.GetPumpsEnum.All, False)
                    DataGraphset.MultiPumps.Add(pump)
                Next
                ' PORAOR is a two-bit code: POR adds 1 and AOR adds 2. POR alone gives 1, AOR
                ' alone gives 2, both give 3 and neither gives 0.
                If chk_PVSPOR.Checked Then
                    If chk_PVSAOR.Checked Then
                        DataGraphSet.PORAOR = 3
                    Else
                        DataGraphSet.PORAOR = 1
                    End If
                Else
                    If chk_PVSAOR.Checked Then
                        DataGraphSet.PORAOR = 2
                    Else
                        DataGraphSet.PORAOR = 0
                    End If

                End If


            Case formusageEnum.formusageTransientWHForceData
                DataGraphSet.GraphType = formusageEnum.formusageTransientWHForceData
                For Each item As AFTListItem In chklst_Forces.CheckedItems
                    DataGraphSet.List1.Add(item.Value)
                Next

                ' FlowRateAuto records the all-times option here; the start and stop times below
                ' are stored either way.
                If opt_StartStoptimeForce_AllTimes.Checked = True Then
                    DataGraphSet.FlowRateAuto = True
                Else
                    DataGraphSet.FlowRateAuto = False
                End If

                ' Non-numeric text, including an empty box, is saved as 0 instead of the text.
                If IsNumeric(txt_StartTimeForce.Text) = True Then
                    DataGraphSet.FlowRateStart = txt_StartTimeForce.Text
                Else
                    DataGraphSet.FlowRateStart = 0
                End If
                If IsNumeric(txt_Stoptimeforce.Text) = True Then
                    DataGraphSet.FlowRateEnd = txt_Stoptimeforce.Text
                Else
                    DataGraphSet.FlowRateEnd = 0
                End If
                ' The momentum and friction component checkboxes are stored in the reused
                ' ShowDesignAlerts and ShowSteadyState fields respectively.
                DataGraphSet.ShowDesignAlerts = chk_ForcesComponentsMomentum.Checked
                DataGraphSet.ShowSteadyState = chk_ForcesComponentsFriction.Checked
                DataGraphSet.XUnits = cmb_XUnits_Forces.RENVEVIAListSelectedNameText
                DataGraphSet.YUnits = cmb_YUnits_Forces.RENVEVIAListSelectedNameText
                ' List2 holds the Y2 units value for force graphs.
                DataGraphSet.List2.Add(cmb_YUnits_ForcesY2.RENVEVIAListSelectedValue)

            Case formusageEnum.formusageTransientWHJctData
                DataGraphSet.GraphType = formusageEnum.formusageTransientWHJctData
                ' Every junction in the list is saved, not only checked or selected ones.
                For Each item As AFTListItem In lst_TransientJunctions.Items
                    DataGraphSet.List1.Add(item.Value)
                Next
                If opt_TransientJunctionsTimeAllTimes.Checked = True Then
                    DataGraphSet.FlowRateAuto = True
                    ' Val reads only the leading number and gives 0 when there is none, so "12.5
                    ' s" becomes 12.5 and "abc" becomes 0.
                    DataGraphSet.FlowRateStart = Val(txt_TransientJunctionsStartTime.Text)
                    DataGraphSet.FlowRateEnd = Val(txt_TransientJunctionsStoptime.Text)
                Else
                    DataGraphSet.FlowRateAuto = False
                    DataGraphSet.FlowRateStart = Val(txt_TransientJunctionsStartTime.Text)
                    DataGraphSet.FlowRateEnd = Val(txt_TransientJunctionsStoptime.Text)
                End If
                DataGraphSet.Parameters.Add(cmb_TransientJunctionsParameter.RENVEVIAListSelectedValue)
                DataGraphSet.Parameters.Add(cmb_TransientJunctionsParameterY2.RENVEVIAListSelectedValue)
                DataGraphSet.ShowDesignAlerts = chk_TransientJunctionsDesignAlerts.Checked
                DataGraphSet.XUnits = cmb_TransientJunctionsXUnits.RENVEVIAListSelectedNameText
                DataGraphSet.YUnits = cmb_TransientJunctionsYUnits.RENVEVIAListSelectedNameText
                DataGraphSet.List2.Add(cmb_TransientJunctionsY2Units.RENVEVIAListSelectedValue)
                For Each item In tvw_TransientJunctionParameters.GetGraphs(True)
                    DataGraphSet.Multiparams.Add(item)
                Next

            Case formusageEnum.formusageTransientWHPipeData
                DataGraphSet.GraphType = formusageEnum.formusageTransientWHPipeData
                ' Each item name is expected as a pipe label and a station separated by a tab;
                ' names that do not split into exactly two parts are skipped.
                For Each item As AFTListItem In lst_TransientPipeSections.Items
                    Dim vstrValues As String() = item.Name.Split(vbTab)
                    Dim strPipeBranch As String = ""
                    If vstrValues.Length = 2 Then
                        Select Case vstrValues(1)
                            Case "Inlet"
                                ' The letter P is removed from the label and the number is padded
                                ' to six digits. Label "P12" with station "Inlet" becomes
                                ' "pi000012", with "Outlet" it becomes "pe000012", and with
                                ' station "3" it becomes "po000012s3".
                                strPipeBranch = "pi" & Format(CType(vstrValues(0).Trim.Replace("P", ""), Integer), "000000")
                            Case "Outlet"
                                strPipeBranch = "pe" & Format(CType(vstrValues(0).Trim.Replace("P", ""), Integer), "000000")
                            Case Else
                                strPipeBranch = "po" & Format(CType(vstrValues(0).Trim.Replace("P", ""), Integer), "000000") & "s" & vstrValues(1).Trim
                        End Select
                        DataGraphSet.List1.Add(strPipeBranch)
                    End If
                Next
                If opt_TransientPipeStartStoptimeAllTimes.Checked = True Then
                    DataGraphSet.FlowRateAuto = True
                    DataGraphSet.FlowRateStart = Val(txt_TransientPipeStartTime.Text)
                    DataGraphSet.FlowRateEnd = Val(txt_TransientPipeStoptime.Text)
                Else
                    DataGraphSet.FlowRateAuto = False
                    DataGraphSet.FlowRateStart = Val(txt_TransientPipeStartTime.Text)
                    DataGraphSet.FlowRateEnd = Val(txt_TransientPipeStoptime.Text)
                End If
                DataGraphSet.Parameters.Add(cmb_TransientPipeParameters.RENVEVIAListSelectedValue)
                DataGraphSet.Parameters.Add(cmb_TransientPipeParametersY2.RENVEVIAListSelectedValue)

                DataGraphSet.ShowDesignAlerts = CHK_TransientPipeDesignAlerts.Checked
                DataGraphSet.XUnits = cmb_TransientPipeXUnits.RENVEVIAListSelectedNameText
                DataGraphSet.YUnits = cmb_TransientPipeYUnits.RENVEVIAListSelectedNameText
                DataGraphSet.List2.Add(cmb_TransientPipeYUnitsY2.RENVEVIAListSelectedValue)
                For Each item In tvw_TransientPipeParameters.GetGraphs(True)
                    DataGraphSet.Multiparams.Add(item)
                Next

            Case formusageEnum.formusageTransientXTSData
                DataGraphSet.GraphType = formusageEnum.formusageTransientXTSData
                ' PathType takes the selected value of the XTS type list here rather than a combo
                ' index.
                DataGraphSet.PathType = cmb_XTSTypes.RENVEVIAListSelectedValue
                For Each item As AFTListItem In chklst_XTSObjects.CheckedItems
                    DataGraphSet.List1.Add(item.Value)
                Next
                ' The all-times path converts the times with Val, while the other path assigns the
                ' box text directly.
                If opt_XTSTimeRange_AllTimes.Checked = True Then
                    DataGraphSet.FlowRateAuto = True
                    DataGraphSet.FlowRateStart = Val(txt_XTSTimeRangeStart.Text)
                    DataGraphSet.FlowRateEnd = Val(txt_XTSTimeRangeStop.Text)
                Else
                    DataGraphSet.FlowRateAuto = False
                    DataGraphSet.FlowRateStart = txt_XTSTimeRangeStart.Text
                    DataGraphSet.FlowRateEnd = txt_XTSTimeRangeStop.Text
                End If
                ' ParameterFilter is the filter combo's index, and Parameters holds the single
                ' selected Y parameter.
                DataGraphSet.ParameterFilter = cmb_XTSParameterFilter.SelectedIndex
                DataGraphSet.Parameters.Add(cmb_XTSParameterY.RENVEVIAListSelectedValue)
                DataGraphSet.XUnits = cmb_XTSXUnits.RENVEVIAListSelectedNameText
                DataGraphSet.YUnits = cmb_XTSYUnits.RENVEVIAListSelectedNameText
                For Each item In tvw_XTSParameters.GetGraphs(True)
                    DataGraphSet.Multiparams.Add(item)
                Next

            Case formusageEnum.formusagePFA
                DataGraphSet.GraphType = formusageEnum.formusagePFA
                ' Pipe stations are encoded into List1 with the same pi, pe and po scheme as the
                ' transient pipe branch.
                For Each item As AFTListItem In lst_PFAPipeStationSelected.Items
                    Dim vstrValues As String() = item.Name.Split(vbTab)
                    Dim strPipeBranch As String = ""
                    If vstrValues.Length = 2 Then
                        Select Case vstrValues(1)
                            Case "Inlet"
                                strPipeBranch = "pi" & Format(CType(vstrValues(0).Trim.Replace("P", ""), Integer), "000000")
                            Case "Outlet"
                                strPipeBranch = "pe" & Format(CType(vstrValues(0).Trim.Replace("P", ""), Integer), "000000")
                            Case Else
                                strPipeBranch = "po" & Format(CType(vstrValues(0).Trim.Replace("P", ""), Integer), "000000") & "s" & vstrValues(1).Trim
                        End Select
                        DataGraphSet.List1.Add(strPipeBranch)
                    End If
                Next
                ' For this graph kind XUnits holds the pressure units and YUnits the flow units.
                DataGraphSet.XUnits = cmb_PFAPressureUnits.RENVEVIAListSelectedNameText
                DataGraphSet.YUnits = cmb_PFAFlowUnits.RENVEVIAListSelectedNameText

            Case formusageEnum.formusageForceFrequencyData
                DataGraphSet.GraphType = formusageEnum.formusageForceFrequencyData
                ' This branch reads the same force checklist and component checkboxes as the
                ' transient force branch, but takes its units from the PFA pressure and flow
                ' combos.
                For Each item As AFTListItem In chklst_Forces.CheckedItems
                    DataGraphSet.List1.Add(item.Value)
                Next
                DataGraphSet.ShowDesignAlerts = chk_ForcesComponentsMomentum.Checked
                DataGraphSet.ShowSteadyState = chk_ForcesComponentsFriction.Checked
                DataGraphSet.XUnits = cmb_PFAPressureUnits.RENVEVIAListSelectedNameText
                DataGraphSet.YUnits = cmb_PFAFlowUnits.RENVEVIAListSelectedNameText

        End Select

        ' Set after the branch so that it is recorded for every usage type.
        DataGraphSet.AnalysisType = FORMMDI.AnalysisType

        DataGraphSet.AutoRun = True 'set the autorun flag for any graphs loaded from this form
        ' The string returned is whatever GetProperties produces from the fields set above; this
        ' function does not store it anywhere itself.
        GraphParamsSave = DataGraphSet.GetProperties()

    End Function


End Class
