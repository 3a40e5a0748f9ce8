' Builds the default chart title and axis captions for the graph form, according to the form's
' current usage mode. SetDefaultLabels reads the selections in that mode's combo boxes and checked
' lists and looks up parameter names in the output parameter tables. Fixed phrases go through
' LanguageObj.GetLangString, and unit text is appended in parentheses. The results are not
' returned: they are left in the fields TempGraphTitle, TempBottomTitle, TempLeftTitle and, in the
' modes with a second Y axis, TempRightTitle, so callers read those fields after the call. Option
' Compare Text makes the string comparisons here, such as the Select Case on the slurry flow
' parameter text, case-insensitive.
Option Compare Text

Imports System.ComponentModel
Imports Arrow.AeroImportExport
Imports DevExpress.Charts.ResultOperators
Imports Arrow.Graphics
Imports DevExpress.XtraCharts
Imports Arrow.CodeBase.Structures
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.Menu
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Status
Imports Arrow.PipeProperties
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraCharts.Utils
Imports DevExpress.Utils


Partial Class GraphData_Form
    ''' <summary>
    ''' Each usage mode has its own branch that composes the three or four caption strings from that
    ''' mode's controls. A mode with no branch, or a branch that returns early, leaves the Temp
    ''' title fields holding whatever they held before. Only the captions assigned in the chosen
    ''' branch change.
    ''' </summary>
    Private Sub SetDefaultLabels()

        Dim i As Integer, j As Integer
        ' Pump junction indexes are stored from slot 1 upward and slot 0 is never filled, so the
        ' single-pump case writes PCIdxs(1) and the multi-pump case fills slots 1 to NumPumps.
        Dim PCIdxs(1) As Integer
        Dim NumPumps As Integer
        Dim JctIdx As Integer
        Dim TNum As Integer
        i = 0
        Dim TempStr As String, DescStr As String = ""
        Dim FullDescStr As String = ""

        Try

            ' Dispatch on the form's usage mode, which decides which group of controls supplies
            ' the parameter names and units.
            Select Case mFormUsageType
                Case formusageEnum.formusagePumpSystemCurve
                    'Determine which option has been selected.
                    'This can be either a Single Pump Curve (against system Curve) or a comparison of Pump Curves to a system curve
                    If cmb_PvSCurveType.SelectedIndex = 0 Or cmb_PvSCurveType.SelectedIndex = 3 Or chklst_PvSMultiplePumps.CheckedItems.Count = 1 Then
                        'If one Pump Curve is selected then this selection is made either from the cmb_PvSCurveType control is set to Single Pump Curve
                        'or from the chklst_PvSMultiplePumps control.
                        If cmb_PvSCurveType.SelectedIndex = 0 Or cmb_PvSCurveType.SelectedIndex = 3 Then
                            ' Index 0 or 3 takes the pump from the single-pump list's selection.
                            ' Otherwise exactly one item is checked in the multi-pump list, and
                            ' that first checked item is used.
                            PCIdxs(1) = JctIndexFromTag(lst_PvSSinglePumps.Items.Item(lst_PvSSinglePumps.SelectedIndex).Value)
                        Else
                            PCIdxs(1) = JctIndexFromTag(chklst_PvSMultiplePumps.CheckedItems.Item(0).Value)
                        End If

                        ' The interstage bleed choice labels its axes from the flow and pressure
                        ' types chosen in their own combos. The other single-pump choice uses the
                        ' fixed entries FlowParameterText(1) and PressureParameterText(1, 2)
                        ' instead.
                        If cmb_PvSCurveType.SelectedIndex = 3 Then 'Pump Interstage Bleed
                            TempGraphTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Interstage Bleed Pump Curve vs. Flow" & " - " & lst_PvSSinglePumps.RENVEVIAListSelectedNameText)
                            TempBottomTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, FlowParameterText(cmb_PVSFlowType.SelectedIndex)) & " (" & cmb_PvSXUnits.RENVEVIAListSelectedNameDisplayText & ")"
                            TempLeftTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, PressureParameterText(cmb_PvSPressureType.SelectedIndex, 2)) & " (" & cmb_PvSYUnits.RENVEVIAListSelectedNameDisplayText & ")"
                        Else
                            ' The "Compressor/Fan Curve vs." prefix is included only when
                            ' PumpCurveExists returns True; otherwise the title starts directly
                            ' with "System Curve".
                            If PumpCurveExists() Then
                                TempGraphTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Compressor/Fan Curve") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "vs.") & " "
                            Else
                                TempGraphTitle = ""
                            End If
                            ' The junction's Number, not its array index, is shown in the title,
                            ' looked up through JctObj with the index that came from the list
                            ' item's tag.
                            TempGraphTitle = TempGraphTitle & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "System Curve") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "for Compressor/Fan") & " " & ToSTR(JctObj(PCIdxs(1)).Number)
                            TempBottomTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, FlowParameterText(1)) & " (" & cmb_PvSXUnits.RENVEVIAListSelectedNameDisplayText & ")"
                            TempLeftTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, PressureParameterText(1, 2))
                            ' Units are appended to the left caption only when the Y unit display
                            ' text is not empty. The bottom caption above always gets its
                            ' parentheses.
                            If Not String.IsNullOrEmpty(cmb_PvSYUnits.RENVEVIAListSelectedNameDisplayText) Then
                                TempLeftTitle = TempLeftTitle & " (" & cmb_PvSYUnits.RENVEVIAListSelectedNameDisplayText & ")"
                            End If

                        End If
                    Else

                        ' PCIdxs is resized to NumPumps + 1 slots so that positions 1 to NumPumps
                        ' can hold one junction index per checked pump.
                        NumPumps = chklst_PvSMultiplePumps.CheckedItems.Count
                        ReDim PCIdxs(NumPumps)
                        j = 0
                        With chklst_PvSMultiplePumps
                            ' All items are scanned and j counts only the checked ones, so the
                            ' indexes land in list order. For example, with items 2, 5 and 6
                            ' checked, j runs 1, 2, 3 and PCIdxs(1..3) take the tags of items 2, 5
                            ' and 6.
                            For i = 0 To .Items.Count - 1
                                If .GetItemChecked(i) Then
                                    j = j + 1
                                    PCIdxs(j) = JctIndexFromTag(chklst_PvSMultiplePumps.Items.Item(i).Value)
                                End If
                            Next
                        End With

                        If PumpCurveExists() Then
                            TempGraphTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Compressor/Fan Curve") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "vs.") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "System Curve")
                        Else
                            TempGraphTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "System Curve")
                        End If

                        ' Up to five pump numbers are listed by name. For example, checked pumps
                        ' numbered 4, 9 and 12 give "... for Compressor/Fans 4, 9, 12". Six or
                        ' more give only the count, e.g. "... for 7 Compressor/Fans".
                        If NumPumps <= 5 Then
                            TempGraphTitle = TempGraphTitle & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "for Compressor/Fans") & " " & ToSTR(JctObj(PCIdxs(1)).Number)
                            For i = 2 To NumPumps
                                TempGraphTitle = TempGraphTitle & ", " & ToSTR(JctObj(PCIdxs(i)).Number)
                            Next i
                        Else
                            ' In this branch the word " for " is joined as literal text, while the
                            ' label after the count is looked up through GetLangString.
                            TempGraphTitle = TempGraphTitle & " for " & ToSTR(NumPumps) & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Compressor/Fans")

                        End If

                        TempBottomTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, FlowParameterText(1)) & " (" & cmb_PvSXUnits.RENVEVIAListSelectedNameDisplayText & ")"
                        TempLeftTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, PressureParameterText(1, 2))
                        If Not String.IsNullOrEmpty(cmb_PvSYUnits.RENVEVIAListSelectedNameDisplayText) Then
                            TempLeftTitle = TempLeftTitle & " (" & cmb_PvSYUnits.RENVEVIAListSelectedNameDisplayText & ")"
                        End If

                    End If

                Case formusageEnum.formusageGraphSystemCurve
                    ' With no junctions in the list there is nothing to name, so the method leaves
                    ' every caption unchanged.
                    If cmb_SystemJunctions.Items.Count = 0 Then Return

                    'One Pump Curve is selected - and it is at the selected junction
                    With cmb_SystemJunctions
                        ' The selected item's tag is turned into a junction index, and that index
                        ' then supplies the junction Number shown in the title.
                        JctIdx = JctIndexFromTag(cmb_SystemJunctions.Items(.SelectedIndex).Value)
                    End With

                    TempGraphTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "System Curve") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "for Junction") & " " & ToSTR(JctObj(JctIdx).Number)
                    TempBottomTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, FlowParameterText(1)) & " (" & cmb_SystemXUnits.RENVEVIAListSelectedNameDisplayText & ")"
                    TempLeftTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, PressureParameterText(1, 2))
                    If Not String.IsNullOrEmpty(cmb_SystemYUnits.RENVEVIAListSelectedNameDisplayText) Then
                        TempLeftTitle = TempLeftTitle & " (" & cmb_SystemYUnits.RENVEVIAListSelectedNameDisplayText & ")"
                    End If

                Case formusageEnum.formusageTransientWHPipeData

                Case formusageEnum.formusageTransientWHJctData
                    With cmb_TransientJunctionsParameter
                        ' The parameter name comes from the junction transient graph table,
                        ' indexed by the selected value. It is used as it stands, without a
                        ' GetLangString lookup, in both the title and the left caption.
                        TempStr = JctTransGraphOutputParams(cmb_TransientJunctionsParameter.RENVEVIAListSelectedValue).OutputCtrlName
                    End With
                    TempGraphTitle = TempStr & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "vs.") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time")
                    TempBottomTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time")
                    ' Time units are appended only when UnitsExist accepts the X unit text. The
                    ' same check guards the Y units below.
                    If UnitsExist(cmb_TransientJunctionsXUnits.RENVEVIAListSelectedNameDisplayText) Then
                        TempBottomTitle = TempBottomTitle & " " & AddParen(cmb_TransientJunctionsXUnits.RENVEVIAListSelectedNameDisplayText, False)
                    End If
                    TempLeftTitle = TempStr
                    If UnitsExist(cmb_TransientJunctionsYUnits.RENVEVIAListSelectedNameDisplayText) Then
                        TempLeftTitle = TempLeftTitle & " " & AddParen(cmb_TransientJunctionsYUnits.RENVEVIAListSelectedNameDisplayText, False)
                    End If

                Case formusageEnum.formusageGraphProfile
                    ' The selected item's value indexes PipeProfileParameters. The Description
                    ' found there is the lookup key for the translated caption.
                    TempStr = PipeProfileParameters(cmb_ProfileParameters.SelectedItem.value).Description
                    TempGraphTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, TempStr) & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "vs.") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Flow Length")
                    TempLeftTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, TempStr)

                    If Not String.IsNullOrEmpty(cmb_ProfileYUnits.RENVEVIAListSelectedNameDisplayText) Then
                        TempLeftTitle = TempLeftTitle & " (" & cmb_ProfileYUnits.RENVEVIAListSelectedNameDisplayText & ")"
                    End If

                    TempBottomTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Flow Length") & " (" & cmb_ProfileXUnits.RENVEVIAListSelectedNameDisplayText & ")"
                    ' A second profile parameter is drawn only when the Y2 combo's selected value
                    ' is above -1. Only then is TempRightTitle set, from the translated
                    ' description plus the Y2 unit name text.
                    If cmb_ProfileParametersY2.RENVEVIAListSelectedValue > -1 Then

                        TempStr = PipeProfileParameters(cmb_ProfileParametersY2.RENVEVIAListSelectedValue).Description
                        TempStr = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, TempStr)
                        TempRightTitle = TempStr
                        If UnitsExist(cmb_ProfileY2Units.RENVEVIAListSelectedNameText) Then
                            TempRightTitle = TempRightTitle & " " & AddParen(cmb_ProfileY2Units.RENVEVIAListSelectedNameText, False)
                        End If
                    End If

                Case formusageEnum.formusageGraphGradeline
                    ' Only the first checked gradeline parameter names the graph and the left
                    ' axis, even when several are checked.
                    TempStr = PipeProfileParameters(chklst_GradelineParameters.CheckedItems.Item(0).Value).Description
                    TempGraphTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, TempStr) & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "vs.") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Flow Length")

                    TempLeftTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, TempStr) & " (" & cmb_GradelineYUnits.RENVEVIAListSelectedNameDisplayText & ")"
                    TempBottomTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Flow Length") & " (" & cmb_GradelineXUnits.RENVEVIAListSelectedNameDisplayText & ")"

                Case formusageEnum.formusageGraphSolutions
                    ' Selected index 0 reads the parameter name from the pipe output table. Any
                    ' other index reads it from the junction output table, and the X axis becomes
                    ' the junction number.
                    If cmb_SolutionsComponentsFilter.SelectedIndex = 0 Then 'Pipes Tab
                        With chklst_SolutionsParameters
                            ' The first checked solutions parameter indexes the output table. Its
                            ' OutputCtrlName is used untranslated for both the title and the left
                            ' caption.
                            TempStr = PipeOutputParams(chklst_SolutionsParameters.CheckedItems.Item(0).Value).OutputCtrlName
                        End With
                        TempGraphTitle = TempStr & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "vs.") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Pipe Number")
                        TempBottomTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Pipe Number")
                    Else
                        With chklst_SolutionsParameters
                            TempStr = JctOutputParams(chklst_SolutionsParameters.CheckedItems.Item(0).Value).OutputCtrlName
                        End With
                        TempGraphTitle = TempStr & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "vs.") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Junction Number")
                        TempBottomTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Junction Number")
                    End If
                    ' The left caption gets its unit suffix only when the solutions Y unit text is
                    ' not empty.
                    TempLeftTitle = TempStr
                    If Not String.IsNullOrEmpty(cmb_SolutionsYUnits.RENVEVIAListSelectedNameDisplayText) Then
                        TempLeftTitle = TempLeftTitle & " (" & cmb_SolutionsYUnits.RENVEVIAListSelectedNameDisplayText & ")"
                    End If


                Case formusageEnum.formusageTransientXTSData
                    ' With no Y parameter selected there is no name to show, so the method returns
                    ' and leaves all captions unchanged.
                    If cmb_XTSParameterY.SelectedIndex < 0 Then Return
                    TNum = cmb_XTSParameterY.Items.Item(cmb_XTSParameterY.SelectedIndex).Value
                    ' The object type chosen in cmb_XTSTypes picks which of the six output tables
                    ' TNum indexes. A type not listed here leaves TempStr unchanged.
                    Select Case CType(cmb_XTSTypes.Items.Item(cmb_XTSTypes.SelectedIndex).Value, objtypesEnum)
                        Case objtypesEnum.objtypePipeTransient
                            TempStr = PipeTransOutputParams(TNum).OutputCtrlName
                        Case objtypesEnum.objtypeJctTransient
                            TempStr = JctTransOutputParams(TNum).OutputCtrlName
                        Case objtypesEnum.objtypePumpTransient
                            TempStr = PumpTransSumOutputParams(TNum).OutputCtrlName
                        Case objtypesEnum.objtypeValveTransient
                            TempStr = ValveTransSumOutputParams(TNum).OutputCtrlName
                        Case objtypesEnum.objtypeHexTransient
                            TempStr = HexTransSumOutputParams(TNum).OutputCtrlName
                        Case objtypesEnum.objtypeTankTransient
                            TempStr = TankTransSumOutputParams(TNum).OutputCtrlName
                    End Select

                    ' Y2Str stays empty unless a second parameter is selected. The final title is
                    ' chosen from it below.
                    Dim Y2Str As String = ""
                    TempGraphTitle = TempStr
                    TempBottomTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time")
                    If UnitsExist(cmb_XTSXUnits.RENVEVIAListSelectedNameDisplayText) Then
                        TempBottomTitle = TempBottomTitle & " " & AddParen(cmb_XTSXUnits.RENVEVIAListSelectedNameDisplayText, False)
                    End If

                    TempLeftTitle = TempStr
                    If UnitsExist(cmb_XTSYUnits.RENVEVIAListSelectedNameDisplayText) Then
                        TempLeftTitle = TempLeftTitle & " " & AddParen(cmb_XTSYUnits.RENVEVIAListSelectedNameDisplayText, False)
                    End If

                    ' A selected value of -1 means no second Y parameter. In that case
                    ' TempRightTitle is not assigned and Y2Str stays empty.
                    If cmb_XTSParameterY2.RENVEVIAListSelectedValue <> -1 Then

                        With cmb_XTSParameterY2
                            ' The second parameter is looked up in the same object-type table as
                            ' the first, since both come from the single type chosen in
                            ' cmb_XTSTypes.
                            TNum = cmb_XTSParameterY2.Items.Item(.SelectedIndex).Value

                            Select Case CType(cmb_XTSTypes.Items.Item(cmb_XTSTypes.SelectedIndex).Value, objtypesEnum)
                                Case objtypesEnum.objtypePipeTransient
                                    TempStr = PipeTransOutputParams(TNum).OutputCtrlName
                                Case objtypesEnum.objtypeJctTransient
                                    TempStr = JctTransOutputParams(TNum).OutputCtrlName
                                Case objtypesEnum.objtypePumpTransient
                                    TempStr = PumpTransSumOutputParams(TNum).OutputCtrlName
                                Case objtypesEnum.objtypeValveTransient
                                    TempStr = ValveTransSumOutputParams(TNum).OutputCtrlName
                                Case objtypesEnum.objtypeHexTransient
                                    TempStr = HexTransSumOutputParams(TNum).OutputCtrlName
                                Case objtypesEnum.objtypeTankTransient
                                    TempStr = TankTransSumOutputParams(TNum).OutputCtrlName
                            End Select
                        End With
                        Y2Str = TempStr
                        TempRightTitle = TempStr
                        If UnitsExist(cmb_XTSY2Units.RENVEVIAListSelectedNameDisplayText) Then
                            TempRightTitle = TempRightTitle & " " & AddParen(cmb_XTSY2Units.RENVEVIAListSelectedNameDisplayText, False)
                        End If
                    End If
                    ' One parameter gives "A vs. Time"; two give "A, B vs. Time". For example,
                    ' with a second parameter the title becomes the Y name, a comma, the Y2 name,
                    ' then "vs. Time".
                    If Y2Str = "" Then
                        TempGraphTitle = TempGraphTitle & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "vs.") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time")
                    Else
                        TempGraphTitle = TempGraphTitle & ", " & Y2Str & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "vs.") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time")
                    End If

                Case formusageEnum.formusageGraphSlurrySystemCurve
                    ' And binds tighter than Or in Visual Basic, so this reads as Count = 1 Or
                    ' (Count = 2 And box checked). For example, two series with the water box
                    ' checked give "System Curve", but two series with it unchecked give "Pump vs.
                    ' System Curve". The caption depends on the series already on the chart, so it
                    ' reflects the chart's state when called.
                    If FORMGraph.GRA_Data.Series.Count = 1 Or FORMGraph.GRA_Data.Series.Count = 2 And chk_SlurryShowWaterCurve.CheckState = CheckState.Checked Then
                        TempGraphTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "System Curve")
                    Else
                        TempGraphTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Pump vs. System Curve")
                    End If

                    ' Option Compare Text makes these case-insensitive matches on the combo text.
                    ' Text matching none of the four leaves TempBottomTitle as it was.
                    Select Case cmb_SlurryFlowParameter.Text
                        Case "Mass Flowrate"
                            TempBottomTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, FlowParameterText(1)) & " (" & cmb_SlurryXUnits.RENVEVIAListSelectedNameDisplayText & ")"
                        Case "Velocity"
                            TempBottomTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, FlowParameterText(2)) & " (" & cmb_SlurryXUnits.RENVEVIAListSelectedNameDisplayText & ")"
                        Case "Volumetric Flowrate"
                            TempBottomTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, FlowParameterText(0)) & " (" & cmb_SlurryXUnits.RENVEVIAListSelectedNameDisplayText & ")"
                        Case "8V/D"
                            ' The 8V/D option reuses the selected X unit and adds "^-1" inside the
                            ' parentheses, e.g. a unit "s" yields "(s^-1)".
                            TempBottomTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "8V/D") & " (" & cmb_SlurryXUnits.RENVEVIAListSelectedNameDisplayText & "^-1)"
                    End Select

                    ' The pressure combo's visible text serves directly as the GetLangString
                    ' lookup key for the left caption.
                    TempStr = cmb_SlurryPressureParameter.Text
                    TempLeftTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, TempStr) & " (" & cmb_SlurryYUnits.RENVEVIAListSelectedNameDisplayText & ")"

                Case formusageEnum.formusageTransientWHForceData
                    ' The word "Force" is looked up for the graph title, but the left caption uses
                    ' it as it stands. Units come from the plain Text of the force unit combos
                    ' rather than the list display text.
                    TempStr = "Force"
                    TempGraphTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, TempStr) & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "vs.") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time")
                    TempBottomTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time")
                    If UnitsExist(cmb_XUnits_Forces.Text) Then
                        TempBottomTitle = TempBottomTitle & " " & AddParen(cmb_XUnits_Forces.Text, False)
                    End If

                    TempLeftTitle = TempStr
                    If UnitsExist(cmb_YUnits_Forces.Text) Then
                        TempLeftTitle = TempLeftTitle & " " & AddParen(cmb_YUnits_Forces.Text, False)
                    End If
                Case formusageEnum.formusagePFA
                    ' In this frequency analysis mode the left caption is "Amplitude Peak-to-Peak"
                    ' plus units built from the pressure and flow unit combos.
                    TempStr = "Acoustical Frequency Analysis"
                    TempGraphTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, TempStr)
                    TempBottomTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Frequency (Hz)")
                    TempLeftTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Amplitude Peak-to-Peak")

                    ' Flow units are considered only when pressure units exist. Both together form
                    ' a ratio, e.g. "psi" and "gpm" are passed to AddParen as "psi/gpm", while
                    ' flow units alone add nothing.
                    If UnitsExist(cmb_PFAPressureUnits.RENVEVIAListSelectedNameDisplayText) Then
                        If UnitsExist(cmb_PFAFlowUnits.RENVEVIAListSelectedNameDisplayText) Then
                            TempLeftTitle = TempLeftTitle & " " & AddParen(cmb_PFAPressureUnits.RENVEVIAListSelectedNameDisplayText & "/" & cmb_PFAFlowUnits.RENVEVIAListSelectedNameDisplayText, False)

                        Else
                            TempLeftTitle = TempLeftTitle & " " & AddParen(cmb_PFAPressureUnits.RENVEVIAListSelectedNameDisplayText, False)

                        End If
                    End If

                ' Same captions as the frequency analysis mode above, except that only the
                ' pressure units are ever appended to the left caption.
                Case formusageEnum.formusageForceFrequencyData
                    TempStr = "Acoustical Frequency Analysis"
                    TempGraphTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, TempStr)
                    TempBottomTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Frequency (Hz)")
                    TempLeftTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Amplitude Peak-to-Peak")

                    If UnitsExist(cmb_PFAPressureUnits.RENVEVIAListSelectedNameDisplayText) Then
                        TempLeftTitle = TempLeftTitle & " " & AddParen(cmb_PFAPressureUnits.RENVEVIAListSelectedNameDisplayText, False)
                    End If

            End Select

        Catch ex As Exception
            ' Any exception in a branch is caught here and its full text goes to MsgBoxtoErrorMsg.
            ' The captions assigned before the failure keep their new values, and the rest keep
            ' their old ones.
            MsgBoxtoErrorMsg(ex.ToString)
        End Try

    End Sub

End Class
