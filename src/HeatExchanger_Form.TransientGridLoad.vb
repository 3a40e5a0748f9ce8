' Builds and fills the heat exchanger form's two transient data grids and the controls that say
' how and when those transients apply. LoadTransientData is the entry point. It clears both grids,
' then calls LoadTransientGridHeaders to size them and write headers chosen by the exchanger type
' in CMB_HeatExchangerType.Tag. It then copies each stored transient table from
' FormJctObj.JHeatExch into its grid. Afterwards it sets the absolute/relative, start-mode and
' special-condition option buttons and, for event start modes, restores the event parameter,
' operator, value, unit, location and object selections. Both methods treat index 0 as the first
' transient and index 1 as the second, each with its own set of controls.
Option Compare Text

Partial Class HeatExchanger_Form
    Inherits System.Windows.Forms.Form

#Region "Class Variables"

#End Region

#Region "Transient Grid"

    ''' <summary>
    ''' Runs the same header setup on each of the two transient grids, so both share one layout; the
    ''' column count and header text depend on the exchanger type and on whether absolute or
    ''' percent-of-steady-state values are selected.
    ''' </summary>
    Private Sub LoadTransientGridHeaders()
        Dim i As Integer
        Dim Counter As Integer
        Dim uaa As Integer
        Dim HeatExchangerType As HexEnum

        ' The exchanger type is read from the combo's Tag rather than its selected item, so the
        ' Tag has to hold the current type before this runs.
        HeatExchangerType = CType(CMB_HeatExchangerType.Tag, HexEnum)

        ' Pass 0 works on the first transient grid and pass 1 on the second; everything inside the
        ' With block applies to whichever grid this pass picked.
        For Transient = 0 To 1
            Dim GRD_TransientData As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
            Select Case Transient
                Case 0
                    GRD_TransientData = GRD_TransientData_FirstTransient
                Case 1
                    GRD_TransientData = GRD_TransientData_SecondTransient
            End Select
            CommonControls.SetGridMaxRows(GRD_TransientData, 1)

            With GRD_TransientData
                'ReSet Headers
                If XTSEnabled = True Then
                    ' The tab is shown here on each pass when XTSEnabled is set, but the
                    ' HexHeatInVariable case below hides it again, and since that runs later in
                    ' the same pass it wins for that type.
                    TAB_Transient.TabVisible = True
                End If
                ' Four columns are the default: data point, time and two values; the single-value
                ' types below drop this to three.
                .Cols = 4
                .set_RowHeight(0, 30)
                .set_TextMatrix(0, 0, "Data" & vbCrLf & "Point")
                .set_TextMatrix(0, 1, "Time" & vbCrLf & "(" & Units_Mod.GetCustomDisplayUnit(eUnitType.Time, ComponentData.ParameterData.PreferredUnits(eUnitType.Time)) & ")")

                'Set column 2 headers (column 3 adjusts as needed)
                Select Case HeatExchangerType
                    ' Each single-value type removes the last column, leaving data point, time and
                    ' one value whose header shows either the chosen display unit or a percent of
                    ' steady state label.
                    Case HexEnum.HexControlledDischargeTempStatic, HexEnum.HexControlledDischargeTempStag
                        .Cols = .Cols - 1
                        If OPT_AbsoluteTransient_Absolute.Checked = True Then
                            .set_TextMatrix(0, 2, "Outlet Temperature " & vbCrLf & "(" & CMB_ThermalUnits_ControlledOutletTemperature.RENVEVIAListSelectedNameDisplayText & ")")
                        Else
                            .set_TextMatrix(0, 2, "% Outlet Temperature of" & vbCrLf & "Steady State")
                        End If
                    Case HexEnum.HexTemperatureStagRise
                        .Cols = .Cols - 1
                        If OPT_AbsoluteTransient_Absolute.Checked = True Then
                            .set_TextMatrix(0, 2, "Temperature Rise " & vbCrLf & "(" & CMB_ThermalUnits_ControlledOutletTemperature.RENVEVIAListSelectedNameDisplayText & ")")
                        Else
                            .set_TextMatrix(0, 2, "% Temperature Rise of" & vbCrLf & "Steady State")
                        End If
                    Case HexEnum.HexEnthalpyStagRise
                        .Cols = .Cols - 1
                        If OPT_AbsoluteTransient_Absolute.Checked = True Then
                            .set_TextMatrix(0, 2, "Enthalpy Rise " & vbCrLf & "(" & CMB_ThermalUnits_ControlledOutletTemperature.RENVEVIAListSelectedNameDisplayText & ")")
                        Else
                            .set_TextMatrix(0, 2, "% Enthalpy Rise of" & vbCrLf & "Steady State")
                        End If
                    Case HexEnum.HexHeatInConstant
                        .Cols = .Cols - 1
                        If OPT_AbsoluteTransient_Absolute.Checked = True Then
                            .set_TextMatrix(0, 2, "Heat Rate " & vbCrLf & "(" & CMB_ThermalUnits_HeatFlowIn.RENVEVIAListSelectedNameDisplayText & ")")
                        Else
                            .set_TextMatrix(0, 2, "% Heat Rate of" & vbCrLf & "Steady State")
                        End If
                    ' The flow exchanger types keep all four columns, with flow rate in column 2
                    ' and inlet temperature in column 3.
                    Case HexEnum.HexParallelFlow, HexEnum.HexCounterFlow, HexEnum.HexCrossFlowBothUnmixed,
                     HexEnum.HexCrossFlowSystemMixed, HexEnum.HexCrossFlowSecondaryMixed,
                     HexEnum.HexShellOnePassTubeTwoPass, HexEnum.HexShellTwoPassTubeFourPass
                        If OPT_AbsoluteTransient_Absolute.Checked = True Then
                            .set_TextMatrix(0, 2, "Flow Rate " & vbCrLf & "(" & CMB_ThermalUnits_FlowRate.RENVEVIAListSelectedNameDisplayText & ")")
                            .set_TextMatrix(0, 3, "Inlet Temperature " & vbCrLf & "(" & CMB_ThermalUnits_InletTemperature.RENVEVIAListSelectedNameDisplayText & ")")
                        Else
                            .set_TextMatrix(0, 2, "% Flow Rate of" & vbCrLf & "Steady State")
                            .set_TextMatrix(0, 3, "% Inlet Temperature of" & vbCrLf & "Steady State")
                        End If
                    ' The variable heat input type also keeps four columns, flow rate against heat
                    ' rate, with units taken from the stored heat exchanger data instead of from
                    ' the form's unit combos.
                    Case HexEnum.HexHeatInVariable
                        TAB_Transient.TabVisible = False
                        If OPT_AbsoluteTransient_Absolute.Checked = True Then
                            ' A HeatRateFlowType of 1 labels the flow column with a mass flow
                            ' unit; any other value labels it with a volume flow unit, both built
                            ' from the same HeatRateFlowUnits value.
                            If FormJctObj.JHeatExch.HeatRateFlowType = 1 Then
                                .set_TextMatrix(0, 2, "Flow Rate " & vbCrLf & "(" & Units_Mod.GetCustomDisplayUnit(eUnitType.MassFlow, FormJctObj.JHeatExch.HeatRateFlowUnits) & ")")
                            Else
                                .set_TextMatrix(0, 2, "Flow Rate " & vbCrLf & "(" & Units_Mod.GetCustomDisplayUnit(eUnitType.VolumeFlow, FormJctObj.JHeatExch.HeatRateFlowUnits) & ")")
                            End If
                            .set_TextMatrix(0, 3, "Heat Rate " & vbCrLf & "(" & Units_Mod.GetCustomDisplayUnit(eUnitType.HeatRate, FormJctObj.JHeatExch.HeatRateCurveUnits) & ")")
                        Else
                            .set_TextMatrix(0, 2, "% Flow Rate of" & vbCrLf & "Steady State")
                            .set_TextMatrix(0, 3, "% Heat Rate of" & vbCrLf & "Steady State")
                        End If
                End Select

                'Set column headers and sizes
                For Counter = 1 To .Rows - 1
                    ' Numbers the data rows from 1 in the first column, so each row label matches
                    ' the data point index used when values are loaded.
                    .set_TextMatrix(Counter, 0, ToSTR(Counter))
                Next
                ' Column 0 is centred and the value columns are right aligned; the loop uses the
                ' column count set above, so it covers three or four columns depending on type.
                For i = 0 To .Cols - 1
                    .set_FixedAlignment(CInt(i), C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom)
                    .set_ColAlignment(CInt(i), If(i = 0, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom,
                                                  C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightBottom))
                Next i
                ' After this automatic sizing, column 2 is widened to 54 if it came out narrower,
                ' so its two-line heading fits.
                CommonControls.SizeGridGenericTopBottomRowsOnly(GRD_TransientData, 10, 0)
                'make sure second column fixed column heading is big enough to display.
                If .get_ColWidth(2) < 54 Then .set_ColWidth(2, 54)

                ' The grid, its frame and its tab get fixed widths on each pass, so the automatic
                ' column sizing above does not change the outer layout.
                DirectCast(GRD_TransientData, Control).Width = 310
                FRM_TransientData.Width = 325
                DirectCast(TAB_TransientData, Control).Width = 320
            End With
        Next Transient
        ' Only the first grid gets this extra first-row setup, and only after both grids have
        ' their headers.
        LoadTransientFirstRow(GRD_TransientData_FirstTransient)
    End Sub

    ''' <summary>
    ''' Copies both stored transient tables into their grids and restores the transient option
    ''' buttons and event selections from FormJctObj.JHeatExch; the grids are cleared and their
    ''' headers rebuilt before any values are written.
    ''' </summary>
    Private Sub LoadTransientData()
        Dim Row As Integer, Transient As Integer
        Dim TempArray As RawDataSet
        Dim NumDataPoints As Integer

        GRD_TransientData_FirstTransient.Clear()
        GRD_TransientData_SecondTransient.Clear()
        LoadTransientGridHeaders()

        With FormJctObj.JHeatExch
            For Transient = 0 To 1
                Dim GRD_TransientData As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
                Select Case Transient
                    Case 0
                        GRD_TransientData = GRD_TransientData_FirstTransient
                        ' Resizes the grid's rows to the table's point count before rows 1 onward
                        ' are filled; row 0 holds the headers.
                        CommonControls.ResetMaxGridRowsOnDataLoad(GRD_TransientData_FirstTransient, .TransientData(Transient).NumDataPoints, 1, True)
                        TempArray = .TransientData(Transient)
                        NumDataPoints = TempArray.NumDataPoints
                        ' XValue and YValue are indexed from 1, matching the grid rows, so point n
                        ' lands in row n.
                        For Row = 1 To NumDataPoints
                            ' Times stored in the preferred time unit are shown as they are;
                            ' otherwise each value is multiplied by the conversion factor and
                            ' formatted, so a stored 2 with a factor of 60 appears as 120.
                            If ComponentData.ParameterData.PreferredUnits(eUnitType.Time) = TempArray.XUnits Then
                                GRD_TransientData_FirstTransient.set_TextMatrix(Row, 1, ToSTR(TempArray.XValue(Row)))
                            Else
                                GRD_TransientData_FirstTransient.set_TextMatrix(Row, 1, FormatStandard(TempArray.XValue(Row) * Units_Mod.GetConversionFactor(eUnitType.Time, TempArray.XUnits, ComponentData.ParameterData.PreferredUnits(eUnitType.Time)), True))
                            End If
                            ' Only values above the threshold returned by GetSpecialOutputFlags(0,
                            ' True) are displayed; any value at or below it leaves the cell blank.
                            If TempArray.YValue(Row, 1) > GetSpecialOutputFlags(0, True) Then
                                GRD_TransientData_FirstTransient.set_TextMatrix(Row, 2, ToSTR(TempArray.YValue(Row, 1)))
                            Else
                                GRD_TransientData_FirstTransient.set_TextMatrix(Row, 2, "")
                            End If
                            ' Column 3 is written only when the table holds a second group of
                            ' values; single-value tables leave it untouched.
                            If TempArray.NumYGroups > 1 Then
                                If TempArray.YValue(Row, 2) > GetSpecialOutputFlags(0, True) Then
                                    GRD_TransientData_FirstTransient.set_TextMatrix(Row, 3, ToSTR(TempArray.YValue(Row, 2)))
                                Else
                                    GRD_TransientData_FirstTransient.set_TextMatrix(Row, 3, "")
                                End If
                            End If
                        Next Row
                        TempArray = Nothing

                        ' The repeat checkbox for this transient is restored from the matching
                        ' RepeatTransient entry.
                        CommonControls.SetCheckBox(CHK_RepeatTransient_FirstTransient, .RepeatTransient(Transient))

                    Case 1
                        GRD_TransientData = GRD_TransientData_SecondTransient
                        ' Same steps as the first transient, applied to the second grid, the data
                        ' at index 1 and the second repeat checkbox.
                        CommonControls.ResetMaxGridRowsOnDataLoad(GRD_TransientData_SecondTransient, .TransientData(Transient).NumDataPoints, 1, True)
                        TempArray = .TransientData(Transient)
                        NumDataPoints = TempArray.NumDataPoints
                        For Row = 1 To NumDataPoints
                            If ComponentData.ParameterData.PreferredUnits(eUnitType.Time) = TempArray.XUnits Then
                                GRD_TransientData_SecondTransient.set_TextMatrix(Row, 1, ToSTR(TempArray.XValue(Row)))
                            Else
                                GRD_TransientData_SecondTransient.set_TextMatrix(Row, 1, FormatStandard(TempArray.XValue(Row) * Units_Mod.GetConversionFactor(eUnitType.Time, TempArray.XUnits, ComponentData.ParameterData.PreferredUnits(eUnitType.Time)), True))
                            End If
                            If TempArray.YValue(Row, 1) > GetSpecialOutputFlags(0, True) Then
                                GRD_TransientData_SecondTransient.set_TextMatrix(Row, 2, ToSTR(TempArray.YValue(Row, 1)))
                            Else
                                GRD_TransientData_SecondTransient.set_TextMatrix(Row, 2, "")
                            End If

                            If TempArray.NumYGroups > 1 Then
                                If TempArray.YValue(Row, 2) > GetSpecialOutputFlags(0, True) Then
                                    GRD_TransientData_SecondTransient.set_TextMatrix(Row, 3, ToSTR(TempArray.YValue(Row, 2)))
                                Else
                                    GRD_TransientData_SecondTransient.set_TextMatrix(Row, 3, "")
                                End If
                            End If
                        Next Row
                        TempArray = Nothing

                        CommonControls.SetCheckBox(CHK_RepeatTransient_SecondTransient, .RepeatTransient(Transient))

                End Select
            Next Transient
            ' Negative stored values are reset to 0 and written back into the stored data, so the
            ' selects below pick the first option. A value above the handled cases leaves its
            ' group with no option checked, because the groups are cleared first. For example,
            ' AbsoluteTime -1 becomes 0 and checks the time option, while 4 checks none.
            If .PctDependentValues < 0 Then .PctDependentValues = 0
            If .TransientSpecialCondition < 0 Then .TransientSpecialCondition = 0
            If .AbsoluteTime < 0 Then .AbsoluteTime = 0
            CommonControls.ClearOptions(FRM_TransientData)
            CommonControls.ClearOptions(FRM_ApplyTransient)
            CommonControls.ClearOptions(FRM_Event)

            ' 0 checks the absolute option and 1 the relative option; LoadTransientGridHeaders
            ' reads this option when it chooses between unit and percent labels.
            Select Case .PctDependentValues
                Case 0 ' Absolute
                    OPT_AbsoluteTransient_Absolute.Checked = True
                Case 1 ' Relative
                    OPT_AbsoluteTransient_Relative.Checked = True
            End Select

            ' AbsoluteTime picks how the transients start; the event loop below also uses it to
            ' decide which event panels are loaded.
            Select Case .AbsoluteTime
                Case 0 ' Time Dependent
                    OPT_StartTransient_Time.Checked = True
                Case 1 ' Single Event for both Transients
                    OPT_StartTransient_Single.Checked = True
                Case 2 ' Cyclic Event for each Transient
                    OPT_StartTransient_DualCyclic.Checked = True
                Case 3 ' Sequential Event for each Transient
                    OPT_StartTransient_DualSequential.Checked = True
            End Select

            Select Case .TransientSpecialCondition
                Case 0 'Calculate Normally; None
                    OPT_ApplyTransient_None.Checked = True
                Case 1 ' Ignore; Steady State Values

                    OPT_ApplyTransient_Ignore.Checked = True
            End Select

            Dim ListIndex As Integer
            ' Event settings are restored only for event-driven starts. The first event needs an
            ' AbsoluteTime of at least 1 and the second at least 2, so with AbsoluteTime 1 only
            ' the first event is restored, and with 2 or 3 both are.
            For Transient = 0 To 1
                Select Case Transient
                    Case 0
                        If (Transient = 0 And .AbsoluteTime >= 1) Or (Transient = 1 And .AbsoluteTime >= 2) Then
                            'first transient parameters and values
                            Call LoadEventsinCombo(CMB_EventParameter_FirstEvent)
                            ' A negative EventParameter skips the restore, so the parameter list
                            ' is filled but no selection is made from stored values.
                            If .EventParameter(Transient) >= 0 Then
                                'first transient parameters and values
                                ListIndex = CMB_EventParameter_FirstEvent.RENVEVIAListGetIndex(.EventParameter(Transient))
                                ' RENVEVIAListGetIndex gives -1 when nothing matches. The selection
                                ' is changed only on a match, so an unmatched value leaves the
                                ' previous selection.
                                If ListIndex >= 0 Then CMB_EventParameter_FirstEvent.SelectedIndex = ListIndex
                                If ListIndex = 0 Then
                                    ' When the first list entry is matched, the multi-condition
                                    ' panel's ID is built from the operator padded to three
                                    ' digits, so an operator of 7 gives "M007".
                                    DirectCast(FRM_EventTab_FirstEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID = "M" & Format(.EventOperator(Transient), "000")
                                End If
                                ' The operator lookup runs before the parameter check so its index
                                ' is ready for either branch.
                                ListIndex = CMB_EventOperator_FirstEvent.RENVEVIAListGetIndex(.EventOperator(Transient))
                                ' For parameters 8, 9 and 10 the operator is selected only on a
                                ' match. For every other parameter, an operator of 2 or an
                                ' unmatched operator clears the combo and marks the value box as
                                ' undefined.
                                Select Case .EventParameter(Transient)
                                    Case 8, 10, 9
                                        If ListIndex >= 0 Then CMB_EventOperator_FirstEvent.SelectedIndex = ListIndex
                                    Case Else
                                        If .EventOperator(Transient) = 2 Or ListIndex = -1 Then
                                            CMB_EventOperator_FirstEvent.ResetText()
                                            CMB_EventOperator_FirstEvent.SelectedIndex = -1
                                            Graphics.ShowControlUndefinedIcon(TXT_EventValue_FirstEvent, ArrowDirection.Right, Nothing, "")
                                        Else
                                            If ListIndex >= 0 Then CMB_EventOperator_FirstEvent.SelectedIndex = ListIndex
                                        End If
                                End Select
                                ' The stored value is written into the text box only when
                                ' Change_ComboBox_ListIndex returns True for the stored units;
                                ' otherwise the box keeps its earlier text.
                                If Change_ComboBox_ListIndex(CMB_EventValueUnits_FirstEvent, .EventValueUnits(Transient), False, False, False) Then TXT_EventValue_FirstEvent.Text = ToSTR(.EventValue(Transient))
                                ' The location and object combos are each selected only when their
                                ' stored value is found, so a miss leaves the earlier selection in
                                ' place.
                                ListIndex = CMB_EventFirstLocation_FirstEvent.RENVEVIAListGetIndex(.EventFirstLocation(Transient))
                                If ListIndex >= 0 Then CMB_EventFirstLocation_FirstEvent.SelectedIndex = ListIndex
                                ListIndex = CMB_EventFirstObject_FirstEvent.RENVEVIAListGetIndex(.EventFirstObject(Transient))
                                If ListIndex >= 0 Then CMB_EventFirstObject_FirstEvent.SelectedIndex = ListIndex
                                ListIndex = CMB_EventSecondLocation_FirstEvent.RENVEVIAListGetIndex(.EventSecondLocation(Transient))
                                If ListIndex >= 0 Then CMB_EventSecondLocation_FirstEvent.SelectedIndex = ListIndex
                                ListIndex = CMB_EventSecondObject_FirstEvent.RENVEVIAListGetIndex(.EventSecondObject(Transient))
                                If ListIndex >= 0 Then CMB_EventSecondObject_FirstEvent.SelectedIndex = ListIndex
                            End If
                        End If
                    Case 1
                        ' Mirrors the first event block, using the second event's controls and the
                        ' values at index 1.
                        If (Transient = 0 And .AbsoluteTime >= 1) Or (Transient = 1 And .AbsoluteTime >= 2) Then
                            Call LoadEventsinCombo(CMB_EventParameter_SecondEvent)
                            If .EventParameter(Transient) >= 0 Then
                                'second transient parameters and values
                                ListIndex = CMB_EventParameter_SecondEvent.RENVEVIAListGetIndex(.EventParameter(Transient))
                                If ListIndex >= 0 Then CMB_EventParameter_SecondEvent.SelectedIndex = ListIndex
                                ' A match on the first list entry sets the second event's
                                ' multi-condition ID the same way; an operator of 12 gives "M012".
                                If ListIndex = 0 Then
                                    DirectCast(FRM_EventTab_SecondEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID = "M" & Format(.EventOperator(Transient), "000")
                                End If
                                ListIndex = CMB_EventOperator_SecondEvent.RENVEVIAListGetIndex(.EventOperator(Transient))
                                Select Case .EventParameter(Transient)
                                    Case 8, 10, 9
                                        If ListIndex >= 0 Then CMB_EventOperator_SecondEvent.SelectedIndex = ListIndex
                                    Case Else
                                        ' As for the first event, parameters other than 8, 9 and
                                        ' 10 clear the operator and flag the value box when the
                                        ' operator is 2 or has no match.
                                        If .EventOperator(Transient) = 2 Or ListIndex = -1 Then
                                            CMB_EventOperator_SecondEvent.ResetText()
                                            CMB_EventOperator_SecondEvent.SelectedIndex = -1
                                            Graphics.ShowControlUndefinedIcon(TXT_EventValue_SecondEvent, ArrowDirection.Right, Nothing, "")
                                        Else
                                            If ListIndex >= 0 Then CMB_EventOperator_SecondEvent.SelectedIndex = ListIndex
                                        End If
                                End Select
                                ' As for the first event, the value text is written only when the
                                ' units combo is set and the call returns True.
                                If Change_ComboBox_ListIndex(CMB_EventValueUnits_SecondEvent, .EventValueUnits(Transient), False, False, False) Then TXT_EventValue_SecondEvent.Text = ToSTR(.EventValue(Transient))
                                ListIndex = CMB_EventFirstLocation_SecondEvent.RENVEVIAListGetIndex(.EventFirstLocation(Transient))
                                If ListIndex >= 0 Then CMB_EventFirstLocation_SecondEvent.SelectedIndex = ListIndex
                                ListIndex = CMB_EventFirstObject_SecondEvent.RENVEVIAListGetIndex(.EventFirstObject(Transient))
                                If ListIndex >= 0 Then CMB_EventFirstObject_SecondEvent.SelectedIndex = ListIndex
                                ListIndex = CMB_EventSecondLocation_SecondEvent.RENVEVIAListGetIndex(.EventSecondLocation(Transient))
                                If ListIndex >= 0 Then CMB_EventSecondLocation_SecondEvent.SelectedIndex = ListIndex
                                ListIndex = CMB_EventSecondObject_SecondEvent.RENVEVIAListGetIndex(.EventSecondObject(Transient))
                                If ListIndex >= 0 Then CMB_EventSecondObject_SecondEvent.SelectedIndex = ListIndex
                            End If
                        End If
                End Select
            Next Transient
        End With
    End Sub

#End Region
End Class
