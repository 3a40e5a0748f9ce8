' Builds the legend titles for the graph form's current usage mode. For the transient, junction
' and force modes it also builds the graph title and the bottom, left and right axis titles. One
' method switches on mFormUsageType, resizes the shared Graphics.NumSetTitles array and fills it
' from index 1 upward. Where series are touched, title n labels series n - 1 of
' FORMGraph.GRA_Data. Titles come from the form's combo boxes and checked lists, go through
' LanguageObj where the code calls it, and get a scenario-name prefix when more than one scenario
' exists. Several modes read or hide FORMGraph.GRA_Data.Series, so those series must already be
' built when this runs.
Option Compare Text
Option Strict Off
Option Explicit On

Imports RENVEVIA

Partial Friend Class GraphData_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the legend title array from scratch on every call, then picks one branch by form
    ''' usage. Each handled usage resizes Graphics.NumSetTitles itself. A usage with no Case branch
    ''' keeps the one-slot array from the first ReDim and gets no titles. The method can return
    ''' early with titles only partly filled: in profile mode when there are no plots past index 0,
    ''' and in XTS mode when no object type is selected. Option Strict Off lets late-bound members
    ''' such as .Value and .Name, and string-to-integer assignments, compile here.
    ''' </summary>
    Private Sub SetDefaultLegend(ByRef ErrorFlag As Boolean)

        ' I, l and k act as sizes, running title indexes or the checked-pump count, depending on
        ' the branch. Because VB names are case-insensitive, the lower-case i used in the profile
        ' branch is this same I.
        Dim I, kk_LineCount, k As Integer
        Dim TempStr As String
        Dim l As Integer
        Dim DefaultViewFlag As Boolean
        Dim SeriesColorArray(1) As Integer
        Dim PumpString As String
        Dim JctNum, NUM_PI As Integer
        ' Filled from a checkbox Tag. Element 0 gives the visibility of Y1 design-alert series and
        ' element 1 that of Y2.
        Dim DesignAlertsAvail() As Boolean
        Dim ProfileCount As Integer
        Dim NumSiUs, ParameterStr As String
        Dim ParamCombo As RENVEVIAComboBox

        ' Clears any titles from the previous call. Slot 0 is never given a title by the branches
        ' below, so real titles always start at index 1.
        ReDim Graphics.NumSetTitles(0)

        'select legend based on formusage
        PumpString = "Pump"
        ' The same word is later used to build legend text and a language lookup key in the slurry
        ' branch, so that branch's labels change along with it.
        If GetAppNumber("") = 6 Then PumpString = "Compressor/Fan"
        Select Case mFormUsageType
            Case formusageEnum.formusagePumpSystemCurve
                ' Index 3 shows only the five intersection titles in slots 1 to 5. Slot 6 exists
                ' but is left unset.
                If cmb_PvSCurveType.SelectedIndex = 3 Then 'Intersection values
                    ReDim Graphics.NumSetTitles(6)
                    Graphics.NumSetTitles(1) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Bleed Head")
                    Graphics.NumSetTitles(2) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Discharge Head [Bleed Closed]")
                    Graphics.NumSetTitles(3) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Discharge Head [Bleed Open]")
                    Graphics.NumSetTitles(4) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Bleed Operation")
                    Graphics.NumSetTitles(5) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Discharge Operation")
                Else
                    ' Without a pump curve, only the system curve is titled (see the Else branch
                    ' below).
                    If PumpCurveExists() Then
                        ' DefaultViewFlag records whether all pump curves are identical. It
                        ' decides which branch below passes True to SetPumpTitles and whether the
                        ' array gets extra slots.
                        DefaultViewFlag = CheckPumpCurvesIdentical()
                        ' l counts pumps. It stays 1 unless curve type 1 or 2 is chosen, in which
                        ' case it becomes the number of checked pumps. It is later passed to
                        ' SetPumpTitles and picks the efficiency label.
                        l = 1
                        If cmb_PvSCurveType.SelectedIndex = 1 Or cmb_PvSCurveType.SelectedIndex = 2 Then
                            l = chklst_PvSMultiplePumps.CheckedItems.Count
                            If l > 1 Then
                                ' Sized one past the pump count so the checked pumps can be stored
                                ' at 1-based positions 1..l, in list order.
                                ReDim SeriesColorArray(l)
                                k = 0
                                With chklst_PvSMultiplePumps
                                    For kk_LineCount = 0 To .Items.Count - 1
                                        If .GetItemChecked(kk_LineCount) Then
                                            k = k + 1
                                            ' k advances only for checked items, so gaps in the
                                            ' list are skipped. For example, with items 0 and 2
                                            ' checked, their junction indexes land at positions 1
                                            ' and 2.
                                            SeriesColorArray(k) = JctIndexFromTag(.Items(kk_LineCount).Value)
                                        End If
                                    Next
                                End With
                            End If
                        End If

                        If cmb_PvSCurveType.SelectedIndex = 1 And chk_PvSShowIndividualPumpCurves.CheckState = 1 And chk_PvSShowCompositePumpCurves.CheckState = 1 And DefaultViewFlag Then
                            I = FORMGraph.GRA_Data.Series.Count
                            ReDim Graphics.NumSetTitles(I)
                            SetPumpTitles(l, PumpString, False)
                        ElseIf cmb_PvSCurveType.SelectedIndex = 1 And chk_PvSShowIndividualPumpCurves.CheckState = 1 And DefaultViewFlag = True Then
                            I = FORMGraph.GRA_Data.Series.Count
                            ReDim Graphics.NumSetTitles(I)
                            SetPumpTitles(l, PumpString, False)
                        ElseIf cmb_PvSCurveType.SelectedIndex = 1 And chk_PvSShowIndividualPumpCurves.CheckState = 1 And DefaultViewFlag = False Then
                            I = FORMGraph.GRA_Data.Series.Count
                            ReDim Graphics.NumSetTitles(I)
                            SetPumpTitles(l, PumpString, True)
                        ElseIf cmb_PvSCurveType.SelectedIndex = 2 And chk_PvSShowIndividualPumpCurves.CheckState = 1 And chk_PvSShowCompositePumpCurves.CheckState = 1 And DefaultViewFlag = True Then
                            I = FORMGraph.GRA_Data.Series.Count
                            ReDim Graphics.NumSetTitles(I)
                            SetPumpTitles(l, PumpString, False)
                        ElseIf cmb_PvSCurveType.SelectedIndex = 2 And chk_PvSShowIndividualPumpCurves.CheckState = 1 And DefaultViewFlag = True Then
                            I = FORMGraph.GRA_Data.Series.Count
                            ReDim Graphics.NumSetTitles(I)
                            SetPumpTitles(l, PumpString, False)
                        ElseIf cmb_PvSCurveType.SelectedIndex = 2 And chk_PvSShowIndividualPumpCurves.CheckState = 1 And DefaultViewFlag = False Then
                            I = FORMGraph.GRA_Data.Series.Count
                            ' Example: with 4 series and 3 checked pumps, the array runs 0..7
                            ' instead of 0..4.
                            ReDim Graphics.NumSetTitles(I + l)
                            SetPumpTitles(l, PumpString, False)
                        Else
                            I = FORMGraph.GRA_Data.Series.Count
                            ReDim Graphics.NumSetTitles(I)
                            SetPumpTitles(l, PumpString, False)
                        End If
                        ' The efficiency title goes last. If the top slot is still Nothing after
                        ' SetPumpTitles, that slot is reused. Otherwise the array grows by one and
                        ' keeps its titles. For example, with 3 series and titles filled in 1..3,
                        ' the array becomes 0..4 and slot 4 gets the efficiency label.
                        If chk_PvSShowCompositeEfficiencyCurve.CheckState = 1 Then
                            kk_LineCount = Graphics.NumSetTitles.GetUpperBound(0)
                            If Graphics.NumSetTitles(kk_LineCount) Is Nothing Then
                                'no space left, resize array and set all titles to null & make last title eff
                            Else
                                ReDim Preserve Graphics.NumSetTitles(UBound(Graphics.NumSetTitles) + 1)
                                kk_LineCount = kk_LineCount + 1
                            End If
                            ' One pump (l of 0 or 1) is labelled plain Efficiency. Several checked
                            ' pumps get the composite label.
                            If l <= 1 Then
                                Graphics.NumSetTitles(kk_LineCount) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Efficiency")
                            Else
                                Graphics.NumSetTitles(kk_LineCount) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Composite Efficiency")
                            End If
                        End If
                    Else
                        ' No pump curve exists, so the only legend entry is the system curve in
                        ' slot 1, whatever the series count.
                        I = FORMGraph.GRA_Data.Series.Count
                        ReDim Graphics.NumSetTitles(1)
                        Graphics.NumSetTitles(1) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "System Curve")
                        I = 1
                    End If
                End If

            ' The system-curve-only graph always has exactly one title.
            Case formusageEnum.formusageGraphSystemCurve
                ReDim Graphics.NumSetTitles(1)
                Graphics.NumSetTitles(1) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "System Curve")
                I = 1

            Case formusageEnum.formusageTransientWHPipeData
                ' Sized to the series count. Titles are written at l, starting from 1, in this
                ' order for each scenario: Y1 sections, Y1 design alerts, then Y2 sections and Y2
                ' design alerts.
                I = FORMGraph.GRA_Data.Series.Count
                ReDim Graphics.NumSetTitles(I)
                l = 1
                k = 0
                ' Every scenario repeats the full section list, so titles for scenario 2 follow
                ' all of scenario 1's titles.
                For Each ScenarioIDXExisitng In ScenarioIDXsExisting
                    For Each ctl As AFTListItem In lst_TransientPipeSections.Items
                        ' The pipe number is read from the start of the item name up to the tab,
                        ' with P characters removed. Item names are therefore expected to hold the
                        ' pipe number, a tab, then the station text or an inlet/outlet marker.
                        JctNum = CInt(ctl.Name.Replace("P", "").Substring(0, ctl.Name.IndexOf(Chr(9))))
                        NUM_PI = PipeObj(PipeIndexFromTag(JctNum)).NSections
                        ' This reassigns NUM_PI, so the outlet station number shown comes from the
                        ' scenario's computed section count rather than from the pipe object.
                        NUM_PI = FORMGraph.GraphGrTransObj.PipeNumComputeSec(ScenarioIDXExisitng)(FORMGraph.GraphGrTransObj.TransOutInfoPipes(ScenarioIDXExisitng)(JctNum))
                        ' String.Contains compares ordinally and ignores Option Compare Text,
                        ' so the name goes through ToUpperRENVEVIA before it is matched against
                        ' the upper-case keys. The inlet is always station 0 and the outlet is
                        ' labeled with NUM_PI.
                        If ToUpperAFT(ctl.Name).Contains("INLET") Then
                            TempStr = ", Sta. 0 (Inlet)"
                        ElseIf ToUpperAFT(ctl.Name).Contains("OUTLET") Then
                            TempStr = ", Sta. " & NUM_PI.ToString & " (Outlet)"
                        Else
                            ' Any other section shows the text after the tab as its station. For
                            ' example, a name with 5 after the tab gives ", Sta. 5".
                            TempStr = ", Sta. " & ctl.Name.Substring(ctl.Name.IndexOf(Chr(9)) + 1)
                        End If
                        ' The legend reads header, " - P", the pipe number, a space, then the
                        ' station text. For example, pipe 12 at the inlet gives "<header> - P12 ,
                        ' Sta. 0 (Inlet)".
                        Graphics.NumSetTitles(l) = PipeTransOutputParams(cmb_TransientPipeParameters.RENVEVIAListSelectedValue).HeaderNoUnits & " - P" & JctNum & " " & TempStr
                        If ScenarioIDXsExisting.Count > 1 Then
                            Graphics.NumSetTitles(l) = ScenarioMgr.Scenario(ScenarioIDXExisitng).Name & " - " & Graphics.NumSetTitles(l)
                        End If
                        l = l + 1
                    Next
                    ' Re-read on each scenario pass. Y1 alert series use element 0.
                    DesignAlertsAvail = CType(CHK_TransientPipeDesignAlerts.Tag, Boolean())
                    ' Title l pairs with series l - 1, so when both alerts exist the max and min
                    ' series sit at l - 1 and l. Their visibility follows the Y1 design-alert
                    ' setting.
                    If MaxDesignAlertExistsY1 And MinDesignAlertExistsY1 Then
                        Graphics.NumSetTitles(l) = MaxDesignAlertDescriptionY1
                        Graphics.NumSetTitles(l + 1) = MinDesignAlertDescriptionY1
                        FORMGraph.GRA_Data.Series(l - 1).Visible = DesignAlertsAvail(0)
                        FORMGraph.GRA_Data.Series(l).Visible = DesignAlertsAvail(0)
                        l = l + 2
                    ElseIf MaxDesignAlertExistsY1 Then
                        Graphics.NumSetTitles(l) = MaxDesignAlertDescriptionY1
                        FORMGraph.GRA_Data.Series(l - 1).Visible = DesignAlertsAvail(0)
                        l = l + 1
                    ElseIf MinDesignAlertExistsY1 Then
                        Graphics.NumSetTitles(l) = MinDesignAlertDescriptionY1
                        FORMGraph.GRA_Data.Series(l - 1).Visible = DesignAlertsAvail(0)
                        l = l + 1
                    End If

                    'now y2
                    If cmb_TransientPipeParametersY2.RENVEVIAListSelectedValue > -1 Then
                        For Each ctl As AFTListItem In lst_TransientPipeSections.Items
                            JctNum = CInt(ctl.Name.Replace("P", "").Substring(0, ctl.Name.IndexOf(Chr(9))))
                            NUM_PI = PipeObj(PipeIndexFromTag(JctNum)).NSections
                            ' Unlike the Y1 loop, the outlet station here uses the pipe object's
                            ' NSections.
                            If ToUpperAFT(ctl.Name).Contains("INLET") Then
                                TempStr = ", Sta. 0 (Inlet)"
                            ElseIf ToUpperAFT(ctl.Name).Contains("OUTLET") Then
                                TempStr = ", Sta. " & NUM_PI.ToString & " (Outlet)"
                            Else
                                TempStr = ", Sta. " & ctl.Name.Substring(ctl.Name.IndexOf(Chr(9)) + 1)
                            End If
                            Graphics.NumSetTitles(l) = PipeTransOutputParams(cmb_TransientPipeParametersY2.RENVEVIAListSelectedValue).HeaderNoUnits & " - P" & JctNum & " " & TempStr
                            If ScenarioIDXsExisting.Count > 1 Then
                                Graphics.NumSetTitles(l) = ScenarioMgr.Scenario(ScenarioIDXExisitng).Name & " - " & Graphics.NumSetTitles(l)
                            End If
                            l = l + 1
                        Next
                        If MaxDesignAlertExistsY2 And MinDesignAlertExistsY2 Then
                            Graphics.NumSetTitles(l) = MaxDesignAlertDescriptionY2
                            Graphics.NumSetTitles(l + 1) = MinDesignAlertDescriptionY2
                            FORMGraph.GRA_Data.Series(l - 1).Visible = DesignAlertsAvail(1)
                            FORMGraph.GRA_Data.Series(l).Visible = DesignAlertsAvail(1)
                            l = l + 2
                        Else
                            ' In this branch at most one of the Y2 alerts exists, so its title
                            ' goes into slot l and its series is l - 1.
                            If MaxDesignAlertExistsY2 Then
                                Graphics.NumSetTitles(l) = MaxDesignAlertDescriptionY2
                                FORMGraph.GRA_Data.Series(l - 1).Visible = DesignAlertsAvail(1)
                            End If
                            If MinDesignAlertExistsY2 Then
                                Graphics.NumSetTitles(l) = MinDesignAlertDescriptionY2
                                FORMGraph.GRA_Data.Series(l - 1).Visible = DesignAlertsAvail(1)
                            End If
                        End If
                    End If
                    k = k + 1
                Next

                ' TempStr holds the Y1 control name only when Y1 has a selection. Otherwise it
                ' still holds the last station text from the loops above.
                With cmb_TransientPipeParameters
                    If .SelectedIndex > -1 Then
                        TempStr = PipeTransOutputParams(cmb_TransientPipeParameters.RENVEVIAListSelectedValue).OutputCtrlName
                    End If
                End With
                ' The control name doubles as the language key for the graph title.
                TempGraphTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, TempStr)
                ' The Y2 parameter is named in the title only when it differs from Y1, so picking
                ' the same parameter on both axes does not repeat it.
                If cmb_TransientPipeParametersY2.RENVEVIAListSelectedValue > -1 And cmb_TransientPipeParametersY2.RENVEVIAListSelectedValue <> cmb_TransientPipeParameters.RENVEVIAListSelectedValue Then
                    TempGraphTitle = TempGraphTitle & ", " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, PipeTransOutputParams(cmb_TransientPipeParametersY2.RENVEVIAListSelectedValue).OutputCtrlName)
                End If
                TempGraphTitle = TempGraphTitle & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "vs.") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time")
                TempBottomTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time")
                ' Units are added in parentheses only when UnitsExist accepts the selected text.
                If UnitsExist(cmb_TransientPipeXUnits.RENVEVIAListSelectedNameText) Then
                    TempBottomTitle = TempBottomTitle & " " & AddParen(cmb_TransientPipeXUnits.RENVEVIAListSelectedNameDisplayText)
                End If

                ' The left axis uses the raw Y1 control name, not the language-looked-up form used
                ' in the graph title.
                TempLeftTitle = TempStr
                If UnitsExist(cmb_TransientPipeYUnits.Text) Then
                    TempLeftTitle = TempLeftTitle & " " & AddParen(cmb_TransientPipeYUnits.RENVEVIAListSelectedNameDisplayText)
                End If

                ' When no Y2 parameter is selected, TempStr keeps the Y1 name, so the right title
                ' repeats the Y1 name.
                With cmb_TransientPipeParametersY2
                    If .RENVEVIAListSelectedValue > -1 Then
                        TempStr = PipeTransOutputParams(cmb_TransientPipeParametersY2.RENVEVIAListSelectedValue).OutputCtrlName
                    End If
                End With
                TempRightTitle = TempStr
                If UnitsExist(cmb_TransientPipeYUnitsY2.Text) Then
                    TempRightTitle = TempRightTitle & " " & AddParen(cmb_TransientPipeYUnitsY2.RENVEVIAListSelectedNameDisplayText)
                End If
                ' When the two axes show a pair among EGL, HGL and Elevation, the left title is
                ' replaced by a combined "Left/Right" label with the Y1 units. For example, EGL on
                ' Y1 and HGL on Y2 gives "EGL/HGL" plus the Y1 unit text. These Contains checks
                ' are case-sensitive.
                If (TempLeftTitle.Contains("EGL")) And TempRightTitle.Contains("HGL") Then
                    TempLeftTitle = "EGL/HGL " & AddParen(cmb_TransientPipeYUnits.RENVEVIAListSelectedNameDisplayText)
                ElseIf TempLeftTitle.Contains("EGL") And TempRightTitle.Contains("Elevation") Then
                    TempLeftTitle = "EGL/Elevation " & AddParen(cmb_TransientPipeYUnits.RENVEVIAListSelectedNameDisplayText)
                ElseIf TempLeftTitle.Contains("HGL") And TempRightTitle.Contains("EGL") Then
                    TempLeftTitle = "HGL/EGL " & AddParen(cmb_TransientPipeYUnits.RENVEVIAListSelectedNameDisplayText)
                ElseIf TempLeftTitle.Contains("HGL") And TempRightTitle.Contains("Elevation") Then
                    TempLeftTitle = "HGL/Elevation " & AddParen(cmb_TransientPipeYUnits.RENVEVIAListSelectedNameDisplayText)
                ElseIf TempLeftTitle.Contains("Elevation") And TempRightTitle.Contains("EGL") Then
                    TempLeftTitle = "Elevation/EGL " & AddParen(cmb_TransientPipeYUnits.RENVEVIAListSelectedNameDisplayText)
                ElseIf TempLeftTitle.Contains("Elevation") And TempRightTitle.Contains("HGL") Then
                    TempLeftTitle = "Elevation/HGL " & AddParen(cmb_TransientPipeYUnits.RENVEVIAListSelectedNameDisplayText)
                End If

            Case formusageEnum.formusageTransientWHJctData
                I = FORMGraph.GRA_Data.Series.Count
                ' Same layout as the pipe branch: per scenario, Y1 junction titles, Y1 alerts,
                ' then the optional Y2 block, with title l matching series l - 1.
                ReDim Graphics.NumSetTitles(I)
                l = 1
                For Each ScenarioIDXExisitng In ScenarioIDXsExisting

                    For Each ctl As AFTListItem In lst_TransientJunctions.Items
                        JctNum = ctl.Value
                        k = JctIndexFromTag(JctNum)
                        ' Each title is the selected parameter name plus the junction's
                        ' number-and-name text, looked up through its tag.
                        Graphics.NumSetTitles(l) = cmb_TransientJunctionsParameter.RENVEVIAListSelectedNameText & " - " & JctObj(k).NumberAndName(True, 1, True)
                        If ScenarioIDXsExisting.Count > 1 Then
                            Graphics.NumSetTitles(l) = ScenarioMgr.Scenario(ScenarioIDXExisitng).Name & " - " & Graphics.NumSetTitles(l)
                        End If
                        l = l + 1
                    Next
                    DesignAlertsAvail = CType(CHK_TransientPipeDesignAlerts.Tag, Boolean())
                    ' Max and min are checked separately, so each one present takes its own slot
                    ' and advances l.
                    If MaxDesignAlertExistsY1 Then
                        Graphics.NumSetTitles(l) = MaxDesignAlertDescriptionY1
                        FORMGraph.GRA_Data.Series(l - 1).Visible = DesignAlertsAvail(0)
                        l = l + 1
                    End If
                    If MinDesignAlertExistsY1 Then
                        Graphics.NumSetTitles(l) = MinDesignAlertDescriptionY1
                        FORMGraph.GRA_Data.Series(l - 1).Visible = DesignAlertsAvail(0)
                        l = l + 1
                    End If
                    ' Here Y2 is treated as selected only when its index is above 0, unlike the
                    ' pipe branch, which tests the selected value against -1.
                    If cmb_TransientJunctionsParameterY2.SelectedIndex > 0 Then
                        For Each ctl As AFTListItem In lst_TransientJunctions.Items
                            JctNum = ctl.Value
                            k = JctIndexFromTag(JctNum)
                            Graphics.NumSetTitles(l) = cmb_TransientJunctionsParameterY2.RENVEVIAListSelectedNameText & " - " & JctObj(k).NumberAndName(True, 1, True)
                            If ScenarioIDXsExisting.Count > 1 Then
                                Graphics.NumSetTitles(l) = ScenarioMgr.Scenario(ScenarioIDXExisitng).Name & " - " & Graphics.NumSetTitles(l)
                            End If
                            l = l + 1
                        Next

                        With cmb_TransientJunctionsParameterY2
                            ' The right axis title is rebuilt on each scenario pass. The last pass
                            ' sets the final value, which is the same on every pass.
                            TempStr = JctTransGraphOutputParams(cmb_TransientJunctionsParameterY2.RENVEVIAListSelectedValue).OutputCtrlName
                        End With
                        If UnitsExist(cmb_TransientJunctionsY2Units.Text) Then
                            TempRightTitle = TempStr & " " & AddParen(cmb_TransientJunctionsY2Units.RENVEVIAListSelectedNameDisplayText)
                        Else
                            TempRightTitle = TempStr
                        End If

                        If MaxDesignAlertExistsY2 Then
                            Graphics.NumSetTitles(l) = MaxDesignAlertDescriptionY2
                            FORMGraph.GRA_Data.Series(l - 1).Visible = DesignAlertsAvail(1)
                            l = l + 1
                        End If
                        If MinDesignAlertExistsY2 Then
                            Graphics.NumSetTitles(l) = MinDesignAlertDescriptionY2
                            FORMGraph.GRA_Data.Series(l - 1).Visible = DesignAlertsAvail(1)
                            l = l + 1
                        End If
                    End If
                Next

                ' Graph and left titles use the Y1 junction parameter's control name, read after
                ' the loop.
                TempStr = JctTransGraphOutputParams(cmb_TransientJunctionsParameter.RENVEVIAListSelectedValue).OutputCtrlName
                TempGraphTitle = TempStr & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "vs.") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time")
                TempBottomTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time")
                If UnitsExist(cmb_TransientJunctionsXUnits.RENVEVIAListSelectedNameText) Then
                    TempBottomTitle = TempBottomTitle & " " & AddParen(cmb_TransientJunctionsXUnits.RENVEVIAListSelectedNameDisplayText)
                End If

                TempLeftTitle = TempStr
                If UnitsExist(cmb_TransientJunctionsYUnits.Text) Then TempLeftTitle = TempLeftTitle & " " & AddParen(cmb_TransientJunctionsYUnits.RENVEVIAListSelectedNameDisplayText)

            Case formusageEnum.formusageGraphProfile
                ' Plot index 0 is never titled; the inner loop starts at 1. A plot list with only
                ' that entry leaves nothing to label, so the method exits with the one-slot array.
                ProfileCount = FORMGraph.GraphGrTransObj.ProfilePlots.Count - 1
                If ProfileCount = 0 Then Exit Sub
                i = 1
                ' i is the number of Y axes in use: 2 when a Y2 profile parameter is selected,
                ' otherwise 1.
                If cmb_ProfileParametersY2.RENVEVIAListSelectedValue > -1 Then i = 2


                ' Sized for every scenario, axis, group and plot, plus one. For example, 3 plots,
                ' 2 groups, 2 axes and 1 scenario give 12 + 1, so indexes 0..13. The visibility
                ' array below is sized the same way so both share indexes.
                ReDim Graphics.NumSetTitles(FORMGraph.GraphGrTransObj.NumProfilePlots * FORMGraph.GraphGrTransObj.ProfileGroups.Count * i * ScenarioIDXsExisting.Count + 1)

                ReDim Graphics.NumSetTitlesVisible(FORMGraph.GraphGrTransObj.NumProfilePlots * FORMGraph.GraphGrTransObj.ProfileGroups.Count * i * ScenarioIDXsExisting.Count + 1)
                Dim Parameter As transFilePipeEnum = cmb_ProfileParameters.SelectedItem.value
                ' NumInLegendTitle is the running 1-based slot shared by both arrays. It advances
                ' once per plot, nested as scenario, axis, group, plot.
                Dim NumInLegendTitle = 1
                l = 1
                For Each ScenarioIDXExisitng In ScenarioIDXsExisting
                    For TempCount = 1 To i
                        If TempCount = 1 Then
                            Parameter = cmb_ProfileParameters.SelectedItem.value
                        Else
                            Parameter = cmb_ProfileParametersY2.SelectedItem.value
                        End If

                        NumSiUs = ""
                        ' The steady-state prefix is used for a waterhammer transient with
                        ' transient data, or for any XTS run.
                        If (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH And TransientDataExists) Or FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then NumSiUs = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Steady-State") & " "
                        ' A waterhammer transient with data takes the label from the pipe output
                        ' header for the axis's parameter. Every other case uses the selected
                        ' combo text for that axis.
                        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH And TransientDataExists Then
                            ParameterStr = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, PipeTransOutputParams(Parameter).HeaderNoUnits)
                        Else
                            If TempCount = 1 Then
                                ParameterStr = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, cmb_ProfileParameters.RENVEVIAListSelectedNameText)
                            Else
                                ParameterStr = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, cmb_ProfileParametersY2.RENVEVIAListSelectedNameText)
                            End If
                        End If

                        For ProfGrCount = 0 To FORMGraph.GraphGrTransObj.ProfileGroups.Count - 1
                            For kk_LineCount = 1 To FORMGraph.GraphGrTransObj.ProfilePlots.Count - 1
                                Graphics.NumSetTitles(NumInLegendTitle) = FORMGraph.GraphGrTransObj.ProfilePlots(kk_LineCount).ToString()
                                ' Visible by default. Max, min, design-alert and steady-state
                                ' plots are then hidden when their flag for the current axis is
                                ' off. A steady analysis always shows the steady-state plot.
                                Graphics.NumSetTitlesVisible(NumInLegendTitle) = True 'set all but transient max/min to always true
                                Select Case TempCount
                                    Case 1
                                        Select Case FORMGraph.GraphGrTransObj.ProfilePlots(kk_LineCount)
                                            Case paramValEnum.paramValMax
                                                If Not ParameterCurrent.Y1Maximum Then Graphics.NumSetTitlesVisible(NumInLegendTitle) = False
                                            Case paramValEnum.paramValMin
                                                If Not ParameterCurrent.Y1Minimum Then Graphics.NumSetTitlesVisible(NumInLegendTitle) = False
                                            Case paramValEnum.paramValDesignAlertMax
                                                If Not ParameterCurrent.Y1DesignAlerts Then Graphics.NumSetTitlesVisible(NumInLegendTitle) = False
                                            Case paramValEnum.paramValDesignAlertMin
                                                If Not ParameterCurrent.Y1DesignAlerts Then Graphics.NumSetTitlesVisible(NumInLegendTitle) = False
                                            Case paramValEnum.paramValSteadyState
                                                If Not ParameterCurrent.Y1SteadyState Then Graphics.NumSetTitlesVisible(NumInLegendTitle) = False
                                                If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then Graphics.NumSetTitlesVisible(NumInLegendTitle) = True
                                        End Select
                                    Case 2
                                        Select Case FORMGraph.GraphGrTransObj.ProfilePlots(kk_LineCount)
                                            Case paramValEnum.paramValMax
                                                If Not ParameterCurrent.Y2Maximum Then Graphics.NumSetTitlesVisible(NumInLegendTitle) = False
                                            Case paramValEnum.paramValMin
                                                If Not ParameterCurrent.Y2Minimum Then Graphics.NumSetTitlesVisible(NumInLegendTitle) = False
                                            Case paramValEnum.paramValDesignAlertMax
                                                If Not ParameterCurrent.Y2DesignAlerts Then Graphics.NumSetTitlesVisible(NumInLegendTitle) = False
                                            Case paramValEnum.paramValDesignAlertMin
                                                If Not ParameterCurrent.Y2DesignAlerts Then Graphics.NumSetTitlesVisible(NumInLegendTitle) = False
                                            Case paramValEnum.paramValSteadyState
                                                If Not ParameterCurrent.Y2SteadyState Then Graphics.NumSetTitlesVisible(NumInLegendTitle) = False
                                                If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then Graphics.NumSetTitlesVisible(NumInLegendTitle) = True
                                        End Select
                                End Select
                                Select Case FORMGraph.GraphGrTransObj.ProfilePlots(kk_LineCount)
                                    Case paramValEnum.paramValAnimateOutfile, paramValEnum.paramValAnimateSolver
                                        ' Animated titles end with a tab. The group-name step
                                        ' below inserts the group name before that tab instead of
                                        ' after it.
                                        Graphics.NumSetTitles(NumInLegendTitle) = ParameterStr & System.Convert.ToChar(9)
                                    Case paramValEnum.paramValMax
                                        Graphics.NumSetTitles(NumInLegendTitle) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Max") & " " & ParameterStr
                                    Case paramValEnum.paramValMin
                                        Graphics.NumSetTitles(NumInLegendTitle) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Min") & " " & ParameterStr
                                    Case paramValEnum.paramValSteadyState
                                        ' Elevation never gets the steady-state prefix.
                                        If Parameter = transFilePipeEnum.transFilePipeElevation Then
                                            Graphics.NumSetTitles(NumInLegendTitle) = ParameterStr
                                        Else
                                            Graphics.NumSetTitles(NumInLegendTitle) = NumSiUs & ParameterStr
                                        End If
                                    Case paramValEnum.paramValDesignAlertMax
                                        ' Design-alert titles use the description for the axis
                                        ' being filled: Y1 on the first pass, Y2 on the second.
                                        Select Case TempCount
                                            Case 1
                                                Graphics.NumSetTitles(NumInLegendTitle) = MaxDesignAlertDescriptionY1
                                            Case 2
                                                Graphics.NumSetTitles(NumInLegendTitle) = MaxDesignAlertDescriptionY2
                                        End Select
                                    Case paramValEnum.paramValDesignAlertMin
                                        Select Case TempCount
                                            Case 1
                                                Graphics.NumSetTitles(NumInLegendTitle) = MinDesignAlertDescriptionY1
                                            Case 2
                                                Graphics.NumSetTitles(NumInLegendTitle) = MinDesignAlertDescriptionY2
                                        End Select
                                End Select
                                ' A group value of 0 adds no suffix. Otherwise the group's name is
                                ' added, for example "Max <param> - <group>", or "<param> -
                                ' <group>" followed by the tab for animated plots.
                                If FORMGraph.GraphGrTransObj.ProfileGroups(ProfGrCount) > 0 Then
                                    If Graphics.NumSetTitles(NumInLegendTitle).Contains(System.Convert.ToChar(9)) Then
                                        Graphics.NumSetTitles(NumInLegendTitle) = Graphics.NumSetTitles(NumInLegendTitle).Replace(System.Convert.ToChar(9), " - " & FORMGraph.GraphGrTransObj(FORMGraph.GraphGrTransObj.ProfileGroups(ProfGrCount)).GroupName & System.Convert.ToChar(9))
                                    Else
                                        Graphics.NumSetTitles(NumInLegendTitle) = Graphics.NumSetTitles(NumInLegendTitle) & " - " & FORMGraph.GraphGrTransObj(FORMGraph.GraphGrTransObj.ProfileGroups(ProfGrCount)).GroupName
                                    End If
                                End If
                                ' The scenario prefix is added last, so it comes before everything
                                ' else in the title.
                                If ScenarioIDXsExisting.Count > 1 Then
                                    Graphics.NumSetTitles(NumInLegendTitle) = ScenarioMgr.Scenario(ScenarioIDXExisitng).Name & " - " & Graphics.NumSetTitles(NumInLegendTitle)
                                End If
                                NumInLegendTitle = NumInLegendTitle + 1
                            Next kk_LineCount
                        Next ProfGrCount

                    Next TempCount
                Next

            Case formusageEnum.formusageGraphSolutions
                ' One title per checked parameter, in checked order, at slots 1..count. k always
                ' equals l + 1.
                I = chklst_SolutionsParameters.CheckedItems.Count
                ReDim Graphics.NumSetTitles(I)
                With chklst_SolutionsParameters
                    k = 0
                    For l = 0 To .CheckedItems.Count - 1
                        k = k + 1
                        Graphics.NumSetTitles(k) = .CheckedItems.Item(l).Name
                    Next
                End With

            Case formusageEnum.formusageTransientXTSData
                I = FORMGraph.GRA_Data.Series.Count
                ' Sized to the series count. k runs across all scenarios: per scenario, Y1
                ' objects, Y1 alerts, then the optional Y2 objects and Y2 alerts.
                ReDim Graphics.NumSetTitles(I)
                k = 0
                DesignAlertsAvail = CType(chk_XTSDesignAlerts.Tag, Boolean())
                ParamCombo = cmb_XTSParameterY
                For Each ScenarioIDXExisitng In ScenarioIDXsExisting
                    ParamCombo = cmb_XTSParameterY
                    With chklst_XTSObjects
                        For l = 0 To .CheckedItems.Count - 1
                            k = k + 1
                            ' The checked item's value is an object tag. It is stored in the
                            ' Integer JctNum, then turned into a pipe or junction index according
                            ' to the selected object type.
                            JctNum = ToSTR(.CheckedItems.Item(l).Value)
                            ' No object type selected ends the method here, leaving the titles
                            ' written so far.
                            If cmb_XTSTypes.SelectedIndex < 0 Then Exit Sub
                            ' Pipe objects are looked up by pipe tag and labelled "Pipe". All
                            ' other types are looked up as junctions and labelled "Junction".
                            If cmb_XTSTypes.Items(cmb_XTSTypes.SelectedIndex).Value = objtypesEnum.objtypePipeTransient Then
                                JctNum = PipeIndexFromTag(JctNum)
                                TempStr = PipeObj(JctNum).NumberAndName(False, 1, True)
                                Graphics.NumSetTitles(k) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, ParamCombo.RENVEVIAListSelectedNameText) & " - " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe") & " " & TempStr
                                If ScenarioIDXsExisting.Count > 1 Then
                                    Graphics.NumSetTitles(k) = ScenarioMgr.Scenario(ScenarioIDXExisitng).Name & " - " & Graphics.NumSetTitles(k)
                                End If
                            Else
                                JctNum = JctIndexFromTag(JctNum)
                                TempStr = JctObj(JctNum).NumberAndName(False, 1, True)
                                Graphics.NumSetTitles(k) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, ParamCombo.RENVEVIAListSelectedNameText) & " - " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Junction") & " " & TempStr
                                If ScenarioIDXsExisting.Count > 1 Then
                                    Graphics.NumSetTitles(k) = ScenarioMgr.Scenario(ScenarioIDXExisitng).Name & " - " & Graphics.NumSetTitles(k)
                                End If
                            End If
                        Next
                    End With

                    ' Each alert that exists takes the next slot. Its series, at k - 1, is hidden
                    ' when the alert has no description or Y1 alerts are turned off.
                    If MaxDesignAlertExistsY1 Then
                        k = k + 1
                        Graphics.NumSetTitles(k) = MaxDesignAlertDescriptionY1
                        'If the DAlert doen't have a name or the user has selected DAlerts off for the Y1 axis
                        If MaxDesignAlertDescriptionY1 = "" Or DesignAlertsAvail(0) = False Then
                            FORMGraph.GRA_Data.Series(k - 1).Visible = False
                        End If
                    End If
                    If MinDesignAlertExistsY1 Then
                        k = k + 1
                        Graphics.NumSetTitles(k) = MinDesignAlertDescriptionY1
                        'If the DAlert doen't have a name or the user has selected DAlerts off for the Y1 axis
                        If MinDesignAlertDescriptionY1 = "" Or DesignAlertsAvail(0) = False Then
                            FORMGraph.GRA_Data.Series(k - 1).Visible = False
                        End If
                    End If

                    ' As with junctions, index 0 of the Y2 combo means no Y2 parameter. The same
                    ' checked objects are then titled again using the Y2 parameter name.
                    If cmb_XTSParameterY2.SelectedIndex > 0 Then
                        ParamCombo = cmb_XTSParameterY2
                        With chklst_XTSObjects
                            For l = 0 To .CheckedItems.Count - 1
                                k = k + 1
                                JctNum = ToSTR(.CheckedItems.Item(l).Value)
                                If cmb_XTSTypes.SelectedIndex < 0 Then Exit Sub
                                If cmb_XTSTypes.Items(cmb_XTSTypes.SelectedIndex).Value = objtypesEnum.objtypePipeTransient Then
                                    JctNum = PipeIndexFromTag(JctNum)
                                    TempStr = PipeObj(JctNum).NumberAndName(False, 1, True)
                                    Graphics.NumSetTitles(k) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, ParamCombo.RENVEVIAListSelectedNameText) & " - " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe") & " " & TempStr
                                    If ScenarioIDXsExisting.Count > 1 Then
                                        Graphics.NumSetTitles(k) = ScenarioMgr.Scenario(ScenarioIDXExisitng).Name & " - " & Graphics.NumSetTitles(k)
                                    End If
                                Else
                                    JctNum = JctIndexFromTag(JctNum)
                                    TempStr = JctObj(JctNum).NumberAndName(False, 1, True)
                                    Graphics.NumSetTitles(k) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, ParamCombo.RENVEVIAListSelectedNameText) & " - " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Junction") & " " & TempStr
                                    If ScenarioIDXsExisting.Count > 1 Then
                                        Graphics.NumSetTitles(k) = ScenarioMgr.Scenario(ScenarioIDXExisitng).Name & " - " & Graphics.NumSetTitles(k)
                                    End If
                                End If
                            Next
                        End With

                        ' Same rule as the Y1 alerts, but using the Y2 flag in element 1.
                        If MaxDesignAlertExistsY2 Then
                            k = k + 1
                            Graphics.NumSetTitles(k) = MaxDesignAlertDescriptionY2
                            'If the DAlert doen't have a name or the user has selected DAlerts off for the Y2 axis
                            If MaxDesignAlertDescriptionY2 = "" Or DesignAlertsAvail(1) = False Then
                                FORMGraph.GRA_Data.Series(k - 1).Visible = False
                            End If
                        End If
                        If MinDesignAlertExistsY2 Then
                            k = k + 1
                            Graphics.NumSetTitles(k) = MinDesignAlertDescriptionY2
                            'If the DAlert doen't have a name or the user has selected DAlerts off for the Y2 axis
                            If MinDesignAlertDescriptionY2 = "" Or DesignAlertsAvail(1) = False Then
                                FORMGraph.GRA_Data.Series(k - 1).Visible = False
                            End If
                        End If
                    End If
                Next
            Case formusageEnum.formusageGraphSlurrySystemCurve
                ' Without the pump curve only the system curve is titled. With it, the pump curve
                ' comes first, then the system curve.
                If Not chk_SlurryShowPumpCurve.Checked Then
                    ReDim Graphics.NumSetTitles(1)
                    Graphics.NumSetTitles(1) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "System Curve")
                    I = 1
                Else
                    ReDim Graphics.NumSetTitles(2)
                    ' The language key is built at runtime from the pump word, so it follows the
                    ' switch made near the top of the method.
                    Graphics.NumSetTitles(1) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, PumpString & " Curve")
                    Graphics.NumSetTitles(2) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "System Curve")
                    I = 2
                End If
                ' The water curve is appended last with Preserve. For example, pump and water both
                ' shown give 3 titles: pump curve, system curve, water curve.
                If chk_SlurryShowWaterCurve.Checked Then
                    I = I + 1
                    ReDim Preserve Graphics.NumSetTitles(I)
                    Graphics.NumSetTitles(I) = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Water System Curve")
                End If

            Case formusageEnum.formusageTransientWHForceData
                TempStr = "Force"
                Dim NumAxis As Integer = 1

                TempGraphTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, TempStr) & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "vs.") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time")
                TempBottomTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time")
                If UnitsExist(cmb_XUnits_Forces.Text) Then
                    TempBottomTitle = TempBottomTitle & " " & AddParen(cmb_XUnits_Forces.RENVEVIAListSelectedNameDisplayText)
                End If

                TempLeftTitle = TempStr
                If UnitsExist(cmb_YUnits_Forces.Text) Then TempLeftTitle = TempLeftTitle & " " & AddParen(cmb_YUnits_Forces.RENVEVIAListSelectedNameDisplayText)

                TempRightTitle = TempStr
                ' A second axis counts only when a Y2 unit is selected and UnitsExist accepts it.
                ' Otherwise NumAxis stays 1 and the right title is the bare word.
                If cmb_YUnits_ForcesY2.RENVEVIAListSelectedValue <> -1 Then
                    If UnitsExist(cmb_YUnits_ForcesY2.Text) Then
                        TempRightTitle = TempRightTitle & " " & AddParen(cmb_YUnits_ForcesY2.RENVEVIAListSelectedNameDisplayText)
                        NumAxis = 2
                    End If
                End If

                ' Sized as checked forces × axes × scenarios, but titles are written only for
                ' checked forces × scenarios. For example, 3 forces, 2 axes and 2 scenarios give
                ' slots 0..12, with titles in 1..6.
                ReDim Graphics.NumSetTitles(chklst_Forces.CheckedItems.Count * NumAxis * ScenarioIDXsExisting.Count)
                k = 0
                For Each ScenarioIDXExisitng In ScenarioIDXsExisting
                    For l = 0 To chklst_Forces.CheckedItems.Count - 1
                        k = k + 1
                        ' Titles keep checked order within each scenario, and scenario blocks
                        ' follow one another.
                        Graphics.NumSetTitles(k) = chklst_Forces.CheckedItems.Item(l).name
                        If ScenarioIDXsExisting.Count > 1 Then
                            Graphics.NumSetTitles(k) = ScenarioMgr.Scenario(ScenarioIDXExisitng).Name & " - " & Graphics.NumSetTitles(k)
                        End If
                    Next
                Next
            Case formusageEnum.formusagePFA
                ' The array runs 0..Count+1. Series I's existing legend text goes into slot I + 1.
                ' For example, 4 series fill slots 1..4 and leave slot 5 empty.
                ReDim Graphics.NumSetTitles(FORMGraph.GRA_Data.Series.Count() + 1)
                For I = 0 To FORMGraph.GRA_Data.Series.Count - 1
                    Graphics.NumSetTitles(I + 1) = FORMGraph.GRA_Data.Series.Item(I).LegendText
                Next
            Case formusageEnum.formusageForceFrequencyData
                TempStr = "Force"
                Dim NumAxis As Integer = 1
                ' The left axis takes its units from the PFA pressure units combo. The bottom
                ' title is a fixed frequency label with no units lookup.
                TempGraphTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, TempStr) & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "vs.") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Frequency")
                TempBottomTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Frequency Hz")
                TempLeftTitle = TempStr
                If UnitsExist(cmb_PFAPressureUnits.Text) Then TempLeftTitle = TempLeftTitle & " " & AddParen(cmb_PFAPressureUnits.RENVEVIAListSelectedNameDisplayText)
                ' Titles are the checked force names at slots 1..count, with no scenario prefix.
                ReDim Graphics.NumSetTitles(chklst_Forces.CheckedItems.Count)
                For l = 0 To chklst_Forces.CheckedItems.Count - 1
                    Graphics.NumSetTitles(l + 1) = chklst_Forces.CheckedItems.Item(l).name
                Next
        End Select

    End Sub

End Class
