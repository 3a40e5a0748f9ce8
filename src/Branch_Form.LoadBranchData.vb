' Loads one branch junction's stored data into this form's controls. New_JctLoad builds FormJctObj
' as a working copy, either of JctObj(0) for global editing or of the junction at CurrentJctIndex.
' It then fills the unit and lookup combos, sets FillGrid to -1 and calls Load_BranchData.
' Load_BranchData reads only from FormJctObj and writes the boundary flow, the pipe grid, the two
' transient grids and events, the sizing and cost options and the design alerts into controls.
' LoadFlag stays True across that whole sequence. UpdateStatusList goes the other way: it pushes
' control values back through Transfer_Branch_Data before refreshing the status list.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Arrow.CommonStrings
Imports DevExpress.XtraTab
Imports C1.Win.C1FlexGrid.Classic
Imports Arrow.AFTConverion
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes

Imports Arrow.DBCopy_Mod

Partial Friend Class Branch_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iCommonJunctionTransientform

    ''' <summary>
    ''' Fills every data control from FormJctObj, so the caller must have copied the junction into
    ''' FormJctObj and filled the unit combos (Load_Units) first. Stored units are selected by
    ''' matching entries already in those lists.
    ''' </summary>
    Private Sub Load_BranchData()
        'Purpose: Load Data into Form

        If EXE_Mode Then On Error Resume Next

        Dim i As Integer
        Dim LineNum As Integer
        Dim StartRow As Integer
        Dim ValidUnit As Boolean
        Dim CurrCol As Integer
        Dim Ndx As Integer
        Dim Ck As System.Windows.Forms.CheckBox
        Dim TransSet As Integer
        Dim EventParam As Integer

        SetupJctName(Me)

        'Code from original "Rebuild Grid" form
        If GRD_PipeData.Rows > 1 Then StartRow = GRD_PipeData.Rows - 1

        ' Clears the tracked focus cell so no cell from a previous load is treated as current.
        ColOnFocus = 0 : RowOnFocus = 0

        ' The pipe grid is only rebuilt when FillGrid is -1. Row 0 is the header and there is one
        ' row per connected pipe, but at least one data row is kept. For example, 3 pipes gives
        ' Rows = 4 and StartRow = 3, and 0 pipes gives Rows = 2. Global editing (index 0) always
        ' gets one row.
        If FillGrid = -1 Then  'Adjust to handle sort of elbow into/out of
            GRD_PipeData.Rows = 1
            If CurrentJctIndex > 0 Then
                StartRow = FormJctObj.NumberOfPipes
                If StartRow >= 1 Then
                    GRD_PipeData.Rows = StartRow + 1
                Else
                    GRD_PipeData.Rows = 2
                End If
            Else
                StartRow = 1
                GRD_PipeData.Rows = StartRow + 1
            End If
        End If

        ' Stays empty unless the junction has a custom name. Otherwise it holds the type data
        ' string built after the custom combo has been set.
        OriginalCustomData = ""
        If Not EmptyString(FormJctObj.CustomName) Then
            SetCustomCombo(Me)
            OriginalCustomData = FormJctObj.JBranch.BuildJctTypeData(True)
        End If

        With FormJctObj.JBranch

            LoadFlowRateUnits(.BoundaryFlowType, CMB_FlowUnits)

            ' Both boxes are blanked first, so they stay empty when no units are stored or when a
            ' unit cannot be matched.
            TXT_Flow.Text = ""
            TXT_BoundaryTemperature.Text = ""
            ' The steps form a chain. An unmatched flow unit leaves fluid, temperature option and
            ' flow all unloaded. An unmatched temperature unit leaves only the temperature box
            ' blank.
            If UnitsExist(.BoundaryFlowUnits) Then
                CHK_ImposedFlow.CheckState = System.Windows.Forms.CheckState.Checked
                ValidUnit = Change_ComboBox_ListIndex(CMB_FlowUnits, .BoundaryFlowUnits, False, False, False)
                If ValidUnit Then
                    ValidUnit = Change_ComboBox_ListIndex(CMB_Fluid, .FluidName, False, False, False)

                    'pick one
                    Select Case .BoundaryTempEnthFlag
                        Case 0 'temperature
                            OPT_Temperature_Temperature.Checked = True
                            ' The handler is called directly after setting Checked, so its work
                            ' runs even when the option was already checked and no CheckedChanged
                            ' event fires. A flag other than 0 or 1 selects neither option.
                            OPT_Temperature_Temperature_CheckedChanged(OPT_Temperature_Temperature, New EventArgs)
                        Case 1 'enthalpy
                            OPT_Temperature_Enthalpy.Checked = True
                            OPT_Temperature_Enthalpy_CheckedChanged(OPT_Temperature_Enthalpy, New EventArgs)
                    End Select

                    TXT_Flow.Text = ToSTR(.BoundaryFlow)
                    ValidUnit = Change_ComboBox_ListIndex(CMB_BoundaryTemperatureUnits, .BoundaryTemperatureUnits, False, False, False)
                    If ValidUnit Then
                        TXT_BoundaryTemperature.Text = ToSTR(.BoundaryTemperature)
                    End If
                End If
            End If

            'These are disabled from setupsizingcase code
            TXT_BoundaryTemperature.Enabled = True
            ' These controls are enabled whether or not any boundary data was loaded above.
            CMB_BoundaryTemperatureUnits.Enabled = True
            OPT_Temperature_Temperature.Enabled = True
            OPT_Temperature_Enthalpy.Enabled = True

        End With

        If FillGrid = -1 Then
            ' In global editing there is no real pipe list, so a single "All" row is shown with
            ' direction "In" and both K values 0.
            If CurrentJctIndex = 0 Then 'no fill grid
                With GRD_PipeData
                    .set_TextMatrix(1, 0, "All")
                    .set_TextMatrix(1, 1, "In")
                    .set_TextMatrix(1, 2, "0")
                    .set_TextMatrix(1, 3, "0")
                End With
            Else
                With GRD_PipeData
                    ' Row i shows FormJctObj pipe i. The sign of PipeNumber gives the direction
                    ' and its magnitude is both the shown text and the row data. For example, -7
                    ' shows "7" and "Out" and stores 7.
                    For i = 1 To .Rows - 1
                        .set_RowData(i, Math.Abs(FormJctObj.PipeNumber(i)))
                        .set_TextMatrix(i, 0, ToSTR(Math.Abs(FormJctObj.PipeNumber(i))))
                        If FormJctObj.PipeNumber(i) > 0 Then .set_TextMatrix(i, 1, "In") Else .set_TextMatrix(i, 1, "Out")
                        LineNum = PipeIndexFromTag(FormJctObj.PipeNumber(i))
                        ' A result of 0 from PipeIndexFromTag means no pipe matched the tag, so
                        ' both K columns show "0". Otherwise any K that is not positive is also
                        ' shown as "0".
                        If LineNum = 0 Then
                            .set_TextMatrix(i, 2, "0")
                            .set_TextMatrix(i, 3, "0")
                            .Text = "0"
                        Else
                            If FormJctObj.JBranch.K_In(i) > 0.0F Then
                                .set_TextMatrix(i, 2, ToSTR(FormJctObj.JBranch.K_In(i)))
                            Else
                                .set_TextMatrix(i, 2, "0")
                            End If
                            If FormJctObj.JBranch.K_Out(i) > 0.0F Then
                                .set_TextMatrix(i, 3, ToSTR(FormJctObj.JBranch.K_Out(i)))
                            Else
                                .set_TextMatrix(i, 3, "0")
                            End If
                        End If
                    Next i
                    .set_ColAlignment(0, AlignmentSettings.flexAlignCenterBottom)
                End With
            End If
            ' Resizes the grid using the row count worked out above. For the no-pipe case that is
            ' the value taken from the grid before the rebuild.
            SizeGrid(StartRow)
        End If

        With FormJctObj.JBranch
            ' Resets both transient grids to one data row and writes the headers. The row counts
            ' are set again below from each data set.
            Call LoadTransientGridHeaders()

            'Normal data for the first two indexes
            For CurrCol = 0 To 1
                'load grids
                Select Case CurrCol
                    Case 0
                        ' Resets the grid's row count to this data set's point count before rows 1
                        ' to NumDataPoints are filled. Column 1 holds time and column 2 the Y
                        ' value.
                        CommonControls.ResetMaxGridRowsOnDataLoad(GRD_TransientData_FirstTransient, .TransientData(CurrCol).NumDataPoints, 1, True)
                        With .TransientData(CurrCol)
                            For i = 1 To .NumDataPoints
                                ' Time is shown as stored when its unit equals preferred unit 24.
                                ' Otherwise it is multiplied by the conversion factor between the
                                ' two units and formatted.
                                If ComponentData.ParameterData.PreferredUnits(24) = .XUnits Then
                                    GRD_TransientData_FirstTransient.set_TextMatrix(i, 1, ToSTR(.XValue(i)))
                                Else
                                    GRD_TransientData_FirstTransient.set_TextMatrix(i, 1, FormatStandard(.XValue(i) * GetConversionFactor(24, .XUnits, ComponentData.ParameterData.PreferredUnits(24)), True))
                                End If

                                ' Y values not above the value returned by
                                ' GetSpecialOutputFlags(0, True) are shown as a blank cell instead
                                ' of a number.
                                If .YValue(i, 1) > GetSpecialOutputFlags(0, True) Then
                                    GRD_TransientData_FirstTransient.set_TextMatrix(i, 2, ToSTR(.YValue(i, 1)))
                                Else
                                    GRD_TransientData_FirstTransient.set_TextMatrix(i, 2, "")
                                End If
                            Next i
                        End With

                        ' SetCheckBox is applied through a local reference and the control is then
                        ' assigned back from it.
                        Ck = CHK_RepeatTransient_FirstTransient
                        SetCheckBox(Ck, .RepeatTransient(CurrCol))
                        CHK_RepeatTransient_FirstTransient = Ck
                    ' Same steps as Case 0, aimed at the second transient grid and its repeat
                    ' check box.
                    Case 1
                        CommonControls.ResetMaxGridRowsOnDataLoad(GRD_TransientData_SecondTransient, .TransientData(CurrCol).NumDataPoints, 1, True)
                        With .TransientData(CurrCol)
                            For i = 1 To .NumDataPoints
                                If ComponentData.ParameterData.PreferredUnits(24) = .XUnits Then
                                    GRD_TransientData_SecondTransient.set_TextMatrix(i, 1, ToSTR(.XValue(i)))
                                Else
                                    GRD_TransientData_SecondTransient.set_TextMatrix(i, 1, FormatStandard(.XValue(i) * GetConversionFactor(24, .XUnits, ComponentData.ParameterData.PreferredUnits(24)), True))
                                End If

                                If .YValue(i, 1) > GetSpecialOutputFlags(0, True) Then
                                    GRD_TransientData_SecondTransient.set_TextMatrix(i, 2, ToSTR(.YValue(i, 1)))
                                Else
                                    GRD_TransientData_SecondTransient.set_TextMatrix(i, 2, "")
                                End If
                            Next i
                        End With

                        Ck = CHK_RepeatTransient_SecondTransient
                        SetCheckBox(Ck, .RepeatTransient(CurrCol))
                        CHK_RepeatTransient_SecondTransient = Ck
                End Select
            Next CurrCol

            ' Negative flags are reset to 0 in FormJctObj.JBranch itself, not just on screen, so a
            ' negative value selects the first option of its group.
            If .PctDependentValues < 0 Then .PctDependentValues = 0
            If .TransientSpecialCondition < 0 Then .TransientSpecialCondition = 0
            If .AbsoluteTime < 0 Then .AbsoluteTime = 0

            'First clear all controls
            ClearOptions(FRM_TransientData)
            ' The option groups are cleared before being set, so a value outside the listed cases
            ' leaves its group with nothing checked rather than a stale choice.
            ClearOptions(FRM_ApplyTransient)
            ClearOptions(FRM_Event)

            'Now set controls
            Select Case .PctDependentValues
                Case 0
                    OPT_AbsoluteTransient_Absolute.Checked = True
                Case 1
                    OPT_AbsoluteTransient_Relative.Checked = True
            End Select
            ' Each start mode 0 to 3 maps to one option button. The same value also decides below
            ' how many events are loaded.
            Select Case .AbsoluteTime
                Case 0
                    OPT_StartTransient_Time.Checked = True
                Case 1
                    OPT_StartTransient_Single.Checked = True
                Case 2
                    OPT_StartTransient_DualCyclic.Checked = True
                Case 3
                    OPT_StartTransient_DualSequential.Checked = True
            End Select

            ' Event 0 is loaded when AbsoluteTime is at least 1, and event 1 only when it is at
            ' least 2. For example, AbsoluteTime = 1 fills only the first event's controls and 0
            ' fills none.
            For TransSet = 0 To 1
                'Load event data
                If (TransSet = 0 And .AbsoluteTime >= 1) Or (TransSet = 1 And .AbsoluteTime >= 2) Then
                    Select Case TransSet
                        Case 0 'FirstEvent
                            LoadEventsinCombo(CMB_EventParameter_FirstEvent)
                            ' A negative stored parameter means no event parameter is stored. The
                            ' parameter combo is then left as LoadEventsinCombo filled it and the
                            ' remaining event controls are not loaded.
                            If .EventParameter(TransSet) >= 0 Then
                                Ndx = CMB_EventParameter_FirstEvent.RENVEVIAListGetIndex(.EventParameter(TransSet))
                                If Ndx >= 0 Then
                                    CMB_EventParameter_FirstEvent.SelectedIndex = Ndx
                                End If
                                ' When the parameter matches list index 0, the stored operator
                                ' becomes the multicondition ID on the control held in the tab's
                                ' Tag. For example, operator 5 gives "M005". The Tag must hold a
                                ' TransEventMultiCondition_UC for CType to succeed.
                                If Ndx = 0 Then
                                    CType(FRM_EventTab_FirstEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID = "M" & Format(.EventOperator(TransSet), "000") 'Change multicondition form selection to stored value
                                End If
                                Ndx = CMB_EventOperator_FirstEvent.RENVEVIAListGetIndex(.EventOperator(TransSet))
                                EventParam = .EventParameter(TransSet)
                                ' The operator is cleared and the undefined icon is shown when the
                                ' parameter is not 8, 9 or 10 and the operator is 2 or not in the
                                ' list. Parameter 3 with operator 2 is cleared, while parameter 9
                                ' with operator 2 is selected if found.
                                If EventParam <> 8 And EventParam <> 10 And EventParam <> 9 And (.EventOperator(TransSet) = 2 Or Ndx = -1) Then
                                    CMB_EventOperator_FirstEvent.ResetText()
                                    CMB_EventOperator_FirstEvent.SelectedIndex = -1
                                    ShowControlUndefinedIcon(TXT_EventValue_FirstEvent, ArrowDirection.Right, Nothing, "")
                                Else
                                    If Ndx >= 0 Then
                                        CMB_EventOperator_FirstEvent.SelectedIndex = Ndx
                                    End If
                                End If
                                ' The event value text is filled only when the stored units match
                                ' an entry in the units combo.
                                If Change_ComboBox_ListIndex(CMB_EventValueUnits_FirstEvent, .EventValueUnits(TransSet), False, False, False) Then
                                    TXT_EventValue_FirstEvent.Text = ToSTR(.EventValue(TransSet))
                                End If
                                ' Each of the four location and object combos is selected only
                                ' when its stored value is found. Otherwise it keeps its current
                                ' selection.
                                Ndx = CMB_EventFirstLocation_FirstEvent.RENVEVIAListGetIndex(.EventFirstLocation(TransSet))
                                If Ndx >= 0 Then
                                    CMB_EventFirstLocation_FirstEvent.SelectedIndex = Ndx
                                End If
                                Ndx = CMB_EventFirstObject_FirstEvent.RENVEVIAListGetIndex(.EventFirstObject(TransSet))
                                If Ndx >= 0 Then
                                    CMB_EventFirstObject_FirstEvent.SelectedIndex = Ndx
                                End If
                                Ndx = CMB_EventSecondLocation_FirstEvent.RENVEVIAListGetIndex(.EventSecondLocation(TransSet))
                                If Ndx >= 0 Then
                                    CMB_EventSecondLocation_FirstEvent.SelectedIndex = Ndx
                                End If
                                Ndx = CMB_EventSecondObject_FirstEvent.RENVEVIAListGetIndex(.EventSecondObject(TransSet))
                                If Ndx >= 0 Then
                                    CMB_EventSecondObject_FirstEvent.SelectedIndex = Ndx
                                End If
                            End If
                        Case 1
                            ' The second event repeats the first event's steps using the
                            ' _SecondEvent controls and index 1 of the stored arrays.
                            LoadEventsinCombo(CMB_EventParameter_SecondEvent)
                            If .EventParameter(TransSet) >= 0 Then
                                Ndx = CMB_EventParameter_SecondEvent.RENVEVIAListGetIndex(.EventParameter(TransSet))
                                If Ndx >= 0 Then
                                    CMB_EventParameter_SecondEvent.SelectedIndex = Ndx
                                End If
                                If Ndx = 0 Then
                                    CType(FRM_EventTab_SecondEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID = "M" & Format(.EventOperator(TransSet), "000") 'Change multicondition form selection to stored value
                                End If
                                Ndx = CMB_EventOperator_SecondEvent.RENVEVIAListGetIndex(.EventOperator(TransSet))
                                EventParam = .EventParameter(TransSet)
                                If EventParam <> 8 And EventParam <> 10 And EventParam <> 9 And (.EventOperator(TransSet) = 2 Or Ndx = -1) Then
                                    CMB_EventOperator_SecondEvent.ResetText()
                                    CMB_EventOperator_SecondEvent.SelectedIndex = -1
                                    ShowControlUndefinedIcon(TXT_EventValue_SecondEvent, ArrowDirection.Right, Nothing, "")
                                Else
                                    If Ndx >= 0 Then
                                        CMB_EventOperator_SecondEvent.SelectedIndex = Ndx
                                    End If
                                End If
                                If Change_ComboBox_ListIndex(CMB_EventValueUnits_SecondEvent, .EventValueUnits(TransSet), False, False, False) Then
                                    TXT_EventValue_SecondEvent.Text = ToSTR(.EventValue(TransSet))
                                End If
                                Ndx = CMB_EventFirstLocation_SecondEvent.RENVEVIAListGetIndex(.EventFirstLocation(TransSet))
                                If Ndx >= 0 Then
                                    CMB_EventFirstLocation_SecondEvent.SelectedIndex = Ndx
                                End If
                                Ndx = CMB_EventFirstObject_SecondEvent.RENVEVIAListGetIndex(.EventFirstObject(TransSet))
                                If Ndx >= 0 Then
                                    CMB_EventFirstObject_SecondEvent.SelectedIndex = Ndx
                                End If
                                Ndx = CMB_EventSecondLocation_SecondEvent.RENVEVIAListGetIndex(.EventSecondLocation(TransSet))
                                If Ndx >= 0 Then
                                    CMB_EventSecondLocation_SecondEvent.SelectedIndex = Ndx
                                End If
                                Ndx = CMB_EventSecondObject_SecondEvent.RENVEVIAListGetIndex(.EventSecondObject(TransSet))
                                If Ndx >= 0 Then
                                    CMB_EventSecondObject_SecondEvent.SelectedIndex = Ndx
                                End If
                            End If
                    End Select
                End If
            Next TransSet

            ' A stored choice of sizing plus cost falls back to cost report only when
            ' IsAutomatedSizingUsedAny returns False.
            ClearOptions(FRM_Sizing)
            Select Case .OptimizeFlag
                Case PipeOptFlagEnum.usNoSzCstRpt
                    OPT_IncludeCost_DoNotInclude.Checked = True
                Case PipeOptFlagEnum.usOnlyCstRpt
                    OPT_IncludeCost_CostReportOnly.Checked = True
                Case PipeOptFlagEnum.usSzAndCstRpt
                    If IsAutomatedSizingUsedAny() Then
                        OPT_IncludeCost_All.Checked = True
                    Else
                        OPT_IncludeCost_CostReportOnly.Checked = True
                    End If
            End Select

            FillJctCostInfo(LST_CostsInfo, FormJctObj)

        End With

        'Load design alerts
        With FormJctObj

            ' The junction's design alert IDs are kept before the list is refilled. ReDim gives
            ' indexes 0 to NumSaveDAIDs, with entries stored from 1, so index 0 is not filled
            ' here.
            NumSaveDAIDs = .NumDesignAlerts
            ReDim SaveDAIDs(NumSaveDAIDs)
            For i = 1 To .NumDesignAlerts
                SaveDAIDs(i) = .DesignAlertSetID(i)
            Next i

            ComponentData.DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 1, False)

            ' Only alerts with version 2 or higher are checked in the list. Lower versions are
            ' still kept in SaveDAIDs, and IDs not found in the list are skipped.
            For i = 1 To .NumDesignAlerts
                If .DesignAlertVersion(i) >= 2 Then
                    Ndx = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, .DesignAlertSetID(i))
                    If Ndx >= 0 Then
                        LST_DesignAlerts.SetItemChecked(Ndx, True)
                    End If
                End If
            Next i

        End With

        'Check to see if any parameters exist on the 2nd tab.
        LoadCommonJctData(Me)

        ' The tab checks run last, after every control has been loaded.
        CheckTransientOnTab()
        CheckOptionalDataOnTab()
        CheckDesignAlertsOnTab()

    End Sub

    ''' <summary>
    ''' Both transient grids are set to three columns and one data row, with header text and cell
    ''' data tagged on columns 1 and 2. The column 2 header reads the absolute option and the
    ''' selected flow unit as they stand at call time.
    ''' </summary>
    Private Sub LoadTransientGridHeaders()
        Dim TransSet As Integer
        Dim i As Integer
        Dim txControl As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic

        For TransSet = 0 To 1

            Select Case TransSet
                Case 0
                    txControl = GRD_TransientData_FirstTransient
                Case 1
                    txControl = GRD_TransientData_SecondTransient
            End Select

            ' Caps the grid at one data row before the headers are written. Load_BranchData later
            ' resets the row count from the stored point count.
            SetGridMaxRows(txControl, 1)

            With txControl

                .Cols = 3

                .set_RowHeight(0, 30)
                .set_TextMatrix(0, 0, "Data" & vbCrLf & "Point")
                .set_TextMatrix(0, 1, "Time" & vbCrLf & "(" & GetCustomDisplayUnit(24, ComponentData.ParameterData.PreferredUnits(24)) & ")")
                .set_Cell(CellPropertySettings.flexcpData, 0, 1, 24)
                If OPT_AbsoluteTransient_Absolute.Checked Then
                    .set_TextMatrix(0, 2, "Mass Flow " & vbCrLf & "(" & CMB_FlowUnits.RENVEVIAListSelectedNameDisplayText() & ")")
                    .set_Cell(CellPropertySettings.flexcpData, 0, 2, 5)
                Else
                    .set_TextMatrix(0, 2, "% Flow of" & vbCrLf & "Steady State")
                    .set_Cell(CellPropertySettings.flexcpData, 0, 2, -1)
                End If

                ' Numbers each existing data row from 1 in column 0.
                For i = 1 To .Rows - 1
                    .set_TextMatrix(i, 0, ToSTR(i))
                Next i

                .set_FixedAlignment(0, AlignmentSettings.flexAlignCenterBottom)
                .set_FixedAlignment(1, AlignmentSettings.flexAlignCenterBottom)
                .set_FixedAlignment(2, AlignmentSettings.flexAlignCenterBottom)
                .set_ColAlignment(0, AlignmentSettings.flexAlignCenterBottom)
                .set_ColAlignment(1, AlignmentSettings.flexAlignRightBottom)
                .set_ColAlignment(2, AlignmentSettings.flexAlignRightBottom)

                ' Sizes the grid first, then applies a floor to column 2's width so that the
                ' header stays visible.
                Call SizeGridGenericTopBottomRowsOnly(txControl, 10, 0)

                If .get_ColWidth(2) < 54 Then .set_ColWidth(2, 54)

            End With
        Next TransSet
        'End Transient Tab Section-----------------------

    End Sub

    ''' <summary>
    ''' Transfer_Branch_Data(False) copies the current control values into FormJctObj first, so the
    ''' status list reflects what is on screen rather than what was loaded.
    ''' </summary>
    Private Sub UpdateStatusList()

        If EXE_Mode Then On Error Resume Next

        Call Transfer_Branch_Data(False)
        FormJctObj.ShowSpecWindowStatus(LST_Undefined)

    End Sub

    ''' <summary>
    ''' Fills the temperature, flow and fluid lists that Load_BranchData later searches when it
    ''' selects the stored units and fluid.
    ''' </summary>
    Private Sub Load_Units()

        Load_Temperature_Units(CMB_InitialTemperatureUnits)
        Load_Temperature_Units(CMB_BoundaryTemperatureUnits)
        Load_MassFlowRate_Units(CMB_FlowUnits)
        Load_ProjectFluids(CMB_Fluid)

    End Sub

    ''' <summary>
    ''' Prepares FormJctObj and the combos for a junction, runs Load_BranchData, then applies
    ''' read-only state and the final focus. LoadFlag stays True until all of that is done.
    ''' </summary>
    Private Sub New_JctLoad()

        Dim ElbCnt As Integer
        Dim PIX As Integer

        If EXE_Mode Then On Error Resume Next
        BTN_Cancel.Enabled = True

        LoadFlag = True
        Popup = 0

        If CurrentJctIndex = 0 Then
            'Editing a branch on the Global form data
            SetGlblEdt()
            ' Custom junction review copies all of junction 0. Other global uses take only its
            ' icon, and global edit also adds a (0, 0) pipe to both JctObj(0) and FormJctObj.
            ' Global edit then copies junction 0 again below, over the icon values set here.
            If FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
                FormJctObj.CopyMeFrom(JctObj(0), 1)
            Else
                FormJctObj.IconIndex = JctObj(0).IconIndex
                FormJctObj.IconRotation = JctObj(0).IconRotation
                If FormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
                    Call JctObj(0).AddPipe(0, 0, False, False)
                    Call FormJctObj.AddPipe(0, 0, False, False)
                End If
            End If

            If FormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
                FormJctObj.CopyMeFrom(JctObj(0), 1)
            End If
        Else
            'Editing a branch in a local scenario
            ElbCnt = JctObj(CurrentJctIndex).SetConnectedPipes(True, False)
            ' SetConnectedPipes runs on the stored junction before the copy, so FormJctObj
            ' receives its current pipe connections.
            FormJctObj.CopyMeFrom(JctObj(CurrentJctIndex), 1)
            TXT_JctNumber.Text = ToSTR(FormJctObj.Number)
            FormJctObj.JctIndex = CurrentJctIndex
            ' The parent index is stored as the negated junction index.
            FormJctObj.SpecificJunctionType.ParentJctIndex = -CurrentJctIndex
        End If
        ' The four columns are pipe number, direction, K in and K out, matching the columns
        ' Load_BranchData fills.
        GRD_PipeData.Cols = 4

        Call Load_Units()

        'Add Custom Piping Combo
        LoadCustomData(CMB_CustomList, 1)

        'Load Same as combo
        LoadJctsIntoCombo(CMB_SameAs, 1, False, FormJctObj.Number, False, False, True, False)

        ' When FindParentArrayIndex returns a positive index, a "Parent Junction Data" entry
        ' carrying that index is inserted at the top. The selection is cleared so that nothing
        ' starts selected.
        PIX = ComponentData.ScenarioMgr.FindParentArrayIndex(1, JctObj(CurrentJctIndex).Number)
        If PIX > 0 Then
            CMB_SameAs.RENVEVIAListInsert(0, "Parent Junction Data", PIX)
            CMB_SameAs.SelectedIndex = -1
        End If

        ' Setting FillGrid to -1 makes Load_BranchData rebuild the pipe grid from FormJctObj.
        FillGrid = -1
        Call Load_BranchData()

        GRD_PipeData.Col = 1
        ' Focus starts on the direction column of the first pipe row, or on the header row when
        ' there are no pipes.
        If FormJctObj.NumberOfPipes > 0 Then GRD_PipeData.Row = 1 Else GRD_PipeData.Row = 0

        ' Review modes and read-only scenarios lock the form. Otherwise only NormalNoJump changes
        ' anything, and it disables the jump button.
        If FormUsage = specwinUsageEnum.specwinUsageDataReview Or FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
            SetupReadOnly()
        Else
            If ComponentData.ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag > 0 Then
                SetupReadOnly()
            Else
                If FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
                    BTN_Jump.Enabled = False
                End If
            End If
        End If

        ' Selects the whole junction number so that typing replaces it.
        TXT_JctNumber.SelectionStart = 0 : TXT_JctNumber.SelectionLength = TXT_JctNumber.Text.Length

        LoadFlag = False
        CloseFormFlag = False

        HighlightOn = CheckHighlight()

        ' Sends an F2 key event through the form's KeyDown handler once loading is finished.
        BranchForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))

        'Grab last used defaults for elevation/units for loading non-existant data - only happens if loaded from a blank junction
        If String.IsNullOrEmpty(TXT_Elevation.Text) Then
            ' Last used elevation data is applied only when the elevation box is still empty after
            ' loading.
            SetLastElevationData(CMB_ElevationUnits, TXT_Elevation)
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Global editing has no single junction number, so the number box, its label and the jump
    ''' button are all disabled.
    ''' </summary>
    Private Sub SetGlblEdt()

        TXT_JctNumber.Text = ""
        TXT_JctNumber.Enabled = False
        LBL_JctNumber.Enabled = False
        BTN_Jump.Enabled = False

    End Sub

End Class
