' Builds the default legend titles for the graph form's current usage mode. It fills the shared
' NumSetTitles array from index 1 upward, leaving slot 0 empty. For some modes it also sets the
' axis titles TempGraphTitle, TempBottomTitle, TempLeftTitle and TempRightTitle. One method
' branches on mFormUsageType and reads the form's combo boxes, check lists and check boxes to
' decide how many titles there are and what they say, passing each fixed phrase through
' LanguageObj.GetLangString. Several modes size the array from FORMGraph.GRA_Data.Series.Count, so
' the chart series must already exist when it runs; where the code touches series directly, title
' k pairs with series k-1. Option Compare Text makes the `=` string comparisons in this file
' ignore case.
Option Compare Text

Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraVerticalGrid.Rows
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes

Partial Class GraphData_Form
    Inherits Form

#Region "Graphing Functions"
    ''' <summary>
    ''' Chooses legend text by usage mode and writes it into NumSetTitles (and NumSetTitlesVisible
    ''' for profiles). Pump-curve titles are delegated to SetPumpTitles once the array is sized.
    ''' Each branch reallocates the array itself, so titles from an earlier call do not carry over.
    ''' </summary>
    Private Sub SetDefaultLegendNew(ByRef ErrorFlag As Boolean)
        Dim i As Integer, j As Integer, tagno As Integer, jctidx As Integer
        Dim tempstr As String
        Dim ArrJctIdxList(1) As Integer
        ' Resetting to a single empty slot means any mode that assigns no titles, or any early
        ' Exit Sub, leaves an array with no titles rather than stale ones.
        ReDim NumSetTitles(0)
        Dim NumJctsChecked As Integer
        Dim OneGroupFlag As Boolean
        Dim tagname As String
        Dim AppTypeName As String = "Pump"
        Dim tempstring As String = ""
        ' The legend word used for pump curves switches from "Pump" to "Compressor/Fan" only when
        ' GetAppNumber returns 6.
        If GetAppNumber(tempstring) = 6 Then AppTypeName = "Compressor/Fan"
        Dim ok() As Boolean
        Select Case mFormUsageType
            Case formusageEnum.formusagePumpSystemCurve
                ' Curve type index 3 has a fixed set of five titles in slots 1 to 5; ReDim(6) also
                ' creates slot 6, which stays Nothing here.
                If cmb_PvSCurveType.SelectedIndex = 3 Then
                    ReDim NumSetTitles(6)
                    NumSetTitles(1) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Bleed Head", "", "", "", "", "", "")
                    NumSetTitles(2) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Discharge Head [Bleed Closed]", "", "", "", "", "", "")
                    NumSetTitles(3) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Discharge Head [Bleed Open]", "", "", "", "", "", "")
                    NumSetTitles(4) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Bleed Operation", "", "", "", "", "", "")
                    NumSetTitles(5) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Discharge Operation", "", "", "", "", "", "")
                Else
                    If PumpCurveExists() Then
                        'One group
                        OneGroupFlag = CheckPumpCurvesIdentical()
                        ' Defaults to one junction; only curve types 1 and 2 count the pumps
                        ' checked in the multiple-pump list.
                        NumJctsChecked = 1
                        If cmb_PvSCurveType.SelectedIndex = 1 Or cmb_PvSCurveType.SelectedIndex = 2 Then
                            NumJctsChecked = chklst_PvSMultiplePumps.CheckedItems.Count
                            If NumJctsChecked > 1 Then
                                ' Holds junction indices from slot 1, so ReDim to the checked
                                ' count gives one slot per checked pump; j counts only checked
                                ' items, keeping the slots contiguous.
                                ReDim ArrJctIdxList(NumJctsChecked)
                                j = 0
                                With chklst_PvSMultiplePumps
                                    For i = 0 To .Items.Count - 1
                                        If .GetItemChecked(i) = True Then
                                            j = j + 1
                                            ArrJctIdxList(j) = JctIndexFromTag(chklst_PvSMultiplePumps.Items(i).Value)
                                        End If
                                    Next i
                                End With
                            End If
                        End If
                        ' Branch order matters: the first test needs the composite box checked, so
                        ' the next branch with the same call only catches
                        ' individual-without-composite. Every case that matches none of these
                        ' falls to the composite-only Else.
                        If cmb_PvSCurveType.SelectedIndex = 1 And chk_PvSShowIndividualPumpCurves.CheckState = CheckState.Checked And chk_PvSShowCompositePumpCurves.CheckState = CheckState.Checked And OneGroupFlag Then
                            'Show individual and composite curves
                            i = FORMGraph.GRA_Data.Series.Count
                            ReDim NumSetTitles(i)
                            SetPumpTitles(NumJctsChecked, AppTypeName, False)
                        ElseIf cmb_PvSCurveType.SelectedIndex = 1 And chk_PvSShowIndividualPumpCurves.CheckState = CheckState.Checked And OneGroupFlag Then
                            'Show individual curves only
                            i = FORMGraph.GRA_Data.Series.Count
                            ReDim NumSetTitles(i)
                            SetPumpTitles(NumJctsChecked, AppTypeName, False)
                        ElseIf cmb_PvSCurveType.SelectedIndex = 1 And chk_PvSShowIndividualPumpCurves.CheckState = CheckState.Checked And OneGroupFlag = False Then
                            'Show summary of individual curves
                            i = FORMGraph.GRA_Data.Series.Count
                            ReDim NumSetTitles(i)
                            ' Only this branch passes True to SetPumpTitles: index 1, individual
                            ' curves shown, pumps not identical.
                            SetPumpTitles(NumJctsChecked, AppTypeName, True)
                        ElseIf cmb_PvSCurveType.SelectedIndex = 2 And chk_PvSShowIndividualPumpCurves.CheckState = CheckState.Checked And chk_PvSShowCompositePumpCurves.CheckState = CheckState.Checked And OneGroupFlag Then
                            i = FORMGraph.GRA_Data.Series.Count
                            ReDim NumSetTitles(i)
                            SetPumpTitles(NumJctsChecked, AppTypeName, False)
                        ElseIf cmb_PvSCurveType.SelectedIndex = 2 And chk_PvSShowIndividualPumpCurves.CheckState = CheckState.Checked And OneGroupFlag Then
                            'Show individual curves only
                            i = FORMGraph.GRA_Data.Series.Count
                            ReDim NumSetTitles(i)
                            SetPumpTitles(NumJctsChecked, AppTypeName, False)
                        ElseIf cmb_PvSCurveType.SelectedIndex = 2 And chk_PvSShowIndividualPumpCurves.CheckState = CheckState.Checked And OneGroupFlag = False Then
                            'Show summary of individual curves
                            i = FORMGraph.GRA_Data.Series.Count
                            ' Extra NumJctsChecked slots beyond the series count, e.g. 4 series
                            ' and 3 checked pumps give upper bound 7, so SetPumpTitles has room
                            ' for the individual titles alongside the composites.
                            ReDim NumSetTitles(i + NumJctsChecked)
                            SetPumpTitles(NumJctsChecked, AppTypeName, False) 'this will set titles for individual curves with composites
                        Else
                            'Graph composite curve
                            i = FORMGraph.GRA_Data.Series.Count
                            ReDim NumSetTitles(i)
                            SetPumpTitles(NumJctsChecked, AppTypeName, False)
                        End If
                        If chk_PvSShowCompositeEfficiencyCurve.CheckState = CheckState.Checked Then
                            ' Reuses the last slot if SetPumpTitles left it empty, otherwise grows
                            ' the array by one. For example, upper bound 5 with slot 5 filled
                            ' becomes 6, and the efficiency title goes into slot 6.
                            i = NumSetTitles.GetUpperBound(0)
                            If NumSetTitles(i) Is Nothing Then
                                'do nothing
                            Else
                                ReDim Preserve NumSetTitles(NumSetTitles.GetUpperBound(0) + 1)
                                i = i + 1
                            End If
                            ' The single-pump wording applies whenever NumJctsChecked is at most
                            ' 1, including curve type 0, where it stays at its default of 1.
                            If NumJctsChecked <= 1 Then
                                NumSetTitles(i) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Efficiency", "", "", "", "", "", "")
                            Else
                                NumSetTitles(i) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Composite Efficiency", "", "", "", "", "", "")
                            End If
                        End If
                    Else
                        ' With no pump curve, the only entry is the system curve; i is set to 1
                        ' afterwards, matching the single title.
                        i = FORMGraph.GRA_Data.Series.Count
                        ReDim NumSetTitles(1)
                        NumSetTitles(1) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "System Curve", "", "", "", "", "", "")
                        i = 1
                    End If
                End If
            Case formusageEnum.formusageGraphSystemCurve
                ReDim NumSetTitles(1)
                NumSetTitles(1) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "System Curve", "", "", "", "", "", "")
                i = 1
            Case formusageEnum.formusageTransientWHPipeData
                ' Pipe transient data assigns no legend titles here, only clearing these four
                ' flags; NumSetTitles keeps just the empty slot from the reset.
                DirtyBottomTitle = False
                DirtyGraphTitle = False
                DirtyLeftTitle = False
                DirtyYAxis = False
            Case formusageEnum.formusageTransientWHJctData
                ' Sized to the series count, but no title entries are assigned in this branch; it
                ' only builds the axis titles from the selected junction output parameter.
                i = FORMGraph.GRA_Data.Series.Count
                ReDim NumSetTitles(i)
                j = 1
                With cmb_TransientJunctionsParameter
                    tempstr = JctTransGraphOutputParams(cmb_TransientJunctionsParameter.RENVEVIAListSelectedValue).OutputCtrlName
                End With
                TempGraphTitle = tempstr & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "vs.", "", "", "", "", "", "") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time", "", "", "", "", "", "")
                TempBottomTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time", "", "", "", "", "", "")
                ' The X-axis check tests the selected name text, while the Y-axis check below
                ' tests the combo's Text. Either way, the display text is appended in parentheses
                ' only when units exist.
                If UnitsExist(cmb_TransientJunctionsXUnits.RENVEVIAListSelectedNameText) Then
                    TempBottomTitle = TempBottomTitle & " " & AddParen(cmb_TransientJunctionsXUnits.RENVEVIAListSelectedNameDisplayText, False)
                End If
                TempLeftTitle = tempstr
                If UnitsExist(cmb_TransientJunctionsYUnits.Text) Then
                    TempLeftTitle = TempLeftTitle & " " & AddParen(cmb_TransientJunctionsYUnits.RENVEVIAListSelectedNameDisplayText, False)
                End If
            Case formusageEnum.formusageGraphProfile
                ' ProfilePlots is walked from index 1, so a count of 1 means no plots and the
                ' method returns before sizing the array, leaving the empty reset array.
                i = FORMGraph.GraphGrTransObj.ProfilePlots.Count - 1
                If i = 0 Then Exit Sub
                Dim Scalar1 As Integer = 1
                ' A Y2 parameter value above -1 doubles the title count, because each plot is then
                ' listed once per axis.
                If cmb_ProfileParametersY2.RENVEVIAListSelectedValue > -1 Then Scalar1 = 2
                ' Capacity is plots × groups × axes × scenarios, plus one. For example, 3 plots, 2
                ' groups, a Y2 axis and 1 scenario give upper bound 13. NumSetTitlesVisible is
                ' sized identically so both arrays share index2.
                ReDim NumSetTitles(FORMGraph.GraphGrTransObj.NumProfilePlots * FORMGraph.GraphGrTransObj.ProfileGroups.Count * Scalar1 * ScenarioIDXsExisting.Count + 1) '+1 for maxes and mins
                ReDim NumSetTitlesVisible(FORMGraph.GraphGrTransObj.NumProfilePlots * FORMGraph.GraphGrTransObj.ProfileGroups.Count * Scalar1 * ScenarioIDXsExisting.Count + 1)
                Dim NTiY1 As transFilePipeEnum = CType(cmb_ProfileParameters.SelectedItem.value, transFilePipeEnum)
                j = 1
                ' index2 is the running title slot, starting at 1 and advancing once per plot
                ' across the scenario, axis, group and plot loops, in that nesting order.
                Dim index2 As Integer = 1
                For Each ScenarioIdx In ScenarioIDXsExisting
                    For axis = 1 To Scalar1
                        If axis = 1 Then
                            NTiY1 = CType(cmb_ProfileParameters.SelectedItem.value, transFilePipeEnum)
                        Else
                            'Y2
                            NTiY1 = CType(cmb_ProfileParametersY2.SelectedItem.value, transFilePipeEnum)
                        End If
                        tagname = ""
                        ' And binds tighter than Or, so this reads as (water hammer with transient
                        ' data) or XTS; in both cases, steady-state curves get a "Steady-State "
                        ' prefix.
                        If (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH And TransientDataExists _
                   Or FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS) Then
                            'Transient case
                            tagname = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Steady-State", "", "", "", "", "", "") & " "
                        End If
                        Dim tempstring1 As String
                        ' Water hammer transient runs take the unitless header of the axis's pipe
                        ' output parameter; other runs use the selected name text of the Y1 or Y2
                        ' combo.
                        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH And TransientDataExists Then
                            'Determine Y Axis Title
                            tempstring1 = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, PipeTransOutputParams(NTiY1).HeaderNoUnits, "", "", "", "", "", "")
                        Else
                            If axis = 1 Then
                                tempstring1 = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, cmb_ProfileParameters.RENVEVIAListSelectedNameText, "", "", "", "", "", "")
                            Else
                                tempstring1 = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, cmb_ProfileParametersY2.RENVEVIAListSelectedNameText, "", "", "", "", "", "")
                            End If
                        End If
                        For h = 0 To FORMGraph.GraphGrTransObj.ProfileGroups.Count - 1
                            For l = 1 To FORMGraph.GraphGrTransObj.ProfilePlots.Count - 1
                                NumSetTitles(index2) = FORMGraph.GraphGrTransObj.ProfilePlots(l).ToString
                                ' Each title starts visible; the checks below hide max, min,
                                ' design-alert and steady-state curves whose ParameterCurrent flag
                                ' for that axis is off.
                                NumSetTitlesVisible(index2) = True
                                Select Case axis
                                    Case 1
                                        With FORMGraph.GraphGrTransObj
                                            Select Case .ProfilePlots(l)
                                                Case paramValEnum.paramValMax
                                                    If ParameterCurrent.Y1Maximum = False Then NumSetTitlesVisible(index2) = False
                                                Case paramValEnum.paramValMin
                                                    If ParameterCurrent.Y1Minimum = False Then NumSetTitlesVisible(index2) = False
                                                Case paramValEnum.paramValDesignAlertMax
                                                    If ParameterCurrent.Y1DesignAlerts = False Then NumSetTitlesVisible(index2) = False
                                                Case paramValEnum.paramValDesignAlertMin
                                                    If ParameterCurrent.Y1DesignAlerts = False Then NumSetTitlesVisible(index2) = False
                                                Case paramValEnum.paramValSteadyState
                                                    If ParameterCurrent.Y1SteadyState = False Then NumSetTitlesVisible(index2) = False
                                                    ' A steady analysis always shows the steady-state
                                                    ' curve, overriding the flag just tested.
                                                    If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then NumSetTitlesVisible(index2) = True
                                            End Select
                                        End With
                                    Case 2
                                        With FORMGraph.GraphGrTransObj
                                            Select Case .ProfilePlots(l)
                                                Case paramValEnum.paramValMax
                                                    If ParameterCurrent.Y2Maximum = False Then NumSetTitlesVisible(index2) = False
                                                Case paramValEnum.paramValMin
                                                    If ParameterCurrent.Y2Minimum = False Then NumSetTitlesVisible(index2) = False
                                                Case paramValEnum.paramValDesignAlertMax
                                                    If ParameterCurrent.Y2DesignAlerts = False Then NumSetTitlesVisible(index2) = False
                                                Case paramValEnum.paramValDesignAlertMin
                                                    If ParameterCurrent.Y2DesignAlerts = False Then NumSetTitlesVisible(index2) = False
                                                Case paramValEnum.paramValSteadyState
                                                    If ParameterCurrent.Y2SteadyState = False Then NumSetTitlesVisible(index2) = False
                                                    If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then NumSetTitlesVisible(index2) = True
                                            End Select
                                        End With
                                End Select
                                With FORMGraph.GraphGrTransObj
                                    Select Case .ProfilePlots(l)
                                        Case paramValEnum.paramValAnimateOutfile, paramValEnum.paramValAnimateSolver
                                            ' Animation titles end in a tab character, which marks
                                            ' where the group name is inserted below.
                                            NumSetTitles(index2) = tempstring1 & Convert.ToChar(9)
                                        Case paramValEnum.paramValMax
                                            NumSetTitles(index2) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Max", "", "", "", "", "", "") & " " & tempstring1
                                        Case paramValEnum.paramValMin
                                            NumSetTitles(index2) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Min", "", "", "", "", "", "") & " " & tempstring1
                                        Case paramValEnum.paramValSteadyState
                                            ' Elevation never gets the "Steady-State " prefix.
                                            If NTiY1 = transFilePipeEnum.transFilePipeElevation Then
                                                NumSetTitles(index2) = tempstring1
                                            Else
                                                NumSetTitles(index2) = tagname & tempstring1
                                            End If
                                        ' Design-alert titles use the stored description for the
                                        ' current axis instead of the parameter name.
                                        Case paramValEnum.paramValDesignAlertMax
                                            Select Case axis
                                                Case 1
                                                    NumSetTitles(index2) = MaxDesignAlertDescriptionY1
                                                Case 2
                                                    NumSetTitles(index2) = MaxDesignAlertDescriptionY2
                                            End Select
                                        Case paramValEnum.paramValDesignAlertMin
                                            Select Case axis
                                                Case 1
                                                    NumSetTitles(index2) = MinDesignAlertDescriptionY1
                                                Case 2
                                                    NumSetTitles(index2) = MinDesignAlertDescriptionY2
                                            End Select
                                    End Select
                                    ' Only groups numbered above 0 add " - <group name>". If the
                                    ' title holds the tab marker, the name goes before the tab, so
                                    ' "Pressure<tab>" becomes "Pressure - <group><tab>" and the
                                    ' tab stays last.
                                    If FORMGraph.GraphGrTransObj.ProfileGroups(h) > 0 Then
                                        If (NumSetTitles(index2).Contains(Convert.ToChar(9))) Then
                                            NumSetTitles(index2) = NumSetTitles(index2).Replace(Convert.ToChar(9), " - " & .ProfileFlowPaths(.ProfileGroups(h)).GroupName & Convert.ToChar(9))
                                        Else
                                            NumSetTitles(index2) = NumSetTitles(index2) & " - " & .ProfileFlowPaths(.ProfileGroups(h)).GroupName
                                        End If
                                    End If
                                End With
                                ' With more than one scenario, the scenario name is prefixed,
                                ' making identical curves from different scenarios
                                ' distinguishable.
                                If ScenarioIDXsExisting.Count > 1 Then
                                    NumSetTitles(index2) = ScenarioMgr.Scenario(ScenarioIdx).Name & " - " & NumSetTitles(index2)
                                End If
                                index2 += 1
                            Next
                        Next
                    Next
                Next
            Case formusageEnum.formusageGraphSolutions
                ' One title per checked solution parameter, taken from the item's Name, in slots 1
                ' to n in check-list order.
                i = chklst_SolutionsParameters.CheckedItems.Count
                ReDim NumSetTitles(i)
                With chklst_SolutionsParameters
                    j = 0
                    For i = 0 To .CheckedItems.Count - 1
                        j = j + 1
                        NumSetTitles(j) = chklst_SolutionsParameters.CheckedItems(i).Name
                    Next i
                End With
            Case formusageEnum.formusageTransientXTSData
                ' j runs on across all scenarios, so each scenario's titles follow the previous
                ' one's. Within a scenario the order is: Y1 objects, Y1 max alert, Y1 min alert,
                ' then the same for Y2.
                i = FORMGraph.GRA_Data.Series.Count
                ReDim NumSetTitles(i)
                j = 0
                ' The design-alert check box's Tag is read as a Boolean array: element 0 governs
                ' the Y1 alert series, element 1 the Y2 ones.
                ok = chk_XTSDesignAlerts.Tag
                With cmb_XTSParameterY
                    For Each ScenarioIdx In ScenarioIDXsExisting
                        With chklst_XTSObjects
                            For i = 0 To .CheckedItems.Count - 1
                                j = j + 1
                                tagno = ToSTR(.CheckedItems(i).Value)
                                ' With no object type selected, the method leaves at this point,
                                ' keeping only titles already written.
                                If cmb_XTSTypes.SelectedIndex < 0 Then Exit Sub
                                If cmb_XTSTypes.Items(cmb_XTSTypes.SelectedIndex).Value = objtypesEnum.objtypePipeTransient Then
                                    'Pipe
                                    tagno = PipeIndexFromTag(tagno)
                                    With PipeObj(tagno)
                                        tempstr = .NumberAndName(False, 1, True)
                                    End With
                                    NumSetTitles(j) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, cmb_XTSParameterY.RENVEVIAListSelectedNameText(), "", "", "", "", "", "") & " - " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe", "", "", "", "", "", "") & " " & tempstr
                                    If ScenarioIDXsExisting.Count > 1 Then
                                        NumSetTitles(j) = ScenarioMgr.Scenario(ScenarioIdx).Name & " - " & NumSetTitles(j)
                                    End If
                                Else
                                    'Junc
                                    tagno = JctIndexFromTag(tagno)
                                    With JctObj(tagno)
                                        tempstr = .NumberAndName(False, 1, True)
                                    End With
                                    NumSetTitles(j) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, cmb_XTSParameterY.RENVEVIAListSelectedNameText(), "", "", "", "", "", "") & " - " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Junction", "", "", "", "", "", "") & " " & tempstr
                                    If ScenarioIDXsExisting.Count > 1 Then
                                        NumSetTitles(j) = ScenarioMgr.Scenario(ScenarioIdx).Name & " - " & NumSetTitles(j)
                                    End If
                                End If
                            Next i
                        End With
                        ' Alert titles go right after the objects. Since title j pairs with series
                        ' j-1, the same position is used to hide that series.
                        If MaxDesignAlertExistsY1 Then
                            j = j + 1
                            NumSetTitles(j) = MaxDesignAlertDescriptionY1
                            'Make visibility false if a "none" for this axis has been selected
                            If (MaxDesignAlertDescriptionY1 = "" Or ok(0) = False) Then FORMGraph.GRA_Data.Series(j - 1).Visible = False
                        End If
                        If MinDesignAlertExistsY1 Then
                            j = j + 1
                            NumSetTitles(j) = MinDesignAlertDescriptionY1
                            'Make visibility false if a "none" for this axis has been selected
                            If (MinDesignAlertDescriptionY1 = "" Or ok(0) = False) Then FORMGraph.GRA_Data.Series(j - 1).Visible = False
                        End If
                        ' A second block of object titles is written only when a Y2 parameter
                        ' above index 0 is selected, repeating the Y1 pattern with the Y2
                        ' parameter name and alert flags.
                        If cmb_XTSParameterY2.SelectedIndex > 0 Then
                            With cmb_XTSParameterY2
                                With chklst_XTSObjects
                                    For i = 0 To .CheckedItems.Count - 1
                                        j = j + 1
                                        tagno = ToSTR(.CheckedItems(i).Value)
                                        If cmb_XTSTypes.SelectedIndex < 0 Then Exit Sub
                                        If cmb_XTSTypes.Items(cmb_XTSTypes.SelectedIndex).Value = objtypesEnum.objtypePipeTransient Then
                                            'Pipe
                                            tagno = PipeIndexFromTag(tagno)
                                            With PipeObj(tagno)
                                                tempstr = .NumberAndName(False, 1, True)
                                            End With
                                            NumSetTitles(j) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, cmb_XTSParameterY2.RENVEVIAListSelectedNameText(), "", "", "", "", "", "") & " - " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe", "", "", "", "", "", "") & " " & tempstr
                                            If ScenarioIDXsExisting.Count > 1 Then
                                                NumSetTitles(j) = ScenarioMgr.Scenario(ScenarioIdx).Name & " - " & NumSetTitles(j)
                                            End If
                                        Else
                                            'Junc
                                            tagno = JctIndexFromTag(tagno)
                                            With JctObj(tagno)
                                                tempstr = .NumberAndName(False, 1, True)
                                            End With
                                            NumSetTitles(j) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, cmb_XTSParameterY2.RENVEVIAListSelectedNameText(), "", "", "", "", "", "") & " - " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Junction", "", "", "", "", "", "") & " " & tempstr
                                            If ScenarioIDXsExisting.Count > 1 Then
                                                NumSetTitles(j) = ScenarioMgr.Scenario(ScenarioIdx).Name & " - " & NumSetTitles(j)
                                            End If
                                        End If
                                    Next i
                                End With
                                ' Y2 alerts use ok(1); with no Y2 selection these series are
                                ' neither titled nor hidden here.
                                If MaxDesignAlertExistsY2 Then
                                    j = j + 1
                                    NumSetTitles(j) = MaxDesignAlertDescriptionY2
                                    'Make visibility false if a "none" for this axis has been selected
                                    If (MaxDesignAlertDescriptionY2 = "" Or ok(1) = False) Then FORMGraph.GRA_Data.Series(j - 1).Visible = False
                                End If
                                If MinDesignAlertExistsY2 Then
                                    j = j + 1
                                    NumSetTitles(j) = MinDesignAlertDescriptionY2
                                    'Make visibility false if a "none" for this axis has been selected
                                    If (MinDesignAlertDescriptionY2 = "" Or ok(1) = False) Then FORMGraph.GRA_Data.Series(j - 1).Visible = False
                                End If
                            End With
                        End If
                    Next
                End With
            Case formusageEnum.formusageGraphSlurrySystemCurve
                ' Without the pump curve, the system curve is title 1. With it, the pump (or
                ' compressor/fan) curve comes first and the system curve second.
                If chk_SlurryShowPumpCurve.Checked = False Then
                    ReDim NumSetTitles(1)
                    NumSetTitles(1) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "System Curve", "", "", "", "", "", "")
                    i = 1
                Else
                    ReDim NumSetTitles(2)
                    NumSetTitles(1) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, AppTypeName & " Curve", "", "", "", "", "", "")
                    NumSetTitles(2) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "System Curve", "", "", "", "", "", "")
                    i = 2
                End If
                ' The water system curve is appended one slot past the current count, e.g. pump
                ' shown plus water gives three titles.
                If chk_SlurryShowWaterCurve.Checked Then
                    i = i + 1
                    ReDim Preserve NumSetTitles(i)
                    NumSetTitles(i) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Water System Curve", "", "", "", "", "", "")
                End If
            Case formusageEnum.formusageTransientWHForceData
                ' Force graphs use the fixed word "Force" for the graph, left and right titles,
                ' translated only in the graph title.
                tempstr = "Force"
                Dim ForceScale As Integer = 1
                TempGraphTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, tempstr, "", "", "", "", "", "") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "vs.", "", "", "", "", "", "") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time", "", "", "", "", "", "")
                TempBottomTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time", "", "", "", "", "", "")
                If UnitsExist(cmb_XUnits_Forces.Text) Then
                    TempBottomTitle = TempBottomTitle & " " & AddParen(cmb_XUnits_Forces.RENVEVIAListSelectedNameDisplayText, False)
                End If
                TempLeftTitle = tempstr
                If UnitsExist(cmb_YUnits_Forces.Text) Then
                    TempLeftTitle = TempLeftTitle & " " & AddParen(cmb_YUnits_Forces.RENVEVIAListSelectedNameDisplayText, False)
                End If
                TempRightTitle = tempstr
                ' A right-axis value of -1 leaves the right title without units and ForceScale at
                ' 1. Any other choice with existing units adds them and doubles the capacity.
                If cmb_YUnits_ForcesY2.RENVEVIAListSelectedValue = -1 Then
                    'Made "None" value (-1) the default selected
                    'Do Nothing for now
                Else
                    If UnitsExist(cmb_YUnits_ForcesY2.Text) Then
                        TempRightTitle = TempRightTitle & " " & AddParen(cmb_YUnits_ForcesY2.RENVEVIAListSelectedNameDisplayText, False)
                        ForceScale = 2
                    End If
                End If
                ' Capacity is checked forces × ForceScale × scenarios. For example, 2 forces, a Y2
                ' axis and 1 scenario give upper bound 4.
                ReDim NumSetTitles((chklst_Forces.CheckedItems.Count * ForceScale * ScenarioIDXsExisting.Count))
                Dim sTitleIdx As Integer = 0
                ' Titles fill from slot 1, scenario by scenario, one per checked force using the
                ' item's name, with the scenario prefix when there are several scenarios.
                For Each ScenarioIdx In ScenarioIDXsExisting
                    For i = 0 To chklst_Forces.CheckedItems.Count - 1
                        sTitleIdx = sTitleIdx + 1
                        NumSetTitles(sTitleIdx) = chklst_Forces.CheckedItems(i).name
                        If ScenarioIDXsExisting.Count > 1 Then
                            NumSetTitles(sTitleIdx) = ScenarioMgr.Scenario(ScenarioIdx).Name & " - " & NumSetTitles(sTitleIdx)
                        End If
                    Next
                Next
            Case formusageEnum.formusagePFA
                ' PFA copies each existing series' legend text, so series i lands in slot i+1; the
                ' one extra slot at the end stays empty.
                ReDim NumSetTitles(FORMGraph.GRA_Data.Series.Count + 1)
                For i = 0 To FORMGraph.GRA_Data.Series.Count - 1
                    NumSetTitles(i + 1) = FORMGraph.GRA_Data.Series(i).LegendText
                Next i
        End Select

    End Sub

#End Region

End Class
