' Loads one assigned-flow junction into this form and writes the form's sizing choice back into
' it. New_JctLoad copies the junction from the JctObj array into FormJctObj (or sets up global
' edit or custom junction review when the index is 0), fills the combo lists and then calls
' Load_FlowData. Load_FlowData maps the JFlowKnown fields onto the location, flow, loss, transient
' grid, event, sizing, temperature and design alert controls, and corrects a few stored values
' along the way. LoadFlag stays set for the whole load, and ToggleHighlightTwice does nothing
' while it is set. Option Compare Text makes string comparisons in this file ignore case.
Option Compare Text
Partial Friend Class AssignedFlow_Form
	Inherits System.Windows.Forms.Form
	Implements iCommonJunctionForm
	Implements iCommonJunctionTransientform
	
	
	
    ''' <summary>
    ''' Fills the controls from FormJctObj.JFlowKnown, so FormJctObj must already hold the junction.
    ''' New_JctLoad calls it only after LoadStaticData, LoadCustomData and LoadJctsIntoCombo,
    ''' because the unit, fluid and event lookups below only succeed for entries already in those
    ''' lists. It also writes back into the object: it can change Position and it clamps negative
    ''' transient settings.
    ''' </summary>
    Private Sub Load_FlowData()
        'Load form with data from object.

        If EXE_Mode Then On Error Resume Next

        Dim DatasetNum, EventPntr, ItemCounter As Integer
        Dim EventParam As Integer
        Dim Factor As Single
        Dim TempBln As Boolean
        Dim TempTransientDataSet As RawDataSet

        SetupJctName(Me)
        ' Pipe labels are only set for a real junction. At index 0 SetGlblEdt has already set them
        ' to None. SetConnectedPipeLabels reads the location option buttons, which are set further
        ' down, so it sees their state from before this load.
        If CurrentJctIndex > 0 Then SetConnectedPipeLabels()

        ' Custom Combo froze here
        OriginalCustomData = ""
        ' OriginalCustomData holds the type data string built at load time when a custom name is
        ' set, and stays empty otherwise.
        If Not EmptyString(Me.FormJctObj.CustomName) Then
            SetCustomCombo(Me)
            OriginalCustomData = FormJctObj.JFlowKnown.BuildJctTypeData(True)
        End If

        With FormJctObj.JFlowKnown

            ' With one pipe, the sign of its number decides the position. For example,
            ' PipeNumber(1)=5 with Position inflow is changed to outflow, and -5 with outflow is
            ' changed to inflow. The corrected Position is stored in the object.
            If FormJctObj.NumberOfPipes = 1 Then
                If FormJctObj.PipeNumber(1) > 0 And .Position = PosInflow Then
                    .Position = PosOutflow
                ElseIf FormJctObj.PipeNumber(1) < 0 And .Position = PosOutflow Then
                    .Position = PosInflow
                End If
            End If


            ClearOptions(FRM_Type)
            Select Case .Position
                Case PosInflow
                    OPT_Location_Inflow.Checked = True
                    ' With a single pipe, the option that would contradict the pipe's direction is
                    ' disabled.
                    If FormJctObj.NumberOfPipes = 1 Then OPT_Location_Outflow.Enabled = False  '30239
                Case PosOutflow
                    OPT_Location_Outflow.Checked = True
                    If FormJctObj.NumberOfPipes = 1 Then OPT_Location_Inflow.Enabled = False   '30239
            End Select
            LBL_TransTempInfo.Visible = OPT_Location_Outflow.Checked

            ' Cleared first so the flow box stays blank when the units are missing or not found in
            ' the unit combo.
            TXT_Flow.Text = ""
            If UnitsExist(.FlowUnits) Then
                ClearOptions(FRM_Flow)
                Select Case .FlowType
                    Case 0 : OPT_Flow_Volumetric.Checked = True
                    Case 1 : OPT_Flow_Mass.Checked = True
                End Select
                ' The number is shown only if the stored unit was found and selected, so a value
                ' is never shown next to the wrong unit.
                TempBln = Change_ComboBox_ListIndex(CMB_FlowUnits, .FlowUnits)
                If TempBln Then TXT_Flow.Text = ToSTR(.Flow)
                If SlurryMode() = slurrymodeEnum.slurrymodeSettling Then CMB_FlowTypeSlurry.SelectedIndex = .SlurryFlowType    '2011080969
            End If
            TXT_Loss.Text = ToSTR(.LossValue)

            LoadTransientGridHeaders()

            ' Index 0 and 1 run the same steps on different grids and checkboxes. Grid row i (from
            ' 1) gets XValue(i) in column 1, YValue(i,1) in column 2 and YValue(i,2) in column 3.
            For DatasetNum = 0 To 1
                'Load Transient Flow Data
                Select Case DatasetNum

                    Case 0 'First transient dataset

                        ' The grid's row count is reset to the dataset's point count before any
                        ' rows are written.
                        CommonControls.ResetMaxGridRowsOnDataLoad(GRD_TransientData_FirstTransient, .TransientData(DatasetNum).NumDataPoints)
                        TempTransientDataSet = .TransientData(DatasetNum)
                        For ItemCounter = 1 To TempTransientDataSet.NumDataPoints
                            With TempTransientDataSet
                                ' X values are converted to the preferred flow unit when the
                                ' stored units differ. For example, XValue 10 with a factor of 2
                                ' is shown as FormatStandard(20). Values that need no conversion
                                ' are shown with ToSTR instead.
                                If ParameterData.PreferredUnits(XPrefUnitSub_Mod.FlowPrefUnit) = .XUnits Then
                                    GRD_TransientData_FirstTransient.Set_TextMatrix(ItemCounter, 1, ToSTR(.XValue(ItemCounter)))
                                Else
                                    Factor = GetConversionFactor(XPrefUnitSub_Mod.FlowPrefUnit, .XUnits, ParameterData.PreferredUnits(XPrefUnitSub_Mod.FlowPrefUnit))
                                    GRD_TransientData_FirstTransient.Set_TextMatrix(ItemCounter, 1, FormatStandard(.XValue(ItemCounter) * Factor))
                                End If
                                ' Only Y values strictly above GetSpecialOutputFlags are shown.
                                ' Values at or below it give a blank cell. Y values are not
                                ' unit-converted.
                                If .YValue(ItemCounter, 1) > GetSpecialOutputFlags Then
                                    GRD_TransientData_FirstTransient.Set_TextMatrix(ItemCounter, 2, ToSTR(.YValue(ItemCounter, 1)))
                                Else
                                    GRD_TransientData_FirstTransient.Set_TextMatrix(ItemCounter, 2, vbNullString)
                                End If
                                If .YValue(ItemCounter, 2) > GetSpecialOutputFlags Then
                                    GRD_TransientData_FirstTransient.Set_TextMatrix(ItemCounter, 3, ToSTR(.YValue(ItemCounter, 2)))
                                Else
                                    GRD_TransientData_FirstTransient.Set_TextMatrix(ItemCounter, 3, vbNullString)
                                End If
                            End With
                        Next
                        TempTransientDataSet = Nothing

                        SetCheckBox(CHK_RepeatTransient_FirstTransient, FormJctObj.JFlowKnown.RepeatTransient(DatasetNum))

                    Case 1 'Second transient dataset

                        CommonControls.ResetMaxGridRowsOnDataLoad(GRD_TransientData_SecondTransient, .TransientData(DatasetNum).NumDataPoints)
                        TempTransientDataSet = .TransientData(DatasetNum)
                        For ItemCounter = 1 To TempTransientDataSet.NumDataPoints
                            With TempTransientDataSet
                                If ParameterData.PreferredUnits(XPrefUnitSub_Mod.FlowPrefUnit) = .XUnits Then
                                    GRD_TransientData_SecondTransient.Set_TextMatrix(ItemCounter, 1, ToSTR(.XValue(ItemCounter)))
                                Else
                                    Factor = GetConversionFactor(XPrefUnitSub_Mod.FlowPrefUnit, .XUnits, ParameterData.PreferredUnits(XPrefUnitSub_Mod.FlowPrefUnit))
                                    GRD_TransientData_SecondTransient.Set_TextMatrix(ItemCounter, 1, FormatStandard(.XValue(ItemCounter) * Factor))
                                End If
                                If .YValue(ItemCounter, 1) > GetSpecialOutputFlags Then
                                    GRD_TransientData_SecondTransient.Set_TextMatrix(ItemCounter, 2, ToSTR(.YValue(ItemCounter, 1)))
                                Else
                                    GRD_TransientData_SecondTransient.Set_TextMatrix(ItemCounter, 2, vbNullString)
                                End If
                                If .YValue(ItemCounter, 2) > GetSpecialOutputFlags Then
                                    GRD_TransientData_SecondTransient.Set_TextMatrix(ItemCounter, 3, ToSTR(.YValue(ItemCounter, 2)))
                                Else
                                    GRD_TransientData_SecondTransient.Set_TextMatrix(ItemCounter, 3, vbNullString)
                                End If
                            End With
                        Next
                        TempTransientDataSet = Nothing

                        SetCheckBox(CHK_RepeatTransient_SecondTransient, FormJctObj.JFlowKnown.RepeatTransient(DatasetNum))

                End Select

            Next DatasetNum

            ' Negative values are reset in the object itself, so that one option in each group
            ' below is checked. A value that matches no Case leaves its group cleared by
            ' ClearOptions.
            If FormJctObj.JFlowKnown.PctDependentValues < 0 Then FormJctObj.JFlowKnown.PctDependentValues = 0
            If FormJctObj.JFlowKnown.TransientSpecialCondition < 0 Then FormJctObj.JFlowKnown.TransientSpecialCondition = reviewNone
            If FormJctObj.JFlowKnown.AbsoluteTime < 0 Then FormJctObj.JFlowKnown.AbsoluteTime = 0

            ClearOptions(FRM_TransientData)
            ClearOptions(FRM_ApplyTransient)
            ClearOptions(FRM_Event)

            Select Case .PctDependentValues
                Case 0 : OPT_AbsoluteTransient_Absolute.Checked = True
                Case 1 : OPT_AbsoluteTransient_Relative.Checked = True
            End Select

            ' AbsoluteTime chooses the start mode and also decides how many events load below. A
            ' value of 1 loads only the first event, and 2 or 3 load both.
            Select Case .AbsoluteTime
                Case 0 : OPT_StartTransient_Time.Checked = True
                Case 1 : OPT_StartTransient_Single.Checked = True
                Case 2 : OPT_StartTransient_DualCyclic.Checked = True
                Case 3 : OPT_StartTransient_DualSequential.Checked = True
            End Select

            For EventNum = 0 To 1
                Select Case EventNum
                    Case 0
                        'First Event
                        If .AbsoluteTime >= 1 Then
                            LoadEventsinCombo(CMB_EventParameter_FirstEvent)
                            ' A negative stored parameter skips the rest of this event, so its
                            ' combos keep the list loaded just above.
                            If .EventParameter(EventNum) >= 0 Then
                                ' A negative lookup result is treated as not found and leaves the
                                ' current selection unchanged.
                                EventPntr = CMB_EventParameter_FirstEvent.RENVEVIAListGetIndex(.EventParameter(EventNum))
                                If EventPntr >= 0 Then CMB_EventParameter_FirstEvent.SelectedIndex = EventPntr  '31523
                                If EventPntr = TransEvent_Multi_Condition Then
                                    ' For a multi-condition event the operator field holds an ID
                                    ' number, shown as "M" plus three digits. For example, 7 gives
                                    ' "M007", which is passed to the user control kept in the
                                    ' tab's Tag.
                                    CType(FRM_EventTab_FirstEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID = "M" & Format(.EventOperator(EventNum), "000")
                                End If
                                EventPntr = CMB_EventOperator_FirstEvent.RENVEVIAListGetIndex(.EventOperator(EventNum))
                                EventParam = .EventParameter(EventNum)
                                ' The operator is cleared and the value box is marked undefined
                                ' when the parameter is not timer, steps or cycle and the operator
                                ' is ValueBetween or was not found in the list. Otherwise a found
                                ' operator is selected.
                                If EventParam <> TransEvent_TimerElapsed And EventParam <> TransEvent_StepsCompleted And EventParam <> TransEvent_Cycle And (.EventOperator(EventNum) = TransEventOp_ValueBetween Or EventPntr = -1) Then
                                    CMB_EventOperator_FirstEvent.ResetText()
                                    CMB_EventOperator_FirstEvent.SelectedIndex = -1
                                    ShowControlUndefinedIcon(TXT_EventValue_FirstEvent, ArrowDirection.Right)
                                ElseIf EventPntr >= 0 Then
                                    CMB_EventOperator_FirstEvent.SelectedIndex = EventPntr
                                End If
                                ' The event value is shown only when its units were found in the
                                ' unit combo.
                                TempBln = Change_ComboBox_ListIndex(CMB_EventValueUnits_FirstEvent, .EventValueUnits(EventNum))
                                If TempBln Then TXT_EventValue_FirstEvent.Text = ToSTR(.EventValue(EventNum))
                                ' Each location and object combo is set only when its stored value
                                ' is in the list. A miss leaves that combo's selection as it was.
                                EventPntr = CMB_EventFirstLocation_FirstEvent.RENVEVIAListGetIndex(.EventFirstLocation(EventNum))
                                If EventPntr >= 0 Then CMB_EventFirstLocation_FirstEvent.SelectedIndex = EventPntr
                                EventPntr = CMB_EventFirstObject_FirstEvent.RENVEVIAListGetIndex(.EventFirstObject(EventNum))
                                If EventPntr >= 0 Then CMB_EventFirstObject_FirstEvent.SelectedIndex = EventPntr
                                EventPntr = CMB_EventSecondLocation_FirstEvent.RENVEVIAListGetIndex(.EventSecondLocation(EventNum))
                                If EventPntr >= 0 Then CMB_EventSecondLocation_FirstEvent.SelectedIndex = EventPntr
                                EventPntr = CMB_EventSecondObject_FirstEvent.RENVEVIAListGetIndex(.EventSecondObject(EventNum))
                                If EventPntr >= 0 Then CMB_EventSecondObject_FirstEvent.SelectedIndex = EventPntr
                            End If
                        End If
                    Case 1
                        ' Same steps as the first event, except that a second event is loaded only
                        ' when AbsoluteTime is 2 or more.
                        If .AbsoluteTime >= 2 Then
                            LoadEventsinCombo(CMB_EventParameter_SecondEvent)
                            If .EventParameter(EventNum) >= 0 Then
                                EventPntr = CMB_EventParameter_SecondEvent.RENVEVIAListGetIndex(.EventParameter(EventNum))
                                If EventPntr >= 0 Then CMB_EventParameter_SecondEvent.SelectedIndex = EventPntr
                                If EventPntr = TransEvent_Multi_Condition Then
                                    CType(FRM_EventTab_SecondEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID = "M" & Format(.EventOperator(EventNum), "000")
                                End If
                                EventPntr = CMB_EventOperator_SecondEvent.RENVEVIAListGetIndex(.EventOperator(EventNum))
                                EventParam = .EventParameter(EventNum)
                                If EventParam <> TransEvent_TimerElapsed And EventParam <> TransEvent_StepsCompleted And EventParam <> TransEvent_Cycle And (.EventOperator(EventNum) = TransEventOp_ValueBetween Or EventPntr = -1) Then
                                    CMB_EventOperator_SecondEvent.ResetText()
                                    CMB_EventOperator_SecondEvent.SelectedIndex = -1
                                    ShowControlUndefinedIcon(TXT_EventValue_SecondEvent, ArrowDirection.Right)
                                ElseIf EventPntr >= 0 Then
                                    CMB_EventOperator_SecondEvent.SelectedIndex = EventPntr
                                End If
                                TempBln = Change_ComboBox_ListIndex(CMB_EventValueUnits_SecondEvent, .EventValueUnits(EventNum))
                                If TempBln Then TXT_EventValue_SecondEvent.Text = ToSTR(.EventValue(EventNum))
                                EventPntr = CMB_EventFirstLocation_SecondEvent.RENVEVIAListGetIndex(.EventFirstLocation(EventNum))
                                If EventPntr >= 0 Then CMB_EventFirstLocation_SecondEvent.SelectedIndex = EventPntr
                                EventPntr = CMB_EventFirstObject_SecondEvent.RENVEVIAListGetIndex(.EventFirstObject(EventNum))
                                If EventPntr >= 0 Then CMB_EventFirstObject_SecondEvent.SelectedIndex = EventPntr
                                EventPntr = CMB_EventSecondLocation_SecondEvent.RENVEVIAListGetIndex(.EventSecondLocation(EventNum))
                                If EventPntr >= 0 Then CMB_EventSecondLocation_SecondEvent.SelectedIndex = EventPntr
                                EventPntr = CMB_EventSecondObject_SecondEvent.RENVEVIAListGetIndex(.EventSecondObject(EventNum))
                                If EventPntr >= 0 Then CMB_EventSecondObject_SecondEvent.SelectedIndex = EventPntr
                            End If
                        End If
                End Select

            Next EventNum

            ClearOptions(FRM_Sizing)
            ' OptimizeFlag picks the sizing option. For AutoSizeActive, CostReportOnly is checked
            ' when automated sizing is not used anywhere. When it is in use, this code checks no
            ' option in the group.
            Select Case .OptimizeFlag
                Case AutoSizeDoNotSize
                    OPT_IncludeCost_DoNotInclude.Checked = True
                Case AutoSizeRunReport
                    OPT_IncludeCost_CostReportOnly.Checked = True
                Case AutoSizeActive
                    '31989 moved to main program
                    If IsAutomatedSizingUsedAny() Then
                    Else
                        OPT_IncludeCost_CostReportOnly.Checked = True
                    End If

            End Select

            ' The cost list is filled from the whole junction object, not only from JFlowKnown.
            FillJctCostInfo(LST_CostsInfo, FormJctObj)

            ' Temperature and fluid load only when heat transfer is modeled. The box is cleared
            ' first so it stays blank otherwise or when the units are not found.
            TXT_Temperature.Text = ""
            If IsHeatTransferModeled() Then
                If UnitsExist(.TemperatureUnits) Then
                    TempBln = Change_ComboBox_ListIndex(CMB_TemperatureUnits, .TemperatureUnits)
                    If TempBln Then TXT_Temperature.Text = ToSTR(.Temperature)
                End If
                '31343
                If Not EmptyString(.FluidName) Then TempBln = Change_ComboBox_ListIndex(CMB_Fluid, .FluidName)
            End If

        End With

        'Save any Design Alert ID recognized by CMS
        With FormJctObj
            ' Keeps the junction's design alert set IDs in slots 1 to N. ReDim to N also creates
            ' an unused slot 0, and zero alerts gives a one-slot array.
            NumSaveDAIDs = .NumDesignAlerts
            ReDim SaveDAIDs(NumSaveDAIDs)
            For DesAlertNum = 1 To .NumDesignAlerts
                SaveDAIDs(DesAlertNum) = .DesignAlertSetID(DesAlertNum)
            Next DesAlertNum

            ' The list is filled first and then checked. Only alerts of version 2 or higher get a
            ' checkmark, although every ID is kept in SaveDAIDs.
            DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 1)
            For DesAlertNum = 1 To .NumDesignAlerts
                If .DesignAlertVersion(DesAlertNum) >= 2 Then ' only evaluate versions 2 and up (CheckBoxes)
                    ItemCounter = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, .DesignAlertSetID(DesAlertNum))
                    If ItemCounter >= 0 Then LST_DesignAlerts.SetItemChecked(ItemCounter, True)
                End If
            Next DesAlertNum
        End With

        ' Runs after all JFlowKnown fields are loaded.
        LoadCommonJctData(Me)

        ' The tab indicators are refreshed last so they reflect every control loaded above.
        CheckTransientOnTab()
        CheckOptionalDataOnTab()
        CheckDesignAlertsOnTab()

    End Sub

    ''' <summary>
    ''' The reverse of the sizing mapping in Load_FlowData. If none of the three options is checked,
    ''' OptimizeFlag keeps its old value.
    ''' </summary>
    Private Sub TransferOptimizationData()
        If EXE_Mode Then On Error Resume Next

        With FormJctObj.JFlowKnown
            If OPT_IncludeCost_DoNotInclude.Checked Then
                .OptimizeFlag = AutoSizeDoNotSize
            ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
                .OptimizeFlag = AutoSizeRunReport
            ElseIf OPT_IncludeCost_All.Checked Then
                .OptimizeFlag = AutoSizeActive
            End If
        End With
    End Sub

    ''' <summary>
    ''' The order matters: copy the junction into FormJctObj, fill the lists, load the data, apply
    ''' read-only rules, apply highlighting, then clear LoadFlag.
    ''' </summary>
    Private Sub New_JctLoad()

        'Purpose:       Load data for this specific junction into the form.  Form is not visible.

        Dim TempInteger, ItemCounter As Integer

        If EXE_Mode Then On Error Resume Next

        BTN_Cancel.Enabled = True

        LoadFlag = True  'Flag to show that loading of junction data is in process.

        ' Index 0 is used for global edit and custom junction review, and both draw on JctObj(0).
        If Me.CurrentJctIndex = 0 Then   'Global Edit or Custom Junction Review

            SetGlblEdt()

            ' Custom review copies all of JctObj(0). Other uses copy only the icon index and
            ' rotation here.
            If Me.FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
                With FormJctObj
                    .CopyMeFrom(JctObj(0), 1)
                End With
            Else
                With FormJctObj
                    .IconIndex = JctObj(0).IconIndex
                    .IconRotation = JctObj(0).IconRotation
                End With
            End If

            ' Global edit then copies all of JctObj(0), which also covers the icon fields set just
            ' above.
            If FormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
                With FormJctObj
                    .CopyMeFrom(JctObj(0), 1)
                End With
            End If

        Else
            ' SetConnectedPipes is called on the source junction before it is copied into
            ' FormJctObj.
            TempInteger = JctObj(CurrentJctIndex).SetConnectedPipes(True)
            With FormJctObj
                .CopyMeFrom(JctObj(CurrentJctIndex), 1)

                TXT_JctNumber.Text = ToSTR(.Number)     'Jct Number
                .JctIndex = Me.CurrentJctIndex

                'In the ScenarioManager.LoadAllJunctionDataForThisScenario function:
                'We're checking for parameter grids in groups of three (JctObj...). But in this function,
                'the JctObj() array is actually a parameter grid.  We're just using it as a junction temporarily
                'and the current junction is (0 - specific junction) and never scenario grid.
                .SpecificJunctionType.ParentJctIndex = 0 - CurrentJctIndex

            End With
        End If

        LoadStaticData()

        LoadCustomData(CMB_CustomList, SpecificJctTypeEnum.Transient_Flow_Jct)

        LoadJctsIntoCombo(CMB_SameAs, SpecificJctTypeEnum.Transient_Flow_Jct, False, Me.FormJctObj.Number)

        ' A positive parent index adds a "Parent Junction Data" entry at the top of the Same As
        ' list, carrying that index as its data. The selection is then cleared so no entry appears
        ' chosen.
        ItemCounter = ScenarioMgr.FindParentArrayIndex(1, JctObj(CurrentJctIndex).Number)
        If ItemCounter > 0 Then
            CMB_SameAs.RENVEVIAListInsert(0, "Parent Junction Data", ItemCounter)    '8/20/02
            CMB_SameAs.SelectedIndex = -1
        End If

        ' Called only after every list above is filled, so the stored values can be found in the
        ' combos.
        Load_FlowData()

        ' Data review and custom review are checked first, then the scenario's read-only flag. A
        ' no-jump normal use only disables Jump and leaves the form editable.
        If FormUsage = specwinUsageEnum.specwinUsageDataReview Or FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
            SetupReadOnly()
        ElseIf ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag > 0 Then
            'Scenario selected as ReadOnly by default
            'Or Performance Review is active and the Read Only Scenario button on the form is switched to yes.
            SetupReadOnly()
        ElseIf FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
            BTN_Jump.Enabled = False  '9/10/08 Prevent Jump during standalone, cutline and datareview
        End If

        ' HighlightOn is computed first, then a simulated F2 press applies it. This runs while
        ' LoadFlag is still set.
        HighlightOn = CheckHighlight()            'used for the F2 option, Change_Highlight
        FlowJctForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.F2))

        ' Cleared only after all loading, so handlers that check LoadFlag react to user edits from
        ' now on.
        LoadFlag = False

        'Test for null and scenario grid
        If String.IsNullOrEmpty(TXT_Elevation.Text) Then SetLastElevationData(CMB_ElevationUnits, TXT_Elevation)

        ' Resets the cursor once loading is finished.
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub





	Private Sub LST_Undefined_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Undefined.SelectedIndexChanged
		
        ' Clears any selection as soon as one is made, so a non-empty list only displays its items
        ' and is never left with a selection.
        If LST_Undefined.RENVEVIAList.Count > 0 Then LST_Undefined.SelectedIndex = -1
		
	End Sub
	
	''' <summary>
	''' A positive pipe number goes to the upstream label and a negative one to the downstream
	''' label, taking PipeNumber(1) before PipeNumber(2). For example, -3 and 8 give upstream "8"
	''' and downstream "3". The checked location then overrides one side.
	''' </summary>
	Private Sub SetConnectedPipeLabels()
		
		Dim UpstreamPipe As Integer
		Dim DownstreamPipe As Integer
		
		If EXE_Mode Then On Error Resume Next
		
        UpstreamPipe = FormJctObj.PipeNumber(1)
        DownstreamPipe = FormJctObj.PipeNumber(2)

        ' With no positive pipe number, the upstream label shows None with an undefined icon.
        If UpstreamPipe > 0 Then
            LBL_ConnectedPipe_Upstream.Text = ToSTR(UpstreamPipe)
            HideControlUndefinedIcon(LBL_ConnectedPipe_Upstream)  'Modified to use label
        ElseIf DownstreamPipe > 0 Then
            LBL_ConnectedPipe_Upstream.Text = ToSTR(DownstreamPipe)
            HideControlUndefinedIcon(LBL_ConnectedPipe_Upstream)  'Modified to use label
        Else
            LBL_ConnectedPipe_Upstream.Text = "None"
            ShowControlUndefinedIcon(LBL_ConnectedPipe_Upstream, ArrowDirection.Right)  'Modified to use label
        End If

        ' The downstream label shows the absolute value, so a stored -3 appears as 3.
        If UpstreamPipe < 0 Then
            LBL_ConnectedPipe_Downstream.Text = ToSTR(System.Math.Abs(UpstreamPipe))
            HideControlUndefinedIcon(LBL_ConnectedPipe_Downstream)   'Modified to use label
        ElseIf DownstreamPipe < 0 Then
            LBL_ConnectedPipe_Downstream.Text = ToSTR(System.Math.Abs(DownstreamPipe))
            HideControlUndefinedIcon(LBL_ConnectedPipe_Downstream)   'Modified to use label
        Else
            LBL_ConnectedPipe_Downstream.Text = "None"
            ShowControlUndefinedIcon(LBL_ConnectedPipe_Downstream, ArrowDirection.Right)  'Modified to use label
        End If

        ' Inflow sets the upstream side to None and disables it, and outflow does the same to the
        ' downstream side. Each also hides that side's undefined icon, since no pipe is expected
        ' there.
        If OPT_Location_Inflow.Checked Then
            'Upstream
            LBL_ConnectedPipe_Upstream.Text = "None"
            LBL_ConnectedPipe_Upstream.Enabled = False
            HideControlUndefinedIcon(LBL_ConnectedPipe_Upstream)   'Modified to use label
            LBL_UpstreamPipe.Enabled = False
            'Downstream
            LBL_ConnectedPipe_Downstream.Enabled = True
            LBL_DownstreamPipe.Enabled = True
        ElseIf OPT_Location_Outflow.Checked Then
            'Downstream
            LBL_ConnectedPipe_Downstream.Text = "None"
            LBL_ConnectedPipe_Downstream.Enabled = False
            HideControlUndefinedIcon(LBL_ConnectedPipe_Downstream)   'Modified to use label
            LBL_DownstreamPipe.Enabled = False
            'Upstream
            LBL_ConnectedPipe_Upstream.Enabled = True
            LBL_UpstreamPipe.Enabled = True
        End If

    End Sub

	
	''' <summary>
	''' For global edit and custom review: there is no single junction number or connected pipe, so
	''' the number, Jump and pipe controls are blanked or disabled.
	''' </summary>
	Private Sub SetGlblEdt()
		
		TXT_JctNumber.Text = ""
		TXT_JctNumber.Enabled = False
		LBL_JctNumber.Enabled = False
        BTN_Jump.Enabled = False
		LBL_UpstreamPipe.Enabled = False
		LBL_DownstreamPipe.Enabled = False
		LBL_ConnectedPipe_Upstream.Text = "None"
		LBL_ConnectedPipe_Upstream.Enabled = False
		LBL_ConnectedPipe_Downstream.Text = "None"
		LBL_ConnectedPipe_Downstream.Enabled = False
		
	End Sub

	''' <summary>
	''' Two F2 presses re-run the highlight logic and still end in the user's original on or off
	''' state.
	''' </summary>
	Private Sub ToggleHighlightTwice()
		
        ' Skipped while LoadFlag is set, since New_JctLoad applies highlighting itself with one F2
        ' press.
        If LoadFlag=False Then
            'Toggle highlighting twice, so that user's intial state is maintained.
            FlowJctForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.F2))
            FlowJctForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.F2))
        End If

	End Sub

End Class
