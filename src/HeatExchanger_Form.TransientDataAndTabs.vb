' Moves transient curve data and event trigger settings between the heat exchanger form and its
' FormJctObj.JHeatExch object, and keeps the transient and event tabs consistent with the chosen
' trigger type. TransferTransientData reads the two transient grids, the absolute/relative,
' trigger and special-condition option buttons, the units combos and the per-event controls into
' the object. UpdateTransGraph copies one grid into TransientData and opens a quick graph of it.
' The StartTransient option handlers share PreviousTransientTriggerType so that event frames are
' rebuilt only when moving to a trigger type that uses more events. The tab click handlers mirror
' each other's selection so the matching event and transient tabs are shown together.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors.Mask.Design
Imports CodeBase.Junction_Mod

Partial Friend Class HeatExchanger_Form
    Inherits System.Windows.Forms.Form

#Region "Curve Data Interface"

    ''' <summary>
    ''' Writes the whole transient setup from the form into FormJctObj.JHeatExch in a fixed order:
    ''' grid data first, then the option-button flags, then Y units (which branch on
    ''' PctDependentValues set just before), then event data (which branches on AbsoluteTime), and
    ''' last the special-condition check, which reads the NumDataPoints filled by the first loop.
    ''' Reordering these blocks would make later steps read stale values.
    ''' </summary>
    Private Sub TransferTransientData() 'CompSetup'
        Dim Idx As Integer
        Dim SysUnitTokens As String
        Dim MyJHeatExch As HeatExchanger

        ' Local reference used to shorten the many assignments below; it is released at the end
        ' without affecting the object itself.
        MyJHeatExch = FormJctObj.JHeatExch

        For Idx = 0 To 1                            'Transfer data in the grid to the transientdata object.  MyJHeatExch.TransientData is an array of RawDataSets.  The numysets property represents the number of independent variables.
            Select Case Idx
                Case 0
                    ' Each transient is cleared and then reloaded from its grid. Row 0 holds the
                    ' header texts and column 1 the X values, so the Y group count is Cols - 2;
                    ' for example, a 4-column grid gives Y columns 2 and 3, which is 2 groups.
                    MyJHeatExch.ClearAllTransientData(Idx, False)
                    MyJHeatExch.TransientData(Idx).ResetNumYGroups(GRD_TransientData_FirstTransient.Cols - 2)
                    MyJHeatExch.TransientData(Idx).TransferDataFromGrid(GRD_TransientData_FirstTransient, 1,
                                                                        GRD_TransientData_FirstTransient.Cols - 2, 1, 0)
                    ' CheckState <> 0 treats both Checked and Indeterminate as repeat on.
                    MyJHeatExch.RepeatTransient(Idx) = CHK_RepeatTransient_FirstTransient.CheckState <> 0
                Case 1
                    MyJHeatExch.ClearAllTransientData(Idx, False)
                    MyJHeatExch.TransientData(Idx).ResetNumYGroups(GRD_TransientData_SecondTransient.Cols - 2)
                    MyJHeatExch.TransientData(Idx).TransferDataFromGrid(GRD_TransientData_SecondTransient, 1,
                                                                        GRD_TransientData_SecondTransient.Cols - 2, 1, 0)
                    MyJHeatExch.RepeatTransient(Idx) = CHK_RepeatTransient_SecondTransient.CheckState <> 0
            End Select
        Next Idx
        ' If neither button is checked, PctDependentValues keeps the value the object already had.
        ' The trigger and special-condition blocks below behave the same way.
        If OPT_AbsoluteTransient_Absolute.Checked Then
            MyJHeatExch.PctDependentValues = 0      'Dependent value flag
        ElseIf OPT_AbsoluteTransient_Relative.Checked Then
            MyJHeatExch.PctDependentValues = 1
        End If
        ' AbsoluteTime receives the trigger code 0 to 3, the same codes
        ' PreviousTransientTriggerType takes in the StartTransient handlers. The event loop below
        ' uses it to decide how many events to store.
        If OPT_StartTransient_Time.Checked Then
            MyJHeatExch.AbsoluteTime = 0            'Transient Trigger Type
        ElseIf OPT_StartTransient_Single.Checked Then
            MyJHeatExch.AbsoluteTime = 1
        ElseIf OPT_StartTransient_DualCyclic.Checked Then
            MyJHeatExch.AbsoluteTime = 2
        ElseIf OPT_StartTransient_DualSequential.Checked Then
            MyJHeatExch.AbsoluteTime = 3
        End If

        ' Only the None and Ignore buttons are read here, giving 0 or 1. A nonzero value may still
        ' be reset to 0 at the end when neither transient has points.
        If OPT_ApplyTransient_None.Checked Then
            MyJHeatExch.TransientSpecialCondition = 0   'Transient condition flag
        ElseIf OPT_ApplyTransient_Ignore.Checked Then
            MyJHeatExch.TransientSpecialCondition = 1
        End If

        '==========Assign Units===========
        'First transient
        If MyJHeatExch.PctDependentValues = 0 Then
            ' With absolute values, the Y units come from the unit combos that match the exchanger
            ' type held in CMB_HeatExchangerType.Tag. Types not listed leave both at "None".
            Dim SystemUnits_1 As String = "None"
            Dim SystemUnits_2 As String = "None"

            Select Case CType(CMB_HeatExchangerType.Tag, HexEnum)
                Case HexEnum.HexControlledDischargeTempStatic, HexEnum.HexControlledDischargeTempStag, HexEnum.HexEnthalpyStagRise
                    SystemUnits_1 = CMB_ThermalUnits_ControlledOutletTemperature.Text
                Case HexEnum.HexTemperatureStagRise
                    SystemUnits_1 = CMB_ThermalUnits_ControlledOutletTemperature.Text

                Case HexEnum.HexHeatInConstant
                    SystemUnits_1 = CMB_ThermalUnits_HeatFlowIn.Text

                ' The flow-type exchangers have two dependent columns, so the second Y group gets
                ' the inlet temperature units as well.
                Case HexEnum.HexParallelFlow, HexEnum.HexCounterFlow, HexEnum.HexCrossFlowBothUnmixed, HexEnum.HexCrossFlowSystemMixed, HexEnum.HexCrossFlowSecondaryMixed,
                    HexEnum.HexShellOnePassTubeTwoPass, HexEnum.HexShellTwoPassTubeFourPass
                    SystemUnits_1 = CMB_ThermalUnits_FlowRate.Text
                    SystemUnits_2 = CMB_ThermalUnits_InletTemperature.Text


                ' Variable heat input reads its units from the object's own properties rather than
                ' from a combo on this form.
                Case HexEnum.HexHeatInVariable
                    SystemUnits_1 = FormJctObj.JHeatExch.HeatRateFlowUnits

                    'kg/s, percent, etc.
                    SystemUnits_2 = FormJctObj.JHeatExch.HeatRateCurveUnits  'kJ/s or kW only
            End Select
            ' Each unit is written only when CommonStrings.UnitsExist accepts it; otherwise YUnits
            ' keeps its earlier value. Both transients receive the same units whatever the trigger
            ' type, so the second transient is labeled even while its tab is hidden.
            If CommonStrings.UnitsExist(SystemUnits_1) Then
                MyJHeatExch.TransientData(0).YUnits(1) = SystemUnits_1
                MyJHeatExch.TransientData(1).YUnits(1) = SystemUnits_1
            End If
            If CommonStrings.UnitsExist(SystemUnits_2) Then
                MyJHeatExch.TransientData(0).YUnits(2) = SystemUnits_2
                MyJHeatExch.TransientData(1).YUnits(2) = SystemUnits_2
            End If
        Else
            ' Relative values are always stored as percent. The second Y group is labeled only
            ' when the first grid has more than three columns (two Y columns), and that one test
            ' is used for both transients.
            MyJHeatExch.TransientData(0).YUnits(1) = "Percent"
            MyJHeatExch.TransientData(1).YUnits(1) = "Percent"
            If GRD_TransientData_FirstTransient.Cols > 3 Then
                MyJHeatExch.TransientData(0).YUnits(2) = "Percent"
                MyJHeatExch.TransientData(1).YUnits(2) = "Percent"
            End If
        End If

        'Now assign event data to the jheatexch object & transient data
        'Assign event data from the controls ie:textboxes & comboboxes to to the jheatexch object.
        For Idx = 0 To 1
            ' Event 0 is stored for trigger codes 1 to 3 and event 1 only for codes 2 and 3. With
            ' time triggering (0), the object's event fields keep their previous contents.
            If (Idx = 0 And MyJHeatExch.AbsoluteTime >= 1) Or (Idx = 1 And MyJHeatExch.AbsoluteTime >= 2) Then
                Select Case Idx
                    Case 0
                        MyJHeatExch.EventParameter(Idx) = CMB_EventParameter_FirstEvent.RENVEVIAListSelectedValue
                        ' Parameter value 31 takes a separate path. The operator comes from the
                        ' TransEventMultiCondition_UC held in the event frame's Tag, as its
                        ' current ID with the first character dropped and the rest converted to an
                        ' integer. Units are fixed to "sec", and the location and object fields to
                        ' 0 and -1.
                        If MyJHeatExch.EventParameter(Idx) = 31 Then
                            MyJHeatExch.EventOperator(Idx) = CInteger((CType(FRM_EventTab_FirstEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID.Substring(1)), False)
                            MyJHeatExch.EventValueUnits(Idx) = "sec"
                            MyJHeatExch.EventFirstLocation(Idx) = 0
                            MyJHeatExch.EventFirstObject(Idx) = 0
                            MyJHeatExch.EventSecondLocation(Idx) = -1
                            MyJHeatExch.EventSecondObject(Idx) = -1
                        Else
                            MyJHeatExch.EventOperator(Idx) = CMB_EventOperator_FirstEvent.RENVEVIAListSelectedValue
                            ' An empty value box stores 0 with units "None" instead of parsing the
                            ' text.
                            If Not String.IsNullOrEmpty(TXT_EventValue_FirstEvent.Text) Then
                                MyJHeatExch.EventValue(Idx) = CSingle(TXT_EventValue_FirstEvent.Text, False, False)
                                MyJHeatExch.EventValueUnits(Idx) = CMB_EventValueUnits_FirstEvent.Text.Trim
                            Else
                                MyJHeatExch.EventValue(Idx) = 0.0#
                                MyJHeatExch.EventValueUnits(Idx) = "None"
                            End If
                            ' Each location or object combo is copied only when an item is
                            ' selected (index >= 0). With no selection, the object keeps its
                            ' earlier value for that field.
                            If CMB_EventFirstLocation_FirstEvent.SelectedIndex >= 0 Then MyJHeatExch.EventFirstLocation(Idx) =
                            CMB_EventFirstLocation_FirstEvent.RENVEVIAListSelectedValue
                            If CMB_EventFirstObject_FirstEvent.SelectedIndex >= 0 Then MyJHeatExch.EventFirstObject(Idx) =
                            CMB_EventFirstObject_FirstEvent.RENVEVIAListSelectedValue
                            If CMB_EventSecondLocation_FirstEvent.SelectedIndex >= 0 Then MyJHeatExch.EventSecondLocation(Idx) =
                            CMB_EventSecondLocation_FirstEvent.RENVEVIAListSelectedValue
                            If CMB_EventSecondObject_FirstEvent.SelectedIndex >= 0 Then MyJHeatExch.EventSecondObject(Idx) =
                            CMB_EventSecondObject_FirstEvent.RENVEVIAListSelectedValue
                        End If
                    Case 1
                        ' Same steps as event 0, reading the second event's controls and frame.
                        MyJHeatExch.EventParameter(Idx) = CMB_EventParameter_SecondEvent.RENVEVIAListSelectedValue
                        If MyJHeatExch.EventParameter(Idx) = 31 Then
                            MyJHeatExch.EventOperator(Idx) = CInteger((CType(FRM_EventTab_SecondEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID.Substring(1)), False)
                            MyJHeatExch.EventValueUnits(Idx) = "sec"
                            MyJHeatExch.EventFirstLocation(Idx) = 0
                            MyJHeatExch.EventFirstObject(Idx) = 0
                            MyJHeatExch.EventSecondLocation(Idx) = -1
                            MyJHeatExch.EventSecondObject(Idx) = -1
                        Else
                            MyJHeatExch.EventOperator(Idx) = CMB_EventOperator_SecondEvent.RENVEVIAListSelectedValue
                            If Not String.IsNullOrEmpty(TXT_EventValue_SecondEvent.Text) Then
                                MyJHeatExch.EventValue(Idx) = CSingle(TXT_EventValue_SecondEvent.Text, False, False)
                                MyJHeatExch.EventValueUnits(Idx) = CMB_EventValueUnits_SecondEvent.Text.Trim
                            Else
                                MyJHeatExch.EventValue(Idx) = 0.0#
                                MyJHeatExch.EventValueUnits(Idx) = "None"
                            End If
                            If CMB_EventFirstLocation_SecondEvent.SelectedIndex >= 0 Then MyJHeatExch.EventFirstLocation(Idx) =
                            CMB_EventFirstLocation_SecondEvent.RENVEVIAListSelectedValue
                            If CMB_EventFirstObject_SecondEvent.SelectedIndex >= 0 Then MyJHeatExch.EventFirstObject(Idx) =
                            CMB_EventFirstObject_SecondEvent.RENVEVIAListSelectedValue
                            If CMB_EventSecondLocation_SecondEvent.SelectedIndex >= 0 Then MyJHeatExch.EventSecondLocation(Idx) =
                            CMB_EventSecondLocation_SecondEvent.RENVEVIAListSelectedValue
                            If CMB_EventSecondObject_SecondEvent.SelectedIndex >= 0 Then MyJHeatExch.EventSecondObject(Idx) =
                            CMB_EventSecondObject_SecondEvent.RENVEVIAListSelectedValue
                        End If
                End Select
            End If
        Next Idx
        ' In global edit usage the adjustment below is skipped; every other form usage runs it.
        Select Case mvarFormUsage
            Case specwinUsageEnum.specwinUsageGlobalEdit
            Case Else

                'OK, here we need to adjust the transient special condition in the case that no data points exist for either
                If MyJHeatExch.TransientSpecialCondition > 0 Then
                    ' When both transients end up with zero points after the transfer above, a
                    ' nonzero condition flag is reset to 0. If either transient has data, the flag
                    ' is kept.
                    If MyJHeatExch.TransientData(0).NumDataPoints = 0 And MyJHeatExch.TransientData(1).NumDataPoints = 0 Then
                        MyJHeatExch.TransientSpecialCondition = 0
                    End If
                End If
        End Select
        ' Clears only the local variable; the data stays in FormJctObj.JHeatExch.
        MyJHeatExch = Nothing
    End Sub

    ''' <summary>
    ''' Pops up grid transient data in a z-graph window
    ''' </summary>
    ''' <param name="Index">Index to transient data</param>
    ''' <remarks></remarks>
    Private Sub UpdateTransGraph(ByRef Index As Integer)     'CompSetup'
        Select Case Index
            Case 0
                ' Exchanger types with two dependent columns transfer grid columns 2 and 3 and
                ' plot two Y groups. All other types transfer one Y column and plot one.
                Dim IsTransferColumn3 As Boolean = False
                Select Case CType(CMB_HeatExchangerType.Tag, HexEnum)
                    Case HexEnum.HexHeatInVariable, HexEnum.HexParallelFlow, HexEnum.HexCounterFlow, HexEnum.HexCrossFlowBothUnmixed,
                         HexEnum.HexCrossFlowSystemMixed, HexEnum.HexCrossFlowSecondaryMixed, HexEnum.HexShellOnePassTubeTwoPass,
                         HexEnum.HexShellTwoPassTubeFourPass
                        IsTransferColumn3 = True

                End Select

                If IsTransferColumn3 Then
                    ' On the two-column path the Y group count is set to 2 before the transfer;
                    ' the one-column path transfers without a reset. Either way, showing the graph
                    ' replaces the stored curve for this transient in FormJctObj.JHeatExch.
                    FormJctObj.JHeatExch.TransientData(Index).ResetNumYGroups(2)
                    FormJctObj.JHeatExch.TransientData(Index).TransferDataFromGrid(GRD_TransientData_FirstTransient, 1, 2, 1, 0)
                Else
                    FormJctObj.JHeatExch.TransientData(Index).TransferDataFromGrid(GRD_TransientData_FirstTransient, 1, 1, 1, 0)
                End If

                With FormJctObj.JHeatExch.TransientData(Index)
                    ' When the grid yields no data points, nothing is plotted and the units are
                    ' left as they were.
                    If .NumDataPoints > 0 Then
                        ' The header texts in row 0 (columns 1, 2 and, for two groups, 3) become
                        ' the curve's X and Y units.
                        .XUnits = GRD_TransientData_FirstTransient.TextMatrix(0, 1)
                        .YUnits(1) = GRD_TransientData_FirstTransient.TextMatrix(0, 2)
                        If IsTransferColumn3 Then
                            .YUnits(2) = GRD_TransientData_FirstTransient.TextMatrix(0, 3)
                            ' The two-group call passes both Y unit strings with line breaks
                            ' replaced by spaces. The trailing numeric and flag arguments are
                            ' identical in both calls.
                            DisplayQuickGraphData(Me, FormJctObj.JHeatExch.TransientData(Index), "", "",
                                                  "Junction J" & FormJctObj.Number.ToString & " Transient Data", 2, FormJctObj.JHeatExch.TransientData(Index).YUnits(2),
                                                  .YUnits(1).Replace(Environment.NewLine, " "), .YUnits(2).Replace(Environment.NewLine, " "),
                                                  1.0F, -1.0F, 100000.0F, -1.0F, -1.0F, True)
                        Else
                            DisplayQuickGraphData(Me, FormJctObj.JHeatExch.TransientData(Index), "", "",
                                                  "Junction J" & ToSTR(FormJctObj.Number) & " Transient Data", 0, "", "", "",
                                                  1.0F, -1.0F, 100000.0F, -1.0F, -1.0F, True)
                        End If
                    End If
                End With 'FormjctObj.JHeatExch.TransientData(Index)
            ' Same as case 0, but reads the second transient grid.
            Case 1

                Dim IsTransferColumn3 As Boolean = False
                Select Case CType(CMB_HeatExchangerType.Tag, HexEnum)
                    Case HexEnum.HexHeatInVariable, HexEnum.HexParallelFlow, HexEnum.HexCounterFlow, HexEnum.HexCrossFlowBothUnmixed,
                         HexEnum.HexCrossFlowSystemMixed, HexEnum.HexCrossFlowSecondaryMixed, HexEnum.HexShellOnePassTubeTwoPass,
                         HexEnum.HexShellTwoPassTubeFourPass
                        IsTransferColumn3 = True

                End Select

                If IsTransferColumn3 Then
                    FormJctObj.JHeatExch.TransientData(Index).ResetNumYGroups(2)
                    FormJctObj.JHeatExch.TransientData(Index).TransferDataFromGrid(GRD_TransientData_SecondTransient, 1, 2, 1, 0)
                Else
                    FormJctObj.JHeatExch.TransientData(Index).TransferDataFromGrid(GRD_TransientData_SecondTransient, 1, 1, 1, 0)
                End If

                With FormJctObj.JHeatExch.TransientData(Index)
                    If .NumDataPoints > 0 Then
                        .XUnits = GRD_TransientData_SecondTransient.TextMatrix(0, 1)
                        .YUnits(1) = GRD_TransientData_SecondTransient.TextMatrix(0, 2)
                        If IsTransferColumn3 Then
                            .YUnits(2) = GRD_TransientData_SecondTransient.TextMatrix(0, 3)
                            DisplayQuickGraphData(Me, FormJctObj.JHeatExch.TransientData(Index), "", "",
                                                  "Junction J" & FormJctObj.Number.ToString & " Transient Data", 2, FormJctObj.JHeatExch.TransientData(Index).YUnits(2),
                                                  .YUnits(1).Replace(Environment.NewLine, " "), .YUnits(2).Replace(Environment.NewLine, " "),
                                                  1.0F, -1.0F, 100000.0F, -1.0F, -1.0F, True)
                        Else
                            DisplayQuickGraphData(Me, FormJctObj.JHeatExch.TransientData(Index), "", "",
                                                  "Junction J" & ToSTR(FormJctObj.Number) & " Transient Data", 0, "", "", "",
                                                  1.0F, -1.0F, 100000.0F, -1.0F, -1.0F, True)
                        End If
                    End If
                End With
        End Select
    End Sub

    ''' <summary>
    ''' When either absolute/relative button changes, the transient grid headers are reloaded for
    ''' the new choice.
    ''' </summary>
    Private Sub OPT_AbsoluteTransient_Absolute_CheckedChanged(ByVal sender As System.Object,
                                                              ByVal e As System.EventArgs) Handles OPT_AbsoluteTransient_Absolute.CheckedChanged
        LoadTransientGridHeaders()
    End Sub

    Private Sub OPT_AbsoluteTransient_Relative_CheckedChanged(ByVal sender As System.Object,
                                                              ByVal e As System.EventArgs) Handles OPT_AbsoluteTransient_Relative.CheckedChanged
        LoadTransientGridHeaders()
    End Sub

#End Region

#Region "Form Level Event Handlers"

    ''' <summary>
    ''' Choosing an event parameter rebuilds the first event frame's fields for that value through
    ''' LoadFieldsforEvent, using event index 0. A cleared selection (-1) does nothing.
    ''' </summary>
    Private Sub CMB_EventParameter_FirstEvent_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_EventParameter_FirstEvent.SelectedIndexChanged
        With CMB_EventParameter_FirstEvent
            If .SelectedIndex >= 0 Then
                LoadFieldsforEvent(CMB_EventParameter_FirstEvent.RENVEVIAListSelectedValue, FRM_EventTab_FirstEvent, Me, 0)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Same as the first event handler, but uses the second frame and event index 1.
    ''' </summary>
    Private Sub CMB_EventParameter_SecondEvent_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_EventParameter_SecondEvent.SelectedIndexChanged
        With CMB_EventParameter_SecondEvent
            If .SelectedIndex >= 0 Then LoadFieldsforEvent(CMB_EventParameter_SecondEvent.RENVEVIAListSelectedValue, FRM_EventTab_SecondEvent, Me, 1)
        End With
    End Sub

    ''' <summary>
    ''' Only the frame of the clicked event tab is enabled, so the other tab's controls take no
    ''' input.
    ''' </summary>
    Private Sub TAB_Event_FirstEvent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TAB_Event_FirstEvent.Click
        FRM_EventTab_SecondEvent.Enabled = False
        FRM_EventTab_FirstEvent.Enabled = True
    End Sub

    Private Sub TAB_Event_SecondEvent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TAB_Event_SecondEvent.Click
        FRM_EventTab_FirstEvent.Enabled = False
        FRM_EventTab_SecondEvent.Enabled = True
    End Sub

    ''' <summary>
    ''' Drops the grid edit menu just below the clicked button, aligned with its left edge.
    ''' </summary>
    Private Sub BTN_EditTransGrid_FirstTransient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mEditGrid.Show(CType(sender, Control), 0, CType(sender, Button).Height)
    End Sub

    Private Sub BTN_EditTransGrid_SecondTransient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mEditGrid.Show(CType(sender, Control), 0, CType(sender, Button).Height)
    End Sub

#End Region

#Region "Transient Tab Handlers"

    ''' <summary>
    ''' The graph buttons pass the transient index that UpdateTransGraph uses to choose the grid and
    ''' TransientData slot.
    ''' </summary>
    Private Sub BTN_ShowGraph_FirstTransient_Click(ByVal sender As System.Object,
                                                   ByVal e As System.EventArgs) Handles BTN_ShowGraph_FirstTransient.Click
        UpdateTransGraph(0)
    End Sub
    Private Sub BTN_ShowGraph_SecondTransient_Click(ByVal sender As System.Object,
                                                    ByVal e As System.EventArgs) Handles BTN_ShowGraph_SecondTransient.Click
        UpdateTransGraph(1)
    End Sub
    ''' <summary>
    ''' As with the event tabs, only the clicked transient tab's frame stays enabled.
    ''' </summary>
    Private Sub TAB_TransientData_FirstTransient_Click(ByVal sender As System.Object,
                                                       ByVal e As System.EventArgs) Handles TAB_TransientData_FirstTransient.Click
        FRM_TransientTab_SecondTransient.Enabled = False
        FRM_TransientTab_FirstTransient.Enabled = True
    End Sub
    Private Sub TAB_TransientData_SecondTransient_Click(ByVal sender As System.Object,
                                                        ByVal e As System.EventArgs) Handles TAB_TransientData_SecondTransient.Click
        FRM_TransientTab_FirstTransient.Enabled = False
        FRM_TransientTab_SecondTransient.Enabled = True
    End Sub

    ''' <summary>
    ''' Links the tab sets: choosing an event tab selects the transient tab with the same index.
    ''' When neither event tab reports as selected, it falls back to the first.
    ''' </summary>
    Private Sub TAB_Event_Click(ByVal sender As Object, e As EventArgs) Handles TAB_Event.Click
        If TAB_Event_FirstEvent.IsSelected Then
            TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient
        ElseIf TAB_Event_SecondEvent.IsSelected Then
            TAB_TransientData.SelectedTab = TAB_TransientData_SecondTransient
        Else
            TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient
        End If
    End Sub

    ''' <summary>
    ''' Mirror of TAB_Event_Click: choosing a transient tab selects the event tab with the same
    ''' index, defaulting to the first.
    ''' </summary>
    Private Sub TAB_TransientData_Click(ByVal sender As Object, e As EventArgs) Handles TAB_TransientData.Click
        If TAB_TransientData_FirstTransient.IsSelected Then
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
        ElseIf TAB_TransientData_SecondTransient.IsSelected Then
            TAB_Event.SelectedTab = TAB_Event_SecondEvent
        Else
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
        End If
    End Sub

    ''' <summary>
    ''' Time triggering. This handler runs on both check and uncheck. On uncheck, it blanks and
    ''' whitens data row 1 of the first grid; on check, it reloads that row through
    ''' LoadTransientFirstRow.
    ''' </summary>
    Private Sub OPT_StartTransient_Time_CheckedChanged(ByVal eventSender As System.Object,
                                                       ByVal eventArgs As System.EventArgs) Handles OPT_StartTransient_Time.CheckedChanged
        'v6.2 added underscore For Delegate_Handler functionality
        With GRD_TransientData_FirstTransient
            If Not OPT_StartTransient_Time.Checked Then
                ' Paints row 1 from column 1 to the last column white. Column 3 is cleared only in
                ' grids with four or more columns, so two-column layouts are not indexed past
                ' their end.
                .Cell(CellPropertySettings.flexcpBackColor, 1, 1, 1, .Cols - 1) = System.Drawing.Color.White
                .TextMatrix(1, 1) = ""
                .TextMatrix(1, 2) = ""
                If .Cols >= 4 Then
                    .TextMatrix(1, 3) = ""
                End If
            Else 'assuming that they had previously selected another trigger type.  This is essentially a toggle
                LoadTransientFirstRow(GRD_TransientData_FirstTransient)
            End If

            ' Runs in both branches: the event tabs and second transient tab are hidden, and
            ' PreviousTransientTriggerType drops to 0, including when time mode is being left.
            TAB_Event.Visible = False
            TAB_TransientData_SecondTransient.TabVisible = False
            TAB_TransientData_FirstTransient.Text = "Transient"
            PreviousTransientTriggerType = 0
            ' Each trigger handler ends with this step, calling ToggleHighlightTwice when
            ' highlighting is on.
            If HighlightOn Then
                ToggleHighlightTwice()
            End If
        End With 'GRD_TransientData_FirstTransient
    End Sub

    Private Sub OPT_StartTransient_Single_CheckedChanged(ByVal eventSender As System.Object,
                                                         ByVal eventArgs As System.EventArgs) Handles OPT_StartTransient_Single.CheckedChanged
        'v6.2 added underscore For Delegate_Handler functionality
        If PreviousTransientTriggerType = 1 Then Exit Sub
        ' Single event. If this mode is already active, the handler exits before any change. The
        ' first event frame is cleared and its parameter list reloaded only when coming from time
        ' triggering (0). Coming from a dual mode keeps the first event's entries, while the
        ' second event and second transient tabs are hidden.
        If PreviousTransientTriggerType = 0 Then
            HideAllControlsinFrame(Me, FRM_EventTab_FirstEvent)
            LoadEventsinCombo(CMB_EventParameter_FirstEvent)
            FRM_EventTab_FirstEvent.Visible = True
            CMB_EventParameter_FirstEvent.Visible = True
            LBL_EventParameter_FirstEvent.Visible = True
        End If
        TAB_Event_FirstEvent.TabVisible = True
        TAB_Event.SelectedTab = TAB_Event_FirstEvent
        TAB_Event_SecondEvent.TabVisible = False
        TAB_TransientData_SecondTransient.TabVisible = False
        TAB_TransientData_FirstTransient.Text = "Transient"
        TAB_Event_FirstEvent.Text = "Event"
        TAB_Event.Visible = True
        PreviousTransientTriggerType = 1
        If HighlightOn Then
            ToggleHighlightTwice()
        End If
    End Sub

    Private Sub OPT_StartTransient_DualCyclic_CheckedChanged(ByVal eventSender As System.Object,
                                                             ByVal eventArgs As System.EventArgs) Handles OPT_StartTransient_DualCyclic.CheckedChanged
        'v6.2 added underscore For Delegate_Handler functionality
        If PreviousTransientTriggerType = 2 Then
            ' Re-entering dual cyclic skips all tab setup and goes straight to storing the code
            ' and the highlight step.
            GoTo finished
        End If

        ' The first frame is rebuilt only from code 0, and the second frame from codes 0 or 1.
        ' Coming from dual sequential (3) rebuilds neither, so event entries carry over between
        ' the two dual modes.
        If PreviousTransientTriggerType = 0 Then
            HideAllControlsinFrame(Me, FRM_EventTab_FirstEvent)
            LoadEventsinCombo(CMB_EventParameter_FirstEvent)
            FRM_EventTab_FirstEvent.Visible = True
            CMB_EventParameter_FirstEvent.Visible = True
            LBL_EventParameter_FirstEvent.Visible = True
        End If
        ' Codes 0 and 1 are the modes in which the second event frame was not shown, so it is
        ' cleared and its parameter list loaded here.
        If PreviousTransientTriggerType <= 1 Then
            HideAllControlsinFrame(Me, FRM_EventTab_SecondEvent)
            LoadEventsinCombo(CMB_EventParameter_SecondEvent)
            FRM_EventTab_SecondEvent.Visible = True
            CMB_EventParameter_SecondEvent.Visible = True
            LBL_EventParameter_SecondEvent.Visible = True
        End If
        TAB_Event_FirstEvent.TabVisible = True
        TAB_Event.SelectedTab = TAB_Event_FirstEvent
        TAB_Event_SecondEvent.TabVisible = True
        TAB_TransientData_SecondTransient.TabVisible = True
        TAB_Event_FirstEvent.Text = "First Event"
        TAB_Event_SecondEvent.Text = "Second Event"

        TAB_TransientData_FirstTransient.Text = "First Transient"
        TAB_TransientData_SecondTransient.Text = "Second Transient"
        TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient
        TAB_Event.Visible = True
finished:
        PreviousTransientTriggerType = 2
        If HighlightOn Then
            ToggleHighlightTwice()
        End If
    End Sub

    Private Sub OPT_StartTransient_DualSequential_CheckedChanged(ByVal eventSender As System.Object,
                                                                ByVal eventArgs As System.EventArgs) Handles OPT_StartTransient_DualSequential.CheckedChanged
        'v6.2 added underscore For Delegate_Handler functionality
        If PreviousTransientTriggerType = 3 Then
            ' Same flow as dual cyclic with code 3; the two dual modes build the same tab layout
            ' and differ only in the stored code.
            GoTo finished
        End If

        If PreviousTransientTriggerType = 0 Then
            HideAllControlsinFrame(Me, FRM_EventTab_FirstEvent)
            LoadEventsinCombo(CMB_EventParameter_FirstEvent)
            FRM_EventTab_FirstEvent.Visible = True
            CMB_EventParameter_FirstEvent.Visible = True
            LBL_EventParameter_FirstEvent.Visible = True
        End If
        If PreviousTransientTriggerType <= 1 Then
            HideAllControlsinFrame(Me, FRM_EventTab_SecondEvent)
            LoadEventsinCombo(CMB_EventParameter_SecondEvent)
            FRM_EventTab_SecondEvent.Visible = True
            CMB_EventParameter_SecondEvent.Visible = True
            LBL_EventParameter_SecondEvent.Visible = True
        End If
        TAB_Event_FirstEvent.TabVisible = True
        TAB_Event.SelectedTab = TAB_Event_FirstEvent
        TAB_Event_SecondEvent.TabVisible = True
        TAB_TransientData_SecondTransient.TabVisible = True
        TAB_TransientData_FirstTransient.Text = "First Transient"
        TAB_TransientData_SecondTransient.Text = "Second Transient"
        TAB_Event_FirstEvent.Text = "First Event"
        TAB_Event_SecondEvent.Text = "Second Event"
        TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient
        TAB_Event.Visible = True
finished:
        PreviousTransientTriggerType = 3
        If HighlightOn Then
            ToggleHighlightTwice()
        End If
    End Sub

    ''' <summary>
    ''' Rejects non-numeric text typed into a second-transient grid cell by showing a message and
    ''' cancelling the edit.
    ''' </summary>
    Private Sub GRD_TransientData_SecondTransient_ValidateEdit(ByVal eventSender As System.Object,
                                                               ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs)
        'v6.2 added underscore For Delegate_Handler functionality
        Dim message As String

        With GRD_TransientData_SecondTransient

            ' An empty entry skips the IsNumeric test and is accepted. Any other text must pass
            ' IsNumeric.
            If Not String.IsNullOrEmpty(.EditText) Then
                If Not IsNumeric(.EditText) Then
                    message = "Only real numbers are allowed."
                    message = message & " Please enter a new value."
                    ShowMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None,
                                MessageBoxDefaultButton.Button1, Nothing, 0)
                    eventArgs.Cancel = True
                    Exit Sub
                End If
            End If

            eventArgs.Cancel = False
        End With 'GRD_TransientData_SecondTransient
    End Sub

    ''' <summary>
    ''' A right click shows the mEditGrid menu at the mouse position and cancels the grid's default
    ''' handling of that click; other buttons pass through unchanged.
    ''' </summary>
    Private Sub GRD_TransientData_FirstTransient_BeforeMouseDown(sender As Object, e As BeforeMouseDownEventArgs) _
    Handles GRD_TransientData_FirstTransient.BeforeMouseDown
        If e.Button = MouseButtons.Right Then
            mEditGrid.Show(CType(sender, Control), e.X, e.Y)
            e.Cancel = True
        Else
        End If
    End Sub

    ''' <summary>
    ''' The cell editor gets the same mEditGrid menu, so a right click offers the grid commands
    ''' while a cell is being edited too.
    ''' </summary>
    Private Sub GRD_TransientData_FirstTransient_SetupEditor(sender As Object, e As RowColEventArgs) Handles GRD_TransientData_FirstTransient.SetupEditor
        GRD_TransientData_FirstTransient.Editor.ContextMenuStrip = mEditGrid
    End Sub

    ''' <summary>
    ''' Same right-click behavior as the first grid, applied to the second transient grid.
    ''' </summary>
    Private Sub GRD_TransientData_SecondTransient_BeforeMouseDown(sender As Object, e As BeforeMouseDownEventArgs) _
        Handles GRD_TransientData_SecondTransient.BeforeMouseDown
        If e.Button = MouseButtons.Right Then
            mEditGrid.Show(CType(sender, Control), e.X, e.Y)
            e.Cancel = True
        Else
        End If
    End Sub

    ''' <summary>
    ''' Gives the second grid's cell editor the shared mEditGrid menu, as for the first grid.
    ''' </summary>
    Private Sub GRD_TransientData_SecondTransient_SetupEditor(sender As Object, e As RowColEventArgs) Handles GRD_TransientData_SecondTransient.SetupEditor
        GRD_TransientData_SecondTransient.Editor.ContextMenuStrip = mEditGrid
    End Sub


#End Region

#Region "Optimization Interface"

#End Region

End Class
