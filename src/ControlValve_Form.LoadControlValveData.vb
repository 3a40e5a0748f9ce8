' Fills the control valve junction form from the junction's control valve data so the user sees
' and can edit what is stored. The single routine clears the grids and option groups, then sets
' each section from the valve record. The sections run in order: valve and control type, control
' value, failure actions, loss model, percent-open table, transient tables, event triggers, sizing
' and cost. Last come the data shared by all junctions, the custom junction list and the design
' alert checklist. Stored values take part only in their own section, and a negative enumeration
' value is treated as unset. Option Compare Text makes string comparisons here case-insensitive,
' so unit strings such as the stored and preferred time units match regardless of letter case.
Option Compare Text

#Region "Imports"
Imports C1.Win.C1FlexGrid
#End Region

Partial Friend Class ControlValve_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm, Junction_Mod.iCommonJunctionTransientform
#Region "ControlValveData"
    ''' <summary>
    ''' Only shows data and does not save any of it. The valve record is read before
    ''' LoadCommonJctData is called, and the tab indicator checks run last so they see the finished
    ''' controls.
    ''' </summary>
    Private Sub Load_ControlValveData()
        Dim i As Integer
        Dim TransientID As Integer
        Dim CVData As ControlValve
        Dim TransData As RawDataSet
        Dim Index As Integer
        Dim Change As Boolean
        Dim Units As String

        ' Run-time errors are ignored only in EXE_Mode. Otherwise any failed step raises an error
        ' and the rest of the form is left partly loaded.
        If EXE_Mode Then On Error Resume Next

        ' ClearFlags.Content empties the cells but keeps the grid layout, so rows left from the
        ' last junction shown in this form cannot mix with the rows loaded below.
        GRD_ControlTransientData_FirstTransient.Clear(ClearFlags.Content)
        GRD_ControlTransientData_SecondTransient.Clear(ClearFlags.Content)
        GRD_FailureTransientData_ClosingTransient.Clear(ClearFlags.Content)
        GRD_FailureTransientData_OpeningTransient.Clear(ClearFlags.Content)
        GRD_PctOpen.Clear(ClearFlags.Content)
        SetupJctName(Me)

        ' Connected pipe labels are set only for a positive junction index. For zero or below the
        ' labels keep their current text.
        If CurrentJctIndex > 0 Then SetConnectedPipeLabels()

        ' Reset first, so a junction with no custom name never keeps the snapshot built for the
        ' one shown before. For a custom junction it holds the type data built as the form opens.
        OriginalCustomData = ""
        If Not EmptyString(FormJctObj.CustomName) Then
            SetCustomCombo(Me)
            OriginalCustomData = FormJctObj.JControlValve.BuildJctTypeData(True)
        End If

        ' All later reads come through this local reference until it is released near the end.
        CVData = FormJctObj.JControlValve
        TXT_Control.Text = ""
        TXT_ID.Text = ""
        TXT_Xt.Text = ""
        Load_Temperature_Units(CMB_InitialTemperatureUnits)
        ' Every option button in the frame is cleared first, so a valve type outside the four
        ' listed cases leaves no option checked.
        ClearOptions(FRM_ValveType)

        Select Case CVData.ValveType
            Case ValveType.PRV : OPT_ValveType_PRV.Checked = True
            Case ValveType.PSV : OPT_ValveType_PSV.Checked = True
            Case ValveType.FCV : OPT_ValveType_FCV.Checked = True
            Case ValveType.PDCV : OPT_ValveType_PDCV.Checked = True
        End Select

        ' The test relies on enumeration order: stagnation or static options are set only for
        ' valve types whose value is at most PSV's.
        If CVData.ValveType <= ValveType.PSV Then
            Select Case CVData.Stagnation
                Case StagnationFlag.Stagnation : OPT_Stagnation_Stagnation.Checked = True
                Case StagnationFlag.Static : OPT_Stagnation_Static.Checked = True
            End Select
        End If

        ClearOptions(FRM_Control)

        ' Only a flow control valve keeps its stored head or pressure control type. Every other
        ' valve type shows the pressure option.
        If CVData.ValveType = ValveType.FCV Then
            Select Case CVData.ControlType
                Case ControlType.Head : OPT_ControlType_Head.Checked = True
                Case ControlType.Pressure : OPT_ControlType_Pressure.Checked = True
            End Select
        Else
            OPT_ControlType_Pressure.Checked = True
        End If

        ' For pressure-based valves, the preferred pressure units are selected first and then the
        ' stored units. If the stored units cannot be selected, the preferred ones stay shown. The
        ' control value is written only when the second call returns True, so a number never
        ' appears beside units it was not stored in.
        If (CVData.ValveType <= ValveType.PSV Or CVData.ValveType = ValveType.PDCV) And UnitsExist(CVData.ControlUnits) Then
            Units = ComponentData.GetPreferredPressureUnits(ComponentData.ParameterData.PressureType, False)
            Change = Change_ComboBox_ListIndex(CMB_ControlUnits, Units, False, False, False)
            Change = Change_ComboBox_ListIndex(CMB_ControlUnits, CVData.ControlUnits, False, False, False)
            If Change Then TXT_Control.Text = ToSTR(CVData.ControlValue)
        ElseIf CVData.ValveType = ValveType.FCV And UnitsExist(CVData.ControlUnits) Then
            '** Head or Flowrate
            Change = Change_ComboBox_ListIndex(CMB_ControlUnits, CVData.ControlUnits, False, False, False)
            If Change Then TXT_Control.Text = ToSTR(CVData.ControlValue)
        Else
            ' When no control units are stored, the control text stays empty and the pressure
            ' option is checked.
            OPT_ControlType_Pressure.Checked = True
        End If

        '** Special Condition
        If GetAppNumber("") = 1 OrElse GetAppNumber("") = 6 Then
            OPT_SpecialCondition_NeverControl.Visible = False
            With FRM_SpecialCondition
                .Height -= (OPT_SpecialCondition_NeverControl.Height + 10)
            End With
        Else
            OPT_SpecialCondition_NeverControl.Enabled = True
        End If

        ' These two check boxes are always set from the record, whatever the valve type.
        SetCheckBox(CHK_AlwaysControl, CVData.AlwaysControl)
        SetCheckBox(CHK_DefaultFailure, CVData.UseDefaultFailureAction)

        ' The separate inlet and outlet failure options are set only when the default failure
        ' action is off. With the default on, those option buttons are not touched here.
        If CVData.UseDefaultFailureAction = False Then
            ' A negative stored action counts as unset and shows as open fully. A non-negative
            ' value outside the two listed cases checks nothing.
            If CVData.FailureActionInlet >= 0 Then
                Select Case CVData.FailureActionInlet
                    Case FailureAction.OpenFully : OPT_FailureInlet_OpenFully.Checked = True
                    Case FailureAction.Close : OPT_FailureInlet_Close.Checked = True
                End Select
            Else : OPT_FailureInlet_OpenFully.Checked = True
            End If

            If CVData.FailureActionOutlet >= 0 Then
                Select Case CVData.FailureActionOutlet
                    Case FailureAction.OpenFully : OPT_FailureOutlet_OpenFully.Checked = True
                    Case FailureAction.Close : OPT_FailureOutlet_Close.Checked = True
                End Select
            Else : OPT_FailureOutlet_OpenFully.Checked = True
            End If
        End If

        '** If Pressure Sustaining Pressure Drop Control
        If CVData.ControlType <> ControlType.PressureDrop Then
            ClearOptions(FRM_Loss)
            TXT_Loss.Text = ""
            TXT_LossSourceFixed.Text = ""
            Select Case CVData.LossType
                Case LossType_CvKv.None : OPT_Loss_None.Checked = True
                Case LossType_CvKv.Cv : OPT_Loss_Cv.Checked = True
                Case LossType_CvKv.KvConstant : OPT_Loss_KvConstant.Checked = True
                Case LossType_CvKv.K : OPT_Loss_K.Checked = True
            End Select
            ' Cv and Kv constant losses decide between a fixed value and the percent-open table. A
            ' K loss goes straight to the loss text box.
            Select Case CVData.LossType
                Case LossType_CvKv.Cv, LossType_CvKv.KvConstant
                    ' Fixed loss is chosen only when the table flag is zero and the loss is
                    ' positive. For example, flag 0 with loss 0 selects the table option and
                    ' leaves the fixed text empty.
                    If CVData.CvKvFromTable = 0 And CVData.FullOpenLoss > 0 Then
                        TXT_LossSourceFixed.Text = ToSTR(CVData.FullOpenLoss)
                        OPT_FixedLoss.Checked = True
                    Else
                        OPT_FromOpenPctTable.Checked = True
                    End If

                    ' Xt is shown only when positive. The ID is shown only when its stored units
                    ' could be selected in the combo.
                    If CVData.FullOpenXt > 0 Then TXT_Xt.Text = CVData.FullOpenXt
                    If UnitsExist(CVData.IDUnits) Then
                        Change = Change_ComboBox_ListIndex(CMB_IDUnits, CVData.IDUnits, False, False, False)
                        If Change Then TXT_ID.Text = CVData.ID
                    End If
                Case LossType_CvKv.K
                    TXT_Loss.Text = ToSTR(CVData.FullOpenLoss)
            End Select
        End If

        ' Headers are written before the data so that row 0 holds titles and data rows start at 1.
        LoadPctOpenGridHeaders(False)

        With CVData.OpenPctInfo
            ' The grid is sized to the stored point count. Each point i fills row i: column 1 gets
            ' the X value, and columns 2 to 4 get Y groups 1 to 3.
            ResetMaxGridRowsOnDataLoad(GRD_PctOpen, .NumDataPoints, 1, True)
            For i = 1 To .NumDataPoints
                GRD_PctOpen.TextMatrix(i, 1) = ToSTR(.XValue(i))
                ' A Y value at or below the special output flag from GetSpecialOutputFlags(0,
                ' True) marks an empty entry and is shown as a blank cell, not as a number.
                If .YValue(i, 1) > GetSpecialOutputFlags(0, True) Then
                    GRD_PctOpen.TextMatrix(i, 2) = ToSTR(.YValue(i, 1))
                Else
                    GRD_PctOpen.TextMatrix(i, 2) = ""
                End If

                If .YValue(i, 2) > GetSpecialOutputFlags(0, True) Then
                    GRD_PctOpen.TextMatrix(i, 3) = ToSTR(.YValue(i, 2))
                Else
                    GRD_PctOpen.TextMatrix(i, 3) = ""
                End If

                If .YValue(i, 3) > GetSpecialOutputFlags(0, True) Then
                    GRD_PctOpen.TextMatrix(i, 4) = ToSTR(.YValue(i, 3))
                Else
                    GRD_PctOpen.TextMatrix(i, 4) = ""
                End If
            Next
            ' The flow area units combo follows the units of Y group 2. The result of this call is
            ' not used.
            Change = Change_ComboBox_ListIndex(CMB_FlowAreaUnits, .YUnits(2), False, False, False)
        End With

        LoadTransientGridHeaders()

        ' Only transients 0 and 1 are visited, so only the two control transient grids are filled
        ' from the record here.
        For TransientID = 0 To 1
            If TransientID > 1 Then Exit For
            Select Case TransientID
                Case 0
                    TransData = CVData.TransientData(0)
                    ResetMaxGridRowsOnDataLoad(GRD_ControlTransientData_FirstTransient, TransData.NumDataPoints, 1, True)
                    With TransData
                        For i = 1 To .NumDataPoints
                            ' Time values already in the preferred units for parameter 24 are
                            ' shown as stored. Any other value is multiplied by the conversion
                            ' factor first. For example, a factor of 0.5 turns a stored 4 into a
                            ' displayed 2.
                            If ComponentData.ParameterData.PreferredUnits(24) = .XUnits Then
                                GRD_ControlTransientData_FirstTransient.TextMatrix(i, 1) = ToSTR(.XValue(i))
                            Else : GRD_ControlTransientData_FirstTransient.TextMatrix(i, 1) = FormatStandard(.XValue(i) * GetConversionFactor(24, .XUnits, ComponentData.ParameterData.PreferredUnits(24)), True)
                            End If

                            ' Same blank-cell rule as the percent-open table: values not above the
                            ' special flag show as empty.
                            If .YValue(i, 1) > GetSpecialOutputFlags(0, True) Then
                                GRD_ControlTransientData_FirstTransient.TextMatrix(i, 2) = ToSTR(.YValue(i, 1))
                            Else : GRD_ControlTransientData_FirstTransient.TextMatrix(i, 2) = ""
                            End If

                            ' A third column is filled only with valve overrides on, for transient
                            ' 0, and when the data has more than one Y group.
                            If UseControlValveOverrides And TransientID = 0 And .NumYGroups > 1 Then
                                If .YValue(i, 2) > GetSpecialOutputFlags(0, True) Then
                                    GRD_ControlTransientData_FirstTransient.TextMatrix(i, 3) = ToSTR(.YValue(i, 2))
                                Else : GRD_ControlTransientData_FirstTransient.TextMatrix(i, 3) = ""
                                End If
                            End If
                        Next
                    End With

                Case 1
                    TransData = CVData.TransientData(1)
                    ResetMaxGridRowsOnDataLoad(GRD_ControlTransientData_SecondTransient, TransData.NumDataPoints, 1, True)
                    With TransData
                        For i = 1 To .NumDataPoints
                            If ComponentData.ParameterData.PreferredUnits(24) = .XUnits Then
                                GRD_ControlTransientData_SecondTransient.TextMatrix(i, 1) = ToSTR(.XValue(i))
                            Else : GRD_ControlTransientData_SecondTransient.TextMatrix(i, 1) = FormatStandard(.XValue(i) * GetConversionFactor(24, .XUnits, ComponentData.ParameterData.PreferredUnits(24)), True)
                            End If

                            If .YValue(i, 1) > GetSpecialOutputFlags(0, True) Then
                                GRD_ControlTransientData_SecondTransient.TextMatrix(i, 2) = ToSTR(.YValue(i, 1))
                            Else : GRD_ControlTransientData_SecondTransient.TextMatrix(i, 2) = ""
                            End If

                            If UseControlValveOverrides And TransientID = 0 And .NumYGroups > 1 Then
                                If .YValue(i, 2) > GetSpecialOutputFlags(0, True) Then
                                    GRD_ControlTransientData_SecondTransient.TextMatrix(i, 3) = ToSTR(.YValue(i, 2))
                                Else : GRD_ControlTransientData_SecondTransient.TextMatrix(i, 3) = ""
                                End If
                            End If
                        Next
                    End With

                Case 2
                    TransData = CVData.TransientData(2)
                    ResetMaxGridRowsOnDataLoad(GRD_FailureTransientData_ClosingTransient, TransData.NumDataPoints, 1, True)
                    With TransData
                        For i = 1 To .NumDataPoints
                            If ComponentData.ParameterData.PreferredUnits(24) = .XUnits Then
                                GRD_FailureTransientData_ClosingTransient.TextMatrix(i, 1) = ToSTR(.XValue(i))
                            Else : GRD_FailureTransientData_ClosingTransient.TextMatrix(i, 1) = FormatStandard(.XValue(i) * GetConversionFactor(24, .XUnits, ComponentData.ParameterData.PreferredUnits(24)), True)
                            End If

                            If .YValue(i, 1) > GetSpecialOutputFlags(0, True) Then
                                GRD_FailureTransientData_ClosingTransient.TextMatrix(i, 2) = ToSTR(.YValue(i, 1))
                            Else : GRD_FailureTransientData_ClosingTransient.TextMatrix(i, 2) = ""
                            End If

                            If UseControlValveOverrides And TransientID = 0 And .NumYGroups > 1 Then
                                If .YValue(i, 2) > GetSpecialOutputFlags(0, True) Then
                                    GRD_FailureTransientData_ClosingTransient.TextMatrix(i, 3) = ToSTR(.YValue(i, 2))
                                Else : GRD_FailureTransientData_ClosingTransient.TextMatrix(i, 3) = ""
                                End If
                            End If
                        Next
                    End With

                Case 3
                    TransData = CVData.TransientData(3)
                    ResetMaxGridRowsOnDataLoad(GRD_FailureTransientData_OpeningTransient, TransData.NumDataPoints, 1, True)
                    With TransData
                        For i = 1 To .NumDataPoints
                            If ComponentData.ParameterData.PreferredUnits(24) = .XUnits Then
                                GRD_FailureTransientData_OpeningTransient.TextMatrix(i, 1) = ToSTR(.XValue(i))
                            Else : GRD_FailureTransientData_OpeningTransient.TextMatrix(i, 1) = FormatStandard(.XValue(i) * GetConversionFactor(24, .XUnits, ComponentData.ParameterData.PreferredUnits(24)), True)
                            End If

                            If .YValue(i, 1) > GetSpecialOutputFlags(0, True) Then
                                GRD_FailureTransientData_OpeningTransient.TextMatrix(i, 2) = ToSTR(.YValue(i, 1))
                            Else : GRD_FailureTransientData_OpeningTransient.TextMatrix(i, 2) = ""
                            End If

                            If UseControlValveOverrides And TransientID = 0 And .NumYGroups > 1 Then
                                If .YValue(i, 2) > GetSpecialOutputFlags(0, True) Then
                                    GRD_FailureTransientData_OpeningTransient.TextMatrix(i, 3) = ToSTR(.YValue(i, 2))
                                Else : GRD_FailureTransientData_OpeningTransient.TextMatrix(i, 3) = ""
                                End If
                            End If
                        Next
                    End With
            End Select
            ' Releases the reference before the next pass, so no pass reuses the previous
            ' transient's record.
            TransData = Nothing

            ' Each control transient's repeat check box is set from the repeat flag at the same
            ' index.
            If TransientID <= 1 Then
                Select Case TransientID
                    Case 0
                        SetCheckBox(CHK_RepeatControlTransient_FirstTransient, CVData.RepeatTransient(TransientID))

                    Case 1
                        SetCheckBox(CHK_RepeatControlTransient_SecondTransient, CVData.RepeatTransient(TransientID))
                End Select
            End If
        Next

        ' Negative values mean unset. They are replaced with absolute values, fixed setpoint and
        ' time start, so exactly one option in each of those groups can be checked below.
        If CVData.PctDependentValues < 0 Then CVData.PctDependentValues = TransientPctOfTime.Absolute
        If CVData.TransientSpecialCondition < 0 Then CVData.TransientSpecialCondition = SetpointSpecCondition.FixedSetpoint
        If CVData.AbsoluteTime < 0 Then CVData.AbsoluteTime = ControlTime.Time

        ' The four option frames are cleared before checking, so each shows only the option chosen
        ' from the record.
        ClearOptions(FRM_ControlTransientData)
        ClearOptions(FRM_ApplyTransient)
        ClearOptions(FRM_Event)
        ClearOptions(FRM_FailureTransientData)

        Select Case CVData.PctDependentValues
            Case TransientPctOfTime.Absolute : OPT_AbsoluteTransient_Absolute.Checked = True
            Case TransientPctOfTime.Relative : OPT_AbsoluteTransient_Relative.Checked = True
        End Select

        ' The failure setting has no default applied. A negative value leaves both of its options
        ' unchecked.
        Select Case CVData.PctDependentValuesFailure
            Case TransientPctOfTime.Absolute : OPT_AbsoluteTransientFailure_Absolute.Checked = True
            Case TransientPctOfTime.Relative : OPT_AbsoluteTransientFailure_Relative.Checked = True
        End Select

        Select Case CVData.AbsoluteTime
            Case ControlTime.Time : OPT_StartTransient_Time.Checked = True
            Case ControlTime.SingleEvent : OPT_StartTransient_Single.Checked = True
            Case ControlTime.Cyclic : OPT_StartTransient_DualCyclic.Checked = True
            Case ControlTime.Periodic : OPT_StartTransient_DualSequential.Checked = True
        End Select

        ' The set point parameter option is always selected on load, whatever the record holds.
        OPT_TransientParameter_SetPoint.Checked = True

        ' Index 0 fills the first event tab and index 1 the second, using the record entries at
        ' the same index.
        For i = 0 To 1
            Select Case i
                Case 0
                    ' And binds tighter than Or, so this reads (i = 0 And time >= SingleEvent) Or
                    ' (i = 1 And time >= Cyclic). The first event is loaded from single event on
                    ' in enumeration order, the second only from cyclic on.
                    If i = 0 And CVData.AbsoluteTime >= ControlTime.SingleEvent Or i = 1 And CVData.AbsoluteTime >= ControlTime.Cyclic Then
                        LoadEventsinCombo(CMB_EventParameter_FirstEvent)
                        ' A negative parameter means no event is stored. The parameter list is
                        ' still loaded but nothing is selected.
                        If CVData.EventParameter(i) >= 0 Then
                            Index = CMB_EventParameter_FirstEvent.RENVEVIAListGetIndex(CVData.EventParameter(i))
                            If Index >= 0 Then CMB_EventParameter_FirstEvent.SelectedIndex = Index
                            ' List position 0 makes the stored operator a multi-condition ID on
                            ' the tab's control. For example, operator 7 becomes "M007".
                            If Index = 0 Then CType(FRM_EventTab_FirstEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID = "M" & Format(CVData.EventOperator(i), "000")
                            Index = CMB_EventOperator_FirstEvent.RENVEVIAListGetIndex(CVData.EventOperator(i))
                            ' For parameters other than the three valve percentage types, an Onset
                            ' operator or one not found in the list is cleared, and the value box
                            ' is marked undefined. The valve percentage parameters keep any
                            ' operator that was found.
                            If CVData.EventParameter(i) <> ConditionType.ValveOpenPct And CVData.EventParameter(i) <> ConditionType.ValveAreaPct And CVData.EventParameter(i) <> ConditionType.ValveFlowPct And (CVData.EventOperator(i) = ConditionOperator.Onset Or Index = -1) Then
                                CMB_EventOperator_FirstEvent.ResetText()
                                CMB_EventOperator_FirstEvent.SelectedIndex = -1
                                ShowControlUndefinedIcon(TXT_EventValue_FirstEvent, ArrowDirection.Right, Nothing, "")
                            Else
                                If Index >= 0 Then CMB_EventOperator_FirstEvent.SelectedIndex = Index
                            End If
                            ' The event value is written only when its stored units could be
                            ' selected.
                            If Change_ComboBox_ListIndex(CMB_EventValueUnits_FirstEvent, CVData.EventValueUnits(i), False, False, False) Then TXT_EventValue_FirstEvent.Text = ToSTR(CVData.EventValue(i))
                            ' Each location and object combo is set only when the stored entry is
                            ' found in its list. Otherwise the combo keeps its current selection.
                            Index = CMB_EventFirstLocation_FirstEvent.RENVEVIAListGetIndex(CVData.EventFirstLocation(i))
                            If Index >= 0 Then CMB_EventFirstLocation_FirstEvent.SelectedIndex = Index
                            Index = CMB_EventFirstObject_FirstEvent.RENVEVIAListGetIndex(CVData.EventFirstObject(i))
                            If Index >= 0 Then CMB_EventFirstObject_FirstEvent.SelectedIndex = Index
                            Index = CMB_EventSecondLocation_FirstEvent.RENVEVIAListGetIndex(CVData.EventSecondLocation(i))
                            If Index >= 0 Then CMB_EventSecondLocation_FirstEvent.SelectedIndex = Index
                            Index = CMB_EventSecondObject_FirstEvent.RENVEVIAListGetIndex(CVData.EventSecondObject(i))
                            If Index >= 0 Then CMB_EventSecondObject_FirstEvent.SelectedIndex = Index
                        End If
                    End If

                Case 1
                    If i = 0 And CVData.AbsoluteTime >= ControlTime.SingleEvent Or i = 1 And CVData.AbsoluteTime >= ControlTime.Cyclic Then
                        LoadEventsinCombo(CMB_EventParameter_SecondEvent)
                        If CVData.EventParameter(i) >= 0 Then
                            Index = CMB_EventParameter_SecondEvent.RENVEVIAListGetIndex(CVData.EventParameter(i))
                            If Index >= 0 Then CMB_EventParameter_SecondEvent.SelectedIndex = Index
                            If Index = 0 Then CType(FRM_EventTab_SecondEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID = "M" & Format(CVData.EventOperator(i), "000")
                            Index = CMB_EventOperator_SecondEvent.RENVEVIAListGetIndex(CVData.EventOperator(i))
                            If CVData.EventParameter(i) <> ConditionType.ValveOpenPct And CVData.EventParameter(i) <> ConditionType.ValveAreaPct And CVData.EventParameter(i) <> ConditionType.ValveFlowPct And (CVData.EventOperator(i) = ConditionOperator.Onset Or Index = -1) Then
                                CMB_EventOperator_SecondEvent.ResetText()
                                CMB_EventOperator_SecondEvent.SelectedIndex = -1
                                ShowControlUndefinedIcon(TXT_EventValue_SecondEvent, ArrowDirection.Right, Nothing, "")
                            Else
                                If Index >= 0 Then CMB_EventOperator_SecondEvent.SelectedIndex = Index
                            End If
                            If Change_ComboBox_ListIndex(CMB_EventValueUnits_SecondEvent, CVData.EventValueUnits(i), False, False, False) Then TXT_EventValue_SecondEvent.Text = ToSTR(CVData.EventValue(i))
                            Index = CMB_EventFirstLocation_SecondEvent.RENVEVIAListGetIndex(CVData.EventFirstLocation(i))
                            If Index >= 0 Then CMB_EventFirstLocation_SecondEvent.SelectedIndex = Index
                            Index = CMB_EventFirstObject_SecondEvent.RENVEVIAListGetIndex(CVData.EventFirstObject(i))
                            If Index >= 0 Then CMB_EventFirstObject_SecondEvent.SelectedIndex = Index
                            Index = CMB_EventSecondLocation_SecondEvent.RENVEVIAListGetIndex(CVData.EventSecondLocation(i))
                            If Index >= 0 Then CMB_EventSecondLocation_SecondEvent.SelectedIndex = Index
                            Index = CMB_EventSecondObject_SecondEvent.RENVEVIAListGetIndex(CVData.EventSecondObject(i))
                            If Index >= 0 Then CMB_EventSecondObject_SecondEvent.SelectedIndex = Index
                        End If
                    End If
            End Select
        Next

        ' When automated sizing is used anywhere, the sizing options are left as they are.
        ' Otherwise they are cleared and set from the record.
        If IsAutomatedSizingUsedAny() Then
        Else
            ClearOptions(FRM_Sizing)
            ' Both the report-only flag and the include-in-optimization flag check the cost report
            ' only option.
            Select Case CVData.OptimizeFlag
                Case OptimizeFlags.NoOptimization : OPT_IncludeCost_DoNotInclude.Checked = True
                Case OptimizeFlags.OptimizeReportOnly : OPT_IncludeCost_CostReportOnly.Checked = True
                Case OptimizeFlags.IncludeInOptimize : OPT_IncludeCost_CostReportOnly.Checked = True
            End Select
        End If

        ' The cost list is filled from the whole junction object, not from the valve record.
        FillJctCostInfo(LST_CostsInfo, FormJctObj)

        ' The valve reference is released before the shared junction data is loaded.
        CVData = Nothing

        LoadCommonJctData(Me)

        ' The custom junction list is not rebuilt while the optimization list is being set.
        If SettingOptimizationList = False Then LoadCustomJcts()

        With FormJctObj
            ' ReDim discards any earlier contents. The stored design alert set IDs are copied into
            ' slots 1 to N, and slot 0 is left unused.
            NumSaveDAIDs = .NumDesignAlerts
            ReDim SaveDAIDs(NumSaveDAIDs)
            For Index = 1 To .NumDesignAlerts
                SaveDAIDs(Index) = .DesignAlertSetID(Index)
            Next

            ' The checklist is filled with every design alert for control valves. Only the
            ' junction's alerts with version 2 or higher are then checked, and lower versions stay
            ' listed but unchecked.
            ComponentData.DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, Componentinfo.ComponentTypes.ControlValve, True)
            For Index = 1 To .NumDesignAlerts
                If .DesignAlertVersion(Index) >= 2 Then
                    ' An alert set ID not found in the list gives a negative index, and that alert
                    ' is skipped.
                    i = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, .DesignAlertSetID(Index))
                    If i >= 0 Then LST_DesignAlerts.SetItemChecked(i, True)
                End If
            Next
        End With

        ' The tab indicators run last so they reflect the controls as filled above.
        CheckTransientOnTab()
        CheckOptionalDataOnTab()
        CheckDesignAlertsOnTab()
    End Sub
#End Region


End Class
