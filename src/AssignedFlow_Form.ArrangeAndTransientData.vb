' Sets up and wires the assigned-flow junction specification form. It hides unused controls,
' closes the gaps they leave, and shows or hides tabs based on XTSEnabled, the sizing and cost
' mode, and ComplexityLevel. Transient data moves both ways: LoadTransientGridHeaders labels the
' two grids and seeds the first row from the steady inputs, while TransferTransientData copies
' grid rows, repeat flags, start modes and event definitions into FormJctObj.JFlowKnown.
' CheckTransientOnTab and CheckOptionalDataOnTab refresh tab icons, and the cost button passes
' FormJctObj through JctObj(0) to the cost manager. The failure-transient interface properties
' return a new, unattached control on every access.
Option Compare Text

Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class AssignedFlow_Form
    Inherits System.Windows.Forms.Form

    Implements Junction_Mod.iCommonJunctionTransientform
    Implements Junction_Mod.iCommonJunctionForm
    ''' <summary>
    ''' Disposes every child control through CommonControls.DisposeControls as the form closes; an
    ''' exception there is caught and ignored, so the close still goes ahead.
    ''' </summary>
    Private Sub FrmClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            CommonControls.DisposeControls(Me)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs the layout in a fixed order: hide controls, resize the frames they sat in, then choose
    ''' which tabs are visible.
    ''' </summary>
    Private Sub ArrangeForm()

        CommonControls.SetFormStyles(Me, 0)

        OPT_Flow_Volumetric.Visible = False
        OPT_Flow_Mass.Visible = False
        ' The flow-type options are hidden, so the flow frame is narrowed to 386 to drop the space
        ' they used.
        FRM_Flow.Width = 386


        OPT_InitialPressure_Head.Visible = False
        OPT_InitialPressure_Pressure.Visible = False
        CHK_ReferencePressure.Visible = False
        FRM_ReferencePressure.Visible = False

        TAB_Event_FirstEvent.Image = My.Resources.aft16_Flag_Blue
        TAB_Event_SecondEvent.Image = My.Resources.aft16_Flag_Green

        TAB_TransientData_FirstTransient.Image = My.Resources.aft16_Flag_Blue
        TAB_TransientData_SecondTransient.Image = My.Resources.aft16_Flag_Green

        ' Without XTSEnabled the transient tab is hidden. With it, the transient data frame and
        ' the form both grow by 85, so the form keeps its margin around the wider frame.
        If Not XTSEnabled Then TAB_Transient.TabVisible = False
        If XTSEnabled Then
            With FRM_TransientData
                .Width += 85
            End With
            Width += 85
        End If

        FRM_HeatType.Visible = False
        OPT_ApplyTransient_NoReflections.Visible = False
        LBL_InfinitePipe.Visible = False
        CHK_Periodic.Visible = False
        FRM_Periodic.Visible = False
        ' The apply-transient frame shrinks to 63 and the event frame moves to 8 below it. The
        ' event frame then stretches down to the transient data frame's bottom. Example:
        ' FRM_TransientData.Top 10 and Height 300, FRM_ApplyTransient.Top 10, gives FRM_Event.Top
        ' 81 and Height 300 - 71 = 229.
        FRM_ApplyTransient.Width = FRM_Event.Width
        FRM_ApplyTransient.Height = 63
        FRM_Event.Top = FRM_ApplyTransient.Top + FRM_ApplyTransient.Height + 8
        FRM_Event.Height = FRM_TransientData.Height - (FRM_Event.Top - FRM_TransientData.Top)
        ' The event tab is sized so its bottom edge lines up with the bottom of the transient data
        ' tab inside its frame.
        TAB_Event.Height = FRM_TransientData.Top + TAB_TransientData.Top + TAB_TransientData.Height - FRM_Event.Top - TAB_Event.Top

        ' The sizing tab appears only when no automated sizing is used and the cost mode is full
        ' cost. It is then relabelled as a cost-report tab, the include-all option is hidden and
        ' the frame is shortened by 20 to close that gap. In every other case the tab is hidden.
        If Not IsAutomatedSizingUsedAny() Then
            If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost Then
                TAB_Sizing.Text = "Cost"
                OPT_IncludeCost_DoNotInclude.Text = "Do Not Inclu&de Cost in &Report"
                OPT_IncludeCost_CostReportOnly.Text = "Include Cost in &Report"
                OPT_IncludeCost_All.Visible = False
                FRM_Sizing.Height = FRM_Sizing.Height - 20
                FRM_Sizing.Text = "Cost Report"
            Else
                TAB_Sizing.TabVisible = False
            End If
        Else
            TAB_Sizing.TabVisible = False
        End If
        ' Sets a tab stop at 50 so the cost info list shows its entries in two aligned columns.
        CommonControls.SetTabStopsInRENVEVIAListBox(LST_CostsInfo, {50})

        CMB_FlowTypeSlurry.Visible = False

        ' At complexity level 100 or above the tabs are trimmed further. This runs after the
        ' sizing decision, so it hides the sizing tab even in full-cost mode. The initial pressure
        ' frame takes the display frame's height, and the icon frame moves to 7 below it.
        If ComplexityLevel >= 100 Then
            TAB_DesignAlerts.TabVisible = False
            TAB_Sizing.TabVisible = False
            LBL_InitialTemperature.Visible = False
            TXT_InitialTemperature.Visible = False
            CMB_InitialTemperatureUnits.Visible = False
            FRM_InitialPressure.Height = FRM_Display.Height
            FRM_Design.Visible = False
            FRM_Icon.Top = FRM_InitialPressure.Top + FRM_InitialPressure.Height + 7
        End If

        ' Always opens on the first specification tab, whichever tabs were hidden above.
        TAB_Specs.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Writes the transient tab into FormJctObj.JFlowKnown and does nothing unless XTSEnabled. Each
    ''' transient's two Y groups are cleared before the grid is read, so grid rows that were deleted
    ''' do not survive from earlier data.
    ''' </summary>
    Private Sub TransferTransientData()

        If Not XTSEnabled Then Exit Sub
        Dim TransientIndex As Integer
        With FormJctObj.JFlowKnown
            For TransientIndex = 0 To 1
                .ClearAllTransientData(TransientIndex, False, 1)
                .ClearAllTransientData(TransientIndex, False, 2)
                Select Case TransientIndex
                    Case 0
                        .TransientData(TransientIndex).TransferDataFromGrid(GRD_TransientData_FirstTransient, 1, 2, 1, 0)
                        .RepeatTransient(TransientIndex) = CBool(CHK_RepeatTransient_FirstTransient.CheckState)
                    Case 1
                        .TransientData(TransientIndex).TransferDataFromGrid(GRD_TransientData_SecondTransient, 1, 2, 1, 0)
                        .RepeatTransient(TransientIndex) = CBool(CHK_RepeatTransient_SecondTransient.CheckState)
                End Select
            Next TransientIndex

            ' Mode codes: PctDependentValues is 0 for absolute and 1 for relative. AbsoluteTime is
            ' 0 for time, 1 for single event, 2 for dual cyclic and 3 for dual sequential. If no
            ' option in a group is checked, the stored value is left unchanged.
            If OPT_AbsoluteTransient_Absolute.Checked Then
                .PctDependentValues = 0
            ElseIf OPT_AbsoluteTransient_Relative.Checked Then
                .PctDependentValues = 1
            End If
            If OPT_StartTransient_Time.Checked Then
                .AbsoluteTime = 0
            ElseIf OPT_StartTransient_Single.Checked Then
                .AbsoluteTime = 1
            ElseIf OPT_StartTransient_DualCyclic.Checked Then
                .AbsoluteTime = 2
            ElseIf OPT_StartTransient_DualSequential.Checked Then
                .AbsoluteTime = 3
            End If

            Dim NewFluidUnits As String
            ' Relative mode labels both Y groups of both transients "Percent". Absolute mode uses
            ' the junction's FlowUnits when UnitsExist accepts them, otherwise the flow units
            ' combo text; temperature always comes from CMB_TemperatureUnits.
            If .PctDependentValues <> 0 Then
                .TransientData(0).YUnits(1) = "Percent"
                .TransientData(1).YUnits(1) = "Percent"
                .TransientData(0).YUnits(2) = "Percent"
                .TransientData(1).YUnits(2) = "Percent"
            Else
                If UnitsExist(.FlowUnits) Then
                    NewFluidUnits = .FlowUnits
                Else
                    '  Problem with units, just use whatever is mentioned in the form.
                    NewFluidUnits = CMB_FlowUnits.Text
                End If
                .TransientData(0).YUnits(1) = NewFluidUnits
                .TransientData(1).YUnits(1) = NewFluidUnits
                .TransientData(0).YUnits(2) = CMB_TemperatureUnits.Text
                .TransientData(1).YUnits(2) = CMB_TemperatureUnits.Text
            End If

            ' The first event is read only when AbsoluteTime is at least 1 and the second only
            ' when it is at least 2. Time mode therefore stores no events and single-event mode
            ' stores only the first; unread event slots keep their old values.
            Dim EventIndex As Integer
            For EventIndex = 0 To 1
                Select Case EventIndex
                    Case 0
                        If .AbsoluteTime >= 1 Then
                            .EventParameter(EventIndex) = CMB_EventParameter_FirstEvent.RENVEVIAListSelectedValue
                            ' For parameter 31 the operator slot holds the multi-condition
                            ' control's current ID with its first character removed, converted to
                            ' an integer. A current ID like "X12" would store 12. Units are fixed
                            ' at "sec" and the locations and objects at 0, 0, -1, -1.
                            If .EventParameter(EventIndex) = 31 Then
                                .EventOperator(EventIndex) = CInteger(CType(FRM_EventTab_FirstEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID.Substring(1))
                                .EventValueUnits(EventIndex) = "sec"
                                .EventFirstLocation(EventIndex) = 0
                                .EventFirstObject(EventIndex) = 0
                                .EventSecondLocation(EventIndex) = -1
                                .EventSecondObject(EventIndex) = -1
                            Else
                                .EventOperator(EventIndex) = CMB_EventOperator_FirstEvent.RENVEVIAListSelectedValue
                                ' An empty value box stores 0 with units "None". Otherwise the
                                ' text goes through CSingle, which raises an error if the text is
                                ' not numeric.
                                If Not String.IsNullOrEmpty(TXT_EventValue_FirstEvent.Text) Then
                                    .EventValue(EventIndex) = CSingle(TXT_EventValue_FirstEvent.Text)
                                    .EventValueUnits(EventIndex) = CMB_EventValueUnits_FirstEvent.Text.Trim
                                Else
                                    .EventValue(EventIndex) = 0
                                    .EventValueUnits(EventIndex) = "None"
                                End If
                                ' Each location or object combo is copied only when it has a
                                ' selection, so an empty combo leaves the earlier stored value in
                                ' place.
                                If CMB_EventFirstLocation_FirstEvent.SelectedIndex >= 0 Then .EventFirstLocation(EventIndex) = CMB_EventFirstLocation_FirstEvent.RENVEVIAListSelectedValue
                                If CMB_EventFirstObject_FirstEvent.SelectedIndex >= 0 Then .EventFirstObject(EventIndex) = CMB_EventFirstObject_FirstEvent.RENVEVIAListSelectedValue
                                If CMB_EventSecondLocation_FirstEvent.SelectedIndex >= 0 Then .EventSecondLocation(EventIndex) = CMB_EventSecondLocation_FirstEvent.RENVEVIAListSelectedValue
                                If CMB_EventSecondObject_FirstEvent.SelectedIndex >= 0 Then .EventSecondObject(EventIndex) = CMB_EventSecondObject_FirstEvent.RENVEVIAListSelectedValue
                            End If

                        End If
                    Case 1
                        If .AbsoluteTime >= 2 Then
                            .EventParameter(EventIndex) = CMB_EventParameter_SecondEvent.RENVEVIAListSelectedValue
                            If .EventParameter(EventIndex) = 31 Then
                                .EventOperator(EventIndex) = CInteger(CType(FRM_EventTab_SecondEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID.Substring(1))
                                .EventValueUnits(EventIndex) = "sec"
                                .EventFirstLocation(EventIndex) = 0
                                .EventFirstObject(EventIndex) = 0
                                .EventSecondLocation(EventIndex) = -1
                                .EventSecondObject(EventIndex) = -1
                            Else
                                .EventOperator(EventIndex) = CMB_EventOperator_SecondEvent.RENVEVIAListSelectedValue
                                If Not String.IsNullOrEmpty(TXT_EventValue_SecondEvent.Text) Then
                                    .EventValue(EventIndex) = CSingle(TXT_EventValue_SecondEvent.Text)
                                    .EventValueUnits(EventIndex) = CMB_EventValueUnits_SecondEvent.Text.Trim
                                Else
                                    .EventValue(EventIndex) = 0
                                    .EventValueUnits(EventIndex) = "None"
                                End If
                                ' Same rules as the first event, but read from the second event's
                                ' controls.
                                If CMB_EventFirstLocation_SecondEvent.SelectedIndex >= 0 Then .EventFirstLocation(EventIndex) = CMB_EventFirstLocation_SecondEvent.RENVEVIAListSelectedValue
                                If CMB_EventFirstObject_SecondEvent.SelectedIndex >= 0 Then .EventFirstObject(EventIndex) = CMB_EventFirstObject_SecondEvent.RENVEVIAListSelectedValue
                                If CMB_EventSecondLocation_SecondEvent.SelectedIndex >= 0 Then .EventSecondLocation(EventIndex) = CMB_EventSecondLocation_SecondEvent.RENVEVIAListSelectedValue
                                If CMB_EventSecondObject_SecondEvent.SelectedIndex >= 0 Then .EventSecondObject(EventIndex) = CMB_EventSecondObject_SecondEvent.RENVEVIAListSelectedValue
                            End If

                        End If
                End Select

            Next EventIndex

            ' Outside global edit, a special condition is reset to 0 when both transients have
            ' zero data points. A special condition therefore remains only while at least one
            ' transient grid holds data.
            If mvarFormUsage <> specwinUsageEnum.specwinUsageGlobalEdit Then
                If .TransientSpecialCondition > 0 Then
                    If (.TransientData(0).NumDataPoints = 0 And .TransientData(1).NumDataPoints = 0) Then
                        .TransientSpecialCondition = 0
                    End If
                End If
            End If

        End With

    End Sub

    ''' <summary>
    ''' Updates the transient tab's icon from the first grid alone, without writing anything to
    ''' FormJctObj.
    ''' </summary>
    Private Sub CheckTransientOnTab()

        Dim X As RENVEVIATabPage
        X = TAB_Transient
        Dim RDSQuick As RawDataSet
        Dim GotTransient As Boolean
        ' Only the first grid is checked, and only while the None special condition is chosen. A
        ' throwaway data set is used so the junction's stored data is not touched.
        If OPT_ApplyTransient_None.Checked Then
            RDSQuick = New RawDataSet
            With RDSQuick
                .ResetNumYGroups(2)
                .XUnits = ParameterData.PreferredUnits(24)
                .YUnits(1) = "None"
                .YUnits(2) = "None"
                .TransferDataFromGrid(GRD_TransientData_FirstTransient, 1, 2, 1, 0)
                ' A single row, or columns that stay constant from row to row, count as no
                ' transient.
                GotTransient = .YDataVaries(1) Or .YDataVaries(2)
            End With
        End If

        X.Text = TAB_Transient.Text.Trim       'this keep getting reset by above reference
        ' The tab icon is set only when flow or temperature varies across the rows. Otherwise it
        ' is cleared, including whenever another special condition is chosen.
        If GotTransient Then
            X.ImageIndex = 1
        Else
            X.ImageIndex = -1
        End If

    End Sub

    ''' <summary>
    ''' Opens the cost manager on junction slot 0 and copies its result back into FormJctObj only
    ''' when the user confirms.
    ''' </summary>
    Private Sub BTN_SetJctCost_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SetJctCost.Click
        Dim result As DialogResult
        Dim frm As CostApplicationMgr_Form

        ' Restore the original JctObj to the temp junctions JctObj(0) for the cost manager
        ' Reason is that FormJctObj is synchronized with JctObj(0) but we don't want
        ' to modify JctObj(CurrentJctIndex).
        If CurrentJctIndex > 0 Then
            JctObj(0) = Nothing
            ' Slot 0 is rebuilt as a new JunctionCommon of the same junction type before copying,
            ' so nothing left in that slot carries into the cost manager.
            JctObj(0) = New JunctionCommon
            JctObj(0).InitializeJctType(FormJctObj.JctType)
            JctObj(0).CopyMeFrom(FormJctObj, 9)
        End If

        frm = New CostApplicationMgr_Form
        frm.SetupForm(objtypesEnum.objtypeJct, 0)

        result = frm.ShowDialog(Me)
        ' The modal form is disposed as soon as ShowDialog returns; its result is already held in
        ' result.
        frm.Dispose()

        If result = Windows.Forms.DialogResult.OK Then
            ' CostApplicationMgr_Form will set cost data in JctObj that has the 
            ' same JctOBj index as the form J object passed, in this case JctObj(0)
            ' Update the FormJctObj with the info set in the costManager frm
            FormJctObj.CopyMeFrom(JctObj(0), 9)

            ' The cost list is refreshed only after confirming. On cancel, FormJctObj and the list
            ' stay as they were.
            Junction_Mod.FillJctCostInfo(LST_CostsInfo, FormJctObj)
        End If

    End Sub

    Private Sub CHK_Periodic_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_Periodic.CheckStateChanged

    End Sub

    Private Sub CHK_ReferencePressure_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_ReferencePressure.CheckStateChanged

    End Sub

    ''' <summary>
    ''' Leaving the flow units box with a selection rebuilds both grid headers so the flow column
    ''' shows the new unit. With no selection, the old headers stay.
    ''' </summary>
    Private Sub CMB_FlowUnits_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_FlowUnits.Leave
        If CMB_FlowUnits.SelectedIndex >= 0 Then
            LoadTransientGridHeaders()
        End If
    End Sub

    ''' <summary>
    ''' Gives both transient grids four columns (point number, time, flow, temperature), then
    ''' reloads the first grid's steady first row and resizes both grids.
    ''' </summary>
    Private Sub LoadTransientGridHeaders()

        Dim I As Integer
        Dim TransIndex As Integer

        ' Transient Data Grid
        For TransIndex = 0 To 1
            Dim GRD As C1FlexGridClassic
            Select Case TransIndex
                Case 0
                    GRD = GRD_TransientData_FirstTransient
                Case 1
                    GRD = GRD_TransientData_SecondTransient
            End Select
            CommonControls.SetGridMaxRows(GRD, 1)
            With GRD
                .Cols = 4
                .TextMatrix(0, 0) = "Data" & vbCrLf & "Point"
                .TextMatrix(0, 1) = "Time" & vbCrLf & "(" & GetCustomDisplayUnit(24, ParameterData.PreferredUnits(24)) & ")"
                ' Absolute headers show the selected units. Relative headers show a percent of
                ' steady state, which matches the "Percent" units TransferTransientData stores in
                ' that mode.
                If OPT_AbsoluteTransient_Absolute.Checked Then
                    .TextMatrix(0, 2) = "Mass Flow" & vbCrLf & "(" & CMB_FlowUnits.RENVEVIAListSelectedNameDisplayText & ")"
                    .TextMatrix(0, 3) = "Static Temperature" & vbCrLf & "(" & CMB_TemperatureUnits.RENVEVIAListSelectedNameDisplayText & ")"
                Else
                    .TextMatrix(0, 2) = "% Flow of" & vbCrLf & "Steady State"
                    .TextMatrix(0, 3) = "% Temperature of" & vbCrLf & "Steady State"
                End If
                ' Data rows are numbered from 1, because row 0 is the header row.
                For I = 1 To .Rows - 1
                    .TextMatrix(I, 0) = ToSTR(I)
                Next I
                .FixedAlignment(0) = AlignmentSettings.flexAlignCenterBottom
                .FixedAlignment(1) = AlignmentSettings.flexAlignCenterBottom
                .FixedAlignment(2) = AlignmentSettings.flexAlignCenterBottom
                .FixedAlignment(3) = AlignmentSettings.flexAlignCenterBottom

                .ColAlignment(0) = AlignmentSettings.flexAlignCenterBottom
                .ColAlignment(1) = AlignmentSettings.flexAlignRightBottom
                .ColAlignment(2) = AlignmentSettings.flexAlignRightBottom
                .ColAlignment(3) = AlignmentSettings.flexAlignRightBottom

            End With
        Next TransIndex

        ' Known the flow condition (Assign Flow)
        LoadTransientFirstRow(GRD_TransientData_FirstTransient)
        CommonControls.SizeGridGenericTopBottomRowsOnly(GRD_TransientData_FirstTransient, 10, 0)
        CommonControls.SizeGridGenericTopBottomRowsOnly(GRD_TransientData_SecondTransient, 10, 0)

    End Sub

    ''' <summary>
    ''' Only in time start mode does row 1 become a fixed, greyed starting point: time 0, with flow
    ''' and temperature taken from the steady inputs. In any other start mode row 1 is left as the
    ''' user typed it.
    ''' </summary>
    Private Sub LoadTransientFirstRow(GRD As C1FlexGridClassic)
        If OPT_StartTransient_Time.Checked Then
            With GRD
                .Cell(CellPropertySettings.flexcpBackColor, 1, 1, 1, .Cols - 1) = SystemColors.Control
                .TextMatrix(1, 1) = "0"
                If OPT_AbsoluteTransient_Absolute.Checked Then
                    ' Flow-off forces a starting flow of 0. Non-numeric steady inputs show
                    ' "Undefined" instead of a number.
                    If OPT_SpecialCondition_FlowOff.Checked Then
                        .TextMatrix(1, 2) = "0"
                    Else
                        If IsNumeric(TXT_Flow.Text) Then
                            .TextMatrix(1, 2) = TXT_Flow.Text
                        Else
                            .TextMatrix(1, 2) = "Undefined"
                        End If
                    End If
                    If IsNumeric(TXT_Temperature.Text) Then
                        .TextMatrix(1, 3) = TXT_Temperature.Text
                    Else
                        .TextMatrix(1, 3) = "Undefined"
                    End If
                Else
                    ' In relative mode the start is 100, meaning 100% of steady state for both
                    ' flow and temperature.
                    .TextMatrix(1, 2) = "100"
                    .TextMatrix(1, 3) = "100"
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Fills the units and fluid combos. In EXE_Mode a failing loader is skipped so the loaders
    ''' after it still run.
    ''' </summary>
    Private Sub LoadStaticData()

        If EXE_Mode Then On Error Resume Next

        Load_MassFlowRate_Units(CMB_FlowUnits)
        Load_Temperature_Units(CMB_TemperatureUnits)
        Load_Temperature_Units(CMB_InitialTemperatureUnits)
        Load_ProjectFluids(CMB_Fluid)


    End Sub

    ''' <summary>
    ''' Reloads one transient from its grid straight into FormJctObj.JFlowKnown and graphs it. It
    ''' changes the junction data even when only the graph was wanted.
    ''' </summary>
    Private Sub UpdateTransGraph(ByRef Index As Integer)
        Select Case Index
            Case 0
                FormJctObj.JFlowKnown.ClearAllTransientData(Index, False, 1)
                With FormJctObj.JFlowKnown
                    .TransientData(Index).ResetNumYGroups(2)
                    .TransientData(Index).TransferDataFromGrid(GRD_TransientData_FirstTransient, 1, 2, 1, 0)
                End With
                With FormJctObj.JFlowKnown.TransientData(Index)
                    ' A grid with no data points gives no units and no graph. The X and Y units
                    ' are taken from the header text, so they carry the column labels as well.
                    If .NumDataPoints > 0 Then
                        .XUnits = GRD_TransientData_FirstTransient.TextMatrix(0, 1)
                        .YUnits(1) = GRD_TransientData_FirstTransient.TextMatrix(0, 2)
                        ' For the first transient only, the temperature units and the graph are
                        ' skipped when PFA access is in use, natural-frequency evaluation is
                        ' active, the pulse location is this junction and the active scenario is a
                        ' component spec. The second transient has no such check.
                        If FORMMDI.pfaAccess = pfaAccessEnum.pfaAccessUse AndAlso PFAParameters.PulsationFrequencyAnalysisMode = pulsationFreqAnalysisModeEnum.NaturalFrequencyEvaluation AndAlso PFAParameters.PFAPulseLocationTag = FormJctObj.Number AndAlso ScenarioMgr.ActiveScenario.ScenarioTypeFlag = enumScenarioType.ComponentSpec Then

                        Else
                            .YUnits(2) = GRD_TransientData_FirstTransient.TextMatrix(0, 3)
                            DisplayQuickGraphData(Me, FormJctObj.JFlowKnown.TransientData(Index),
                                         XTitle:="", YTitle:="",
                                         GraphTitle:="Junction J" & FormJctObj.Number.ToString & " Transient Data", OverlayColumn:=2, OverlayTitle:=FormJctObj.JFlowKnown.TransientData(Index).YUnits(2),
                                         Legend1:=.YUnits(1).Replace(Environment.NewLine, " "), Legend2:=.YUnits(2).Replace(Environment.NewLine, " "))
                        End If
                    End If

                End With
            Case 1
                FormJctObj.JFlowKnown.ClearAllTransientData(Index, False, 1)
                With FormJctObj.JFlowKnown
                    .TransientData(Index).ResetNumYGroups(2)
                    .TransientData(Index).TransferDataFromGrid(GRD_TransientData_SecondTransient, 1, 2, 1, 0)
                End With
                With FormJctObj.JFlowKnown.TransientData(Index)
                    If .NumDataPoints > 0 Then
                        .XUnits = GRD_TransientData_SecondTransient.TextMatrix(0, 1)
                        .YUnits(1) = GRD_TransientData_SecondTransient.TextMatrix(0, 2)
                        .YUnits(2) = GRD_TransientData_SecondTransient.TextMatrix(0, 3)
                        DisplayQuickGraphData(Me, FormJctObj.JFlowKnown.TransientData(Index),
                                            XTitle:="", YTitle:="",
                                            GraphTitle:="Junction J" & FormJctObj.Number.ToString & " Transient Data", OverlayColumn:=2, OverlayTitle:=FormJctObj.JFlowKnown.TransientData(Index).YUnits(2),
                                            Legend1:=.YUnits(1).Replace(Environment.NewLine, " "), Legend2:=.YUnits(2).Replace(Environment.NewLine, " "))
                    End If

                End With
        End Select
    End Sub


    ''' <summary>
    ''' Marks the optional tab with icon 4 when the design factor text is not exactly "1", when
    ''' flow-off is chosen, or when the loss is above zero. The factor is compared as text, so "1.0"
    ''' also sets the icon.
    ''' </summary>
    Private Sub CheckOptionalDataOnTab()

        Dim X As RENVEVIATabPage
        X = TAB_Optional
        X.Text = TAB_Optional.Text.Trim
        If TXT_DesignFactorJct.Text <> "1" Or OPT_SpecialCondition_FlowOff.Checked Or CSingle(TXT_Loss.Text) > 0 Then
            X.ImageIndex = 4
        Else
            X.ImageIndex = -1
        End If

    End Sub


    ''' <summary>
    ''' Setting global edit hides the status tab, and setting another value later does not show it
    ''' again. TransferTransientData also reads this value to decide whether a special condition may
    ''' be reset.
    ''' </summary>
    Public Property FormUsage() As specwinUsageEnum

        Get
            Return mvarFormUsage
        End Get
        Set(ByVal value As specwinUsageEnum)
            mvarFormUsage = value
            If (mvarFormUsage = specwinUsageEnum.specwinUsageGlobalEdit) Then
                TAB_Status.TabVisible = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' Transfer_Flow_Data runs before ShowSpecWindowStatus fills LST_Undefined. In EXE_Mode, an
    ''' error in either call is skipped.
    ''' </summary>
    Private Sub UpdateStatusList()
        If EXE_Mode Then On Error Resume Next
        Transfer_Flow_Data(False)

        FormJctObj.ShowSpecWindowStatus(LST_Undefined)

    End Sub
    ''' <summary>
    ''' Turns the form into a viewer: OK is hidden, Cancel becomes Close, the jump, same-as and
    ''' custom pickers are disabled, and the read-only label takes OK's place.
    ''' </summary>
    Private Sub SetupReadOnly()
        ' change names
        BTN_OK.Visible = False
        BTN_Cancel.Text = "Close"
        BTN_Jump.Enabled = False
        CMB_SameAs.Enabled = False
        LBL_SameAs.Enabled = False
        CMB_CustomList.Enabled = False
        LBL_CustomList.Enabled = False
        With LBL_ReadOnly
            .Left = BTN_OK.Left
            .Top = BTN_OK.Top
            .Visible = True
        End With

    End Sub

    ''' <summary>
    ''' LoadFlag stays true for the whole load. The custom object's data is set up before it is
    ''' applied and unloaded only after OriginalCustomData is captured and the optimization and
    ''' transient transfers have run.
    ''' </summary>
    Private Sub LoadDataFromCustomObj(ByRef CustomIndex As Integer)
        Dim DataInt As Integer
        Dim DataStr As String = ""
        If EXE_Mode Then On Error Resume Next
        LoadFlag = True
        ComponentData.CustomJctObj(CustomIndex).SetUpCustomData(DataInt, DataStr)

        FormJctObj.SetInternalToCustomJct(ComponentData.CustomJctObj(CustomIndex))
        ' OriginalCustomData is captured right after the custom junction is applied, before the
        ' form's transient tab is merged into FormJctObj.
        OriginalCustomData = FormJctObj.JFlowKnown.BuildJctTypeData(True)
        FormJctObj.CustomName = ComponentData.CustomJctObj(CustomIndex).CustomName
        TransferOptimizationData()

        TransferTransientData()
        ComponentData.CustomJctObj(CustomIndex).UnloadCustomData()
        Load_FlowData()
        LoadFlag = False
        ' When highlighting is on, it is toggled twice so the highlight is redrawn against the
        ' newly loaded data.
        If HighlightOn = -1 Then
            ToggleHighlightTwice()
        End If

    End Sub

    ''' <summary>
    ''' This form has no failure-transient tab. Each of these interface properties returns a new,
    ''' empty control on every access, so changes a caller makes to it never reach this form.
    ''' </summary>
    Public ReadOnly Property cFRM_FailureTransientTab_OpeningTransient As Panel Implements iCommonJunctionTransientform.cFRM_FailureTransientTab_OpeningTransient
        Get
            Return New Panel
        End Get
    End Property

    Public ReadOnly Property cGRD_FailureTransientData_OpeningTransient As C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_FailureTransientData_OpeningTransient
        Get
            Return New C1FlexGridClassic
        End Get
    End Property

    Public ReadOnly Property cBTN_EditFailureTransGrid_OpeningTransient As Button Implements iCommonJunctionTransientform.cBTN_EditFailureTransGrid_OpeningTransient
        Get
            Return New Button
        End Get
    End Property

    Public ReadOnly Property cBTN_ShowFailureGraph_OpeningTransient As Button Implements iCommonJunctionTransientform.cBTN_ShowFailureGraph_OpeningTransient
        Get
            Return New Button
        End Get
    End Property
End Class
