' Loads a pressure-assigned junction's stored data into this editor form and builds its pipe
' K-factor grid. New_JctLoad runs first: it prepares the working copy FormJctObj from JctObj,
' either the global-edit object at index 0 or a specific junction, and fills the unit and list
' combos. It then sets FillGrid to -1 and calls Load_PressureJctData, which moves values from
' FormJctObj.JPresKnown into the controls, rebuilds the pipe grid and finishes with SizeGrid. The
' shared state is FormJctObj, CurrentJctIndex, FillGrid, Popup and LoadFlag, and LoadFlag stays
' True for the whole load. GRD_PipeData_SelChange later switches the make-same button to match the
' grid column the user moves to.
Option Compare Text
#Region "Imports"
Option Strict Off
Option Explicit On
#End Region

Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.ComponentModel
Imports MIBENIX.RENVEVIA.Calculation
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Report

Partial Friend Class AssignedPressure_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm 'implements the interface into this form
    Implements iCommonJunctionTransientform
    Implements iFillingDraining 'implements the interface into this form

#Region "Loading/Unloading"

    ''' <summary>
    ''' Copies FormJctObj and its JPresKnown data into the form controls. It depends on LoadUnits
    ''' having filled the unit combos first, because every value is shown only after its stored
    ''' units are matched in a combo. When FillGrid is -1 it also rebuilds the pipe grid rows from
    ''' the junction.
    ''' </summary>
    Private Sub Load_PressureJctData()

        Dim i As Integer
        Dim NumRows As Integer
        Dim NewCol As Integer
        Dim Ndx As Integer
        Dim RetVal As Integer

        ' In EXE_Mode any runtime error is skipped and the load continues with the next statement,
        ' so one failed control update does not stop the rest of the form from filling.
        If EXE_Mode Then
            On Error Resume Next
        End If

        SetupJctName(Me) 'Set the Junction Display Name
        ' Row 0 is the header, so the data row count is Rows minus one.
        If (GRD_PipeData.Rows > 1) Then
            NumRows = GRD_PipeData.Rows - 1
        End If
        ColOnFocus = 0
        RowOnFocus = fgrPressureRow.Flow_In_K_value

        ' Grid rows are one header plus one per pipe, so a junction with 3 pipes gives Rows = 4. A
        ' junction with no pipes still gets one data row, which SizeGrid hides when its pipe cell
        ' is empty or "0". The global-edit object (index 0) always gets a single data row.
        If FillGrid = -1 Then
            GRD_PipeData.Rows = 1
            If CurrentJctIndex > 0 Then
                NumRows = FormJctObj.NumberOfPipes 'grab the number of pipes on the junction object
                'This is what is going to be put on the grid ( fgrPipeJunctionRow).
                If NumRows >= 1 Then
                    GRD_PipeData.Rows = (NumRows + 1)
                Else  'at least one row is needed on the grid ( fgrPipeJunctionRow)
                    GRD_PipeData.Rows = 2
                End If
            Else
                NumRows = 1
                GRD_PipeData.Rows = NumRows + 1
            End If
        End If

        ' Stays empty unless the junction carries a custom name; in that case it holds the string
        ' built from JPresKnown at load time.
        OriginalCustomData = ""
        If Not EmptyString(FormJctObj.CustomName) Then
            SetCustomCombo(Me)
            OriginalCustomData = FormJctObj.JPresKnown.BuildJctTypeData(True)
        End If

        With FormJctObj.JPresKnown

            ' Each value box is cleared first and refilled only when its units exist and
            ' Change_ComboBox_ListIndex succeeds, so a number is never shown against a units combo
            ' that failed to match.
            If Not EmptyString(.FluidName) Then _
                RetVal = Change_ComboBox_ListIndex(CMB_Fluid, .FluidName, False, False, False)


            TXT_Pressure.Text = ""
            If UnitsExist(.PressureUnits) Then
                RetVal = Change_ComboBox_ListIndex(CMB_PressureUnits, .PressureUnits, False, False, False) 'set the units    
                If RetVal Then _
                    TXT_Pressure.Text = ToSTR(.Pressure) 'show pressure
            End If

            TXT_Temperature.Text = ""
            ' Temperature is loaded only when heat transfer is modeled; otherwise the text box is
            ' left blank.
            If IsHeatTransferModeled() Then
                If UnitsExist(.TemperatureUnits) Then
                    RetVal = Change_ComboBox_ListIndex(CMB_TemperatureUnits, .TemperatureUnits, False, False, False) 'set the units    
                    If RetVal Then _
                        TXT_Temperature.Text = ToSTR(.Temperature) 'show temperature
                End If
            Else
            End If
            If .BalanceEnergy = True Then _
                CHK_BalanceEnergy.CheckState = CheckState.Checked Else CHK_BalanceEnergy.CheckState = CheckState.Unchecked
            If .BalanceConcentration = True Then _
                CHK_BalanceConcentration.CheckState = CheckState.Checked Else CHK_BalanceConcentration.CheckState = CheckState.Unchecked
            ' Restricted area uses the same rule: the value is shown only after its units are
            ' selected.
            If UnitsExist(.RestrictedAreaUnits) Then
                RetVal = Change_ComboBox_ListIndex(CMB_CdAUnits, .RestrictedAreaUnits, False, False, False) 'set the units    
                If RetVal Then _
                    TXT_CdA.Text = ToSTR(.RestrictedArea) 'show restricted area
            End If
            ' Only the stagnation and static values are handled; any other stored value leaves
            ' both option buttons as they were.
            Select Case .Stagnation
                Case AssignedPressure.fgrStagnation.stagnation
                    OPT_Stagnation_Stagnation.Checked = True
                Case AssignedPressure.fgrStagnation.static_Renamed
                    OPT_Stagnation_Static.Checked = True
            End Select

            'Load up the transient form
            LoadTransientGridHeaders()

            ' Both transient pages follow the same steps on their own grid. The grid is sized from
            ' NumDataPoints, rows 1 to NumDataPoints are filled with X in column 1 and the two
            ' pressures in columns 2 and 3, and then the page's repeat checkbox is set.
            For i = fgrTransientPage.fgrFirstTransientPage To fgrTransientPage.fgrSecondTransientPage
                Select Case i
                    Case fgrTransientPage.fgrFirstTransientPage
                        'First transient
                        CommonControls.ResetMaxGridRowsOnDataLoad(GRD_TransientData_FirstTransient, .TransientData(i).NumDataPoints, 1, True)
                        With .TransientData(i)
                            For Ndx = 1 To .NumDataPoints
                                ' X is shown as stored when its units equal the preferred length
                                ' units. Otherwise it is multiplied by the factor from XUnits to
                                ' the preferred units and formatted. For example, a stored 5 with
                                ' a factor of 2 shows as 10.
                                If ComponentData.ParameterData.PreferredUnits(fgrParamNo.fgrParamXLength) = .XUnits Then
                                    GRD_TransientData_FirstTransient.set_TextMatrix(Ndx, 1, ToSTR(.XValue(Ndx)))
                                Else
                                    GRD_TransientData_FirstTransient.set_TextMatrix(Ndx, 1, FormatStandard((.XValue(Ndx) * GetConversionFactor(fgrParamNo.fgrParamXLength, .XUnits, ComponentData.ParameterData.PreferredUnits(fgrParamNo.fgrParamXLength))), True))
                                End If
                                ' A pressure is shown only when it is above the threshold from
                                ' GetSpecialOutputFlags(0, True); values at or below it leave the
                                ' cell blank.
                                If .YValue(Ndx, fgrYValues.fgrPres1) > GetSpecialOutputFlags(0, True) Then
                                    GRD_TransientData_FirstTransient.set_TextMatrix(Ndx, 2, ToSTR(.YValue(Ndx, fgrYValues.fgrPres1)))
                                Else
                                    GRD_TransientData_FirstTransient.set_TextMatrix(Ndx, 2, "")
                                End If
                                If .YValue(Ndx, fgrYValues.fgrPres2) > GetSpecialOutputFlags(0, True) Then
                                    GRD_TransientData_FirstTransient.set_TextMatrix(Ndx, 3, ToSTR(.YValue(Ndx, fgrYValues.fgrPres2)))
                                Else
                                    GRD_TransientData_FirstTransient.set_TextMatrix(Ndx, 3, "")
                                End If
                            Next Ndx
                        End With
                        SetCheckBox(CHK_RepeatTransient_FirstTransient, .RepeatTransient(i))
                    Case fgrTransientPage.fgrSecondTransientPage
                        'Second transient
                        CommonControls.ResetMaxGridRowsOnDataLoad(GRD_TransientData_SecondTransient, .TransientData(i).NumDataPoints, 1, True)

                        With .TransientData(i)
                            For Ndx = 1 To .NumDataPoints
                                If ComponentData.ParameterData.PreferredUnits(fgrParamNo.fgrParamXLength) = .XUnits Then
                                    GRD_TransientData_SecondTransient.set_TextMatrix(Ndx, 1, ToSTR(.XValue(Ndx)))
                                Else
                                    GRD_TransientData_SecondTransient.set_TextMatrix(Ndx, 1, FormatStandard((.XValue(Ndx) * GetConversionFactor(fgrParamNo.fgrParamXLength, .XUnits, ComponentData.ParameterData.PreferredUnits(fgrParamNo.fgrParamXLength))), True))
                                End If
                                If .YValue(Ndx, fgrYValues.fgrPres1) > GetSpecialOutputFlags(0, True) Then
                                    GRD_TransientData_SecondTransient.set_TextMatrix(Ndx, 2, ToSTR(.YValue(Ndx, fgrYValues.fgrPres1)))
                                Else
                                    GRD_TransientData_SecondTransient.set_TextMatrix(Ndx, 2, "")
                                End If
                                If .YValue(Ndx, fgrYValues.fgrPres2) > GetSpecialOutputFlags(0, True) Then
                                    GRD_TransientData_SecondTransient.set_TextMatrix(Ndx, 3, ToSTR(.YValue(Ndx, fgrYValues.fgrPres2)))
                                Else
                                    GRD_TransientData_SecondTransient.set_TextMatrix(Ndx, 3, "")
                                End If
                            Next Ndx
                        End With
                        SetCheckBox(CHK_RepeatTransient_SecondTransient, .RepeatTransient(i))
                End Select
            Next i
            ' Negative values are clamped to 0 on JPresKnown itself, not just on the form, before
            ' they are used to choose options.
            If .PctDependentValues < 0 Then .PctDependentValues = 0
            If .TransientSpecialCondition < 0 Then .TransientSpecialCondition = 0
            If .AbsoluteTime < 0 Then .AbsoluteTime = 0
            ' The frames are cleared before one option is checked, so at most the option matching
            ' the stored value ends up set. A value with no matching Case leaves its frame with
            ' nothing checked.
            ClearOptions(FRM_TransientData)
            ClearOptions(FRM_ApplyTransient)
            ClearOptions(FRM_Event)
            Select Case .PctDependentValues
                Case fgrPctTransientType.fgrAbsoluteTransient 'Absolute Transient
                    OPT_AbsoluteTransient_Absolute.Checked = True
                Case fgrPctTransientType.fgrRelativeTransient 'Relative Transient
                    OPT_AbsoluteTransient_Relative.Checked = True
            End Select

            Select Case .AbsoluteTime
                Case fgrAbSolTrasient.fgrAbsoluteTime ' Absolute time
                    OPT_StartTransient_Time.Checked = True
                Case fgrAbSolTrasient.fgrAbSingleEvent ' Absolute Single Event
                    OPT_StartTransient_Single.Checked = True
                Case fgrAbSolTrasient.fgrAbDualCyclicEvents ' Dual Cyclic Events
                    OPT_StartTransient_DualCyclic.Checked = True
                Case fgrAbSolTrasient.fgrAbDualSequentialEvents ' Dual Sequential Events
                    OPT_StartTransient_DualSequential.Checked = True
            End Select
            'END load up transient form

            For Ndx = AssignedPressure.fgrEventOperator.fgrEventOperator_FirstEvent To AssignedPressure.fgrEventOperator.fgrEventOperator_SecondEvent
                Select Case Ndx
                    Case AssignedPressure.fgrEventOperator.fgrEventOperator_FirstEvent
                        'Getting values Junction Object from the form and populating the controls on the screen
                        If .AbsoluteTime >= 1 Then 'Initialize only if start transient is based on single or dual event 
                            LoadEventsinCombo(CMB_EventParameter_FirstEvent) 'Initialize comboboxes

                            ' A negative EventParameter means no event is stored, so only the
                            ' parameter list is loaded and the other event controls are left
                            ' untouched.
                            If (.EventParameter(Ndx) >= 0) Then

                                ' RENVEVIAListGetIndex turns a stored value into a list position;
                                ' a negative result leaves the current selection unchanged.
                                RetVal = CMB_EventParameter_FirstEvent.RENVEVIAListGetIndex(.EventParameter(Ndx))

                                If RetVal >= 0 Then CMB_EventParameter_FirstEvent.SelectedIndex = RetVal

                                ' For a multi-condition event, the ID is "M" plus EventOperator
                                ' padded to three digits, so an operator of 7 gives "M007". It is
                                ' stored on the user control held in the tab frame's Tag.
                                If RetVal = TransientEvents.MultiConditionEvent Then _
                                  CType(FRM_EventTab_FirstEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID = "M" & Format(.EventOperator(Ndx), "000")

                                RetVal = CMB_EventOperator_FirstEvent.RENVEVIAListGetIndex(.EventOperator(Ndx))

                                ' For parameters other than speed control, supply tank level or
                                ' pressure mode, an operator of 2 or one not found in the list
                                ' blanks the operator combo and marks the value box as undefined.
                                ' In every other case a found operator is selected.
                                If Not (.EventParameter(Ndx) = eJctEvents.jevSpeedcontrol) And Not (.EventParameter(Ndx) = eJctEvents.jevSupplyTankLevel) _
                                        And Not (.EventParameter(Ndx) = eJctEvents.jevPressureMode) And (.EventOperator(Ndx) = 2 Or RetVal = -1) Then
                                    CMB_EventOperator_FirstEvent.ResetText()
                                    CMB_EventOperator_FirstEvent.SelectedIndex = -1
                                    ShowControlUndefinedIcon(TXT_EventValue_FirstEvent, ArrowDirection.Right, Nothing, "")
                                Else
                                    If RetVal >= 0 Then CMB_EventOperator_FirstEvent.SelectedIndex = RetVal

                                End If

                                ' The event value is shown only when its units were matched in the
                                ' units combo.
                                RetVal = Change_ComboBox_ListIndex(CMB_EventValueUnits_FirstEvent, .EventValueUnits(Ndx), False, False, False)


                                If RetVal Then _
                                  TXT_EventValue_FirstEvent.Text = ToSTR(.EventValue(Ndx))


                                ' Each location and object is selected only when its stored value
                                ' is found in its combo.
                                RetVal = CMB_EventFirstLocation_FirstEvent.RENVEVIAListGetIndex(.EventFirstLocation(Ndx))
                                If RetVal >= 0 Then CMB_EventFirstLocation_FirstEvent.SelectedIndex = RetVal

                                RetVal = CMB_EventFirstObject_FirstEvent.RENVEVIAListGetIndex(.EventFirstObject(Ndx))
                                If RetVal >= 0 Then CMB_EventFirstObject_FirstEvent.SelectedIndex = RetVal

                                RetVal = CMB_EventSecondLocation_FirstEvent.RENVEVIAListGetIndex(.EventSecondLocation(Ndx))
                                If RetVal >= 0 Then CMB_EventSecondLocation_FirstEvent.SelectedIndex = RetVal

                                RetVal = CMB_EventSecondObject_FirstEvent.RENVEVIAListGetIndex(.EventSecondObject(Ndx))
                                If RetVal >= 0 Then CMB_EventSecondObject_FirstEvent.SelectedIndex = RetVal
                            End If

                        End If
                    ' The second event mirrors the first event against its own set of controls.
                    Case AssignedPressure.fgrEventOperator.fgrEventOperator_SecondEvent
                        If .AbsoluteTime >= 2 Then 'Initialize only if start transient is based on Dual cyclic or dual sequencial events 

                            LoadEventsinCombo(CMB_EventParameter_SecondEvent)

                            If (.EventParameter(Ndx) >= 0) Then

                                RetVal = CMB_EventParameter_SecondEvent.RENVEVIAListGetIndex(.EventParameter(Ndx))
                                If RetVal >= 0 Then CMB_EventParameter_SecondEvent.SelectedIndex = RetVal

                                If RetVal = TransientEvents.MultiConditionEvent Then _
                                  CType(FRM_EventTab_SecondEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID = "M" & Format(.EventOperator(Ndx), "000")

                                RetVal = CMB_EventOperator_SecondEvent.RENVEVIAListGetIndex(.EventOperator(Ndx))

                                If Not (.EventParameter(Ndx) = eJctEvents.jevSpeedcontrol) And Not (.EventParameter(Ndx) = eJctEvents.jevSupplyTankLevel) _
                                        And Not (.EventParameter(Ndx) = eJctEvents.jevPressureMode) And (.EventOperator(Ndx) = 2 Or RetVal = -1) Then
                                    CMB_EventOperator_SecondEvent.ResetText()
                                    CMB_EventOperator_SecondEvent.SelectedIndex = -1
                                    ShowControlUndefinedIcon(TXT_EventValue_SecondEvent, ArrowDirection.Right, Nothing, "")
                                Else
                                    If RetVal >= 0 Then CMB_EventOperator_SecondEvent.SelectedIndex = RetVal
                                End If

                                RetVal = Change_ComboBox_ListIndex(CMB_EventValueUnits_SecondEvent, .EventValueUnits(Ndx), False, False, False)


                                If RetVal Then _
                                    TXT_EventValue_SecondEvent.Text = ToSTR(.EventValue(Ndx))

                                RetVal = CMB_EventFirstLocation_SecondEvent.RENVEVIAListGetIndex(.EventFirstLocation(Ndx))
                                If RetVal >= 0 Then CMB_EventFirstLocation_SecondEvent.SelectedIndex = RetVal

                                RetVal = CMB_EventFirstObject_SecondEvent.RENVEVIAListGetIndex(.EventFirstObject(Ndx))
                                If RetVal >= 0 Then CMB_EventFirstObject_SecondEvent.SelectedIndex = RetVal

                                RetVal = CMB_EventSecondLocation_SecondEvent.RENVEVIAListGetIndex(.EventSecondLocation(Ndx))
                                If RetVal >= 0 Then CMB_EventSecondLocation_SecondEvent.SelectedIndex = RetVal

                                RetVal = CMB_EventSecondObject_SecondEvent.RENVEVIAListGetIndex(.EventSecondObject(Ndx))
                                If RetVal >= 0 Then CMB_EventSecondObject_SecondEvent.SelectedIndex = RetVal
                            End If

                        End If
                End Select
            Next Ndx

            ' OptimizeFlag 0 checks do-not-include, and 2 checks cost-report-only. Flag 3 checks
            ' cost-report-only only when automated sizing is not used anywhere. Any other flag,
            ' such as 1, leaves the sizing frame with no option checked.
            ClearOptions(FRM_Sizing)
            Select Case .OptimizeFlag
                Case 0  'do not include cost in sizing
                    OPT_IncludeCost_DoNotInclude.Checked = True
                Case 2 'size and optimize junction element
                    OPT_IncludeCost_CostReportOnly.Checked = True
                Case 3 'include in cost report only
                    If IsAutomatedSizingUsedAny() Then
                    Else
                        OPT_IncludeCost_CostReportOnly.Checked = True
                    End If
            End Select
            'include the cost data in the report:
            FillJctCostInfo(LST_CostsInfo, FormJctObj)

        End With


        ' The global-edit object has no real pipes, so its single row reads "All" and "In" with
        ' both K values at 0.
        If FillGrid = -1 Then 'Are we loading the pipe data off the junction object?
            'Need to load values from the junction object and put them in the grid
            If (CurrentJctIndex = 0) Then 'is the current junction the global edit junction obj
                GRD_PipeData.set_TextMatrix(1, 0, "All") 'fgrPipeNumberRow
                GRD_PipeData.set_TextMatrix(1, 1, "In") 'fgrDirectionRow
                GRD_PipeData.set_TextMatrix(1, 2, "0") 'fgrInKValueRow
                GRD_PipeData.set_TextMatrix(1, 3, "0") 'fgrOutKValueRow
            Else 'not the global edit junction object
                'Populate the pipe data grid, start at row 1 since row 0 is the header
                With GRD_PipeData

                    ' Row i shows PipeNumber(i), whose sign gives direction: positive is In,
                    ' negative is Out. For example, PipeNumber(2) = -15 shows 15 and "Out" on row
                    ' 2. RowData keeps the unsigned pipe number, and rows follow the order set by
                    ' SetConnectedPipes in New_JctLoad.
                    For i = 1 To (.Rows - 1)
                        .set_RowData(i, (Math.Abs(FormJctObj.PipeNumber(i))))
                        .set_TextMatrix(i, 0, ToSTR(Math.Abs(FormJctObj.PipeNumber(i)))) ' fgrPipeNumberRow
                        If FormJctObj.PipeNumber(i) > 0 Then
                            .set_TextMatrix(i, 1, "In") 'fgrDirectionRow
                        Else
                            .set_TextMatrix(i, 1, "Out") 'fgrDirectionRow
                        End If
                        ' When PipeIndexFromTag returns 0, both K cells show 0. Otherwise each K
                        ' value is shown only when it is positive, and zero or negative values
                        ' display as "0".
                        NewCol = PipeIndexFromTag(FormJctObj.PipeNumber(i))
                        If (NewCol = 0) Then
                            .set_TextMatrix(i, 2, "0") 'fgrInKValueRow
                            .set_TextMatrix(i, 3, "0") 'fgrOutKValueRow
                            GRD_PipeData.Text = "0"
                        Else
                            'kludge to force resetting all the viewable parameter text
                            If FormJctObj.JPresKnown.K_In(i) > 0 Then
                                .set_TextMatrix(i, 2, ToSTR(FormJctObj.JPresKnown.K_In(i))) 'fgrInKValueRow
                            Else
                                .set_TextMatrix(i, 2, "0") 'fgrInKValueRow
                            End If

                            If FormJctObj.JPresKnown.K_Out(i) > 0 Then
                                .set_TextMatrix(i, 3, ToSTR(FormJctObj.JPresKnown.K_Out(i))) 'fgrOutKValueRow
                            Else
                                .set_TextMatrix(i, 3, "0") 'fgrOutKValueRow
                            End If

                        End If
                    Next i

                    .set_ColAlignment(0, 5) 'Center column 0 text.
                End With 'GRD_PipeData
            End If
            ' The grid is sized only after all its cells are written, because SizeGrid reads row 1
            ' and autosizes to the content.
            SizeGrid(NumRows)
        End If

        'Populate Design Alert LST
        With FormJctObj
            ' SaveDAIDs is a 1-based copy of the design alert IDs as loaded, and index 0 is not
            ' filled.
            NumSaveDAIDs = .NumDesignAlerts
            ReDim SaveDAIDs(NumSaveDAIDs)
            For i = 1 To .NumDesignAlerts
                SaveDAIDs(i) = .DesignAlertSetID(i)
            Next i

            ComponentData.DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 1, False)
            ' An alert is checked only when its version is 2 or more and its ID is found in the
            ' list's item data; all other alerts stay unchecked.
            For i = 1 To .NumDesignAlerts
                If .DesignAlertVersion(i) >= 2 Then
                    Ndx = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, .DesignAlertSetID(i))
                    If Ndx >= 0 Then
                        LST_DesignAlerts.SetItemChecked(Ndx, True)
                    End If
                End If
            Next i
        End With

        ' The common junction data and the tab indicator checks run last, after all type-specific
        ' data is in the controls.
        LoadCommonJctData(Me)

        CheckTransientOnTab()
        CheckOptionalDataOnTab()
        CheckDesignAlertsOnTab()
    End Sub

    ''' <summary>
    ''' Fills the unit and fluid combos. It has to run before Load_PressureJctData, because that
    ''' method selects stored units by matching them against these lists.
    ''' </summary>
    Private Sub LoadUnits()
        'Loads the unit
        If EXE_Mode Then
            On Error Resume Next
        End If
        Load_Pressure_Units(CMB_PressureUnits)
        Load_Temperature_Units(CMB_TemperatureUnits)
        Load_Area_Units(CMB_CdAUnits)
        Load_ProjectFluids(CMB_Fluid)
    End Sub

    ''' <summary>
    ''' Entry point for opening the form. It builds FormJctObj, prepares the combos and grid
    ''' columns, loads the data, and then applies read-only rules and the initial focus.
    ''' </summary>
    Private Sub New_JctLoad()
        Dim i As Integer
        Dim Ndx As Integer

        If EXE_Mode Then
            On Error Resume Next
        End If

        BTN_Cancel.Enabled = True
        LoadFlag = True
        Popup = ePopup.fgrPressurePipeCell
        ' Index 0 is the global-edit or custom-review object. Custom review copies all of
        ' JctObj(0). Otherwise only the icon index and rotation are copied, and global edit also
        ' adds an empty pipe (0, 0) to both objects. Global edit then copies JctObj(0) in full, so
        ' the copy includes that added pipe.
        If CurrentJctIndex = 0 Then
            SetGlblEdt()
            If FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
                FormJctObj.CopyMeFrom(JctObj(0), 1)
            Else
                With FormJctObj
                    .IconIndex = JctObj(0).IconIndex 'the default icon for the pressure defined junction
                    .IconRotation = JctObj(0).IconRotation
                End With
                If FormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
                    JctObj(0).AddPipe(0, 0, False, False) 'need to add an empty pipe to the junction
                    FormJctObj.AddPipe(0, 0, False, False) 'need to add an empty pipe to the junction
                End If
            End If
            If FormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
                FormJctObj.CopyMeFrom(JctObj(0), 1)
            End If
        Else
            'need to get the number of pipes connected to the junction and this orders them correctly for reference when we populate the pipe grid
            Ndx = JctObj(CurrentJctIndex).SetConnectedPipes(True, False)

            FormJctObj.CopyMeFrom(JctObj(CurrentJctIndex), 1)
            TXT_JctNumber.Text = ToSTR(FormJctObj.Number)
            FormJctObj.JctIndex = CurrentJctIndex
            ' The parent index is stored negated and points back to the junction this copy came
            ' from.
            FormJctObj.SpecificJunctionType.ParentJctIndex = -CurrentJctIndex 'set the parent junction index so we know where it came from
        End If
        'Show the correct number of columns
        GRD_PipeData.Cols = 4


        ' When heat transfer is not modeled, only the energy checkbox is disabled; the
        ' concentration checkbox keeps its current enabled state.
        If IsHeatTransferModeled() = False Then
            CHK_BalanceEnergy.Enabled = False
        Else
            CHK_BalanceEnergy.Enabled = True
            CHK_BalanceConcentration.Enabled = True
        End If


        LoadUnits()

        LoadCustomData(CMB_CustomList, eJctType.jcConstantPressure)
        LoadJctsIntoCombo(CMB_SameAs, eJctType.jcConstantPressure, False, FormJctObj.Number, False, False, True, False)

        ' When the scenario manager finds a parent index above 0, a "Parent Junction Data" entry
        ' is added at the top with that index as its data, and no entry is selected.
        With ComponentData.ScenarioMgr
            i = .FindParentArrayIndex(1, JctObj(CurrentJctIndex).Number)
            If i > 0 Then
                CMB_SameAs.RENVEVIAListInsert(0, "Parent Junction Data", i) 'always insert at the beginning = 0
                CMB_SameAs.SelectedIndex = -1
            End If
        End With

        'Load up the pressure grid and combo
        FillGrid = -1
        ' FillGrid is set to -1 just before this call, so the pipe grid is rebuilt from
        ' FormJctObj.
        Load_PressureJctData()

        ' The cursor starts on the first data row when the junction has pipes, and on the fixed
        ' row otherwise.
        GRD_PipeData.Col = fgrPipeJunctionCol.colAllPipes
        If FormJctObj.NumberOfPipes > 0 Then
            GRD_PipeData.Row = fgrPipeJunctionRow.fgrFirstDataRow
        Else
            GRD_PipeData.Row = fgrPipeJunctionRow.fgrFixedRow
        End If

        ' The form is read-only in either review usage, when the lock reports read-only, or when
        ' the active scenario's read-only flag is above 0. Otherwise NormalNoJump usage only
        ' disables the jump button.
        If (FormUsage = specwinUsageEnum.specwinUsageDataReview Or FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Or ComponentData.Lock.GetIsReadOnly()) Then
            SetupReadOnly()
        Else
            If ComponentData.ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag > 0 Then
                SetupReadOnly()
            Else
                If FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then BTN_Jump.Enabled = False
            End If
        End If
        ' Clearing LoadFlag marks the end of the load, so control changes from here on are no
        ' longer part of loading.
        LoadFlag = False
        CloseFormFlag = False

        HighlightOn = CheckHighlight()
        ' The key handler is called directly with an F2 key event, as if F2 had been pressed on
        ' the form.
        PressureJctForm_KeyDown(Me, New KeyEventArgs(Keys.F2))
        ' A blank elevation is filled from the last elevation data used.
        If String.IsNullOrEmpty(TXT_Elevation.Text) Then SetLastElevationData(CMB_ElevationUnits, TXT_Elevation)
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
#End Region

#Region "Events"

    ''' <summary>
    ''' Because the handler also fires on arrow-key moves, the button is updated from the column
    ''' alone, whatever the row. The check on Popup stops it from running again while a popup is
    ''' open.
    ''' </summary>
    Private Sub GRD_PipeData_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As EventArgs) Handles GRD_PipeData.SelChange


        'this runs whether user clicks on cell or moved to a new cell with the arrow keys

        If EXE_Mode Then
            On Error Resume Next
        End If
        If Popup = ePopup.fgrPopupOpen Then Exit Sub 'don't let the popup re-enter

        Select Case GRD_PipeData.Col
            Case fgrPipeJunctionCol.colInKValue, fgrPipeJunctionCol.colOutKValue
                ' The "&" in the caption marks the access key letter shown on the button.
                BTN_MakePipesSame.Text = "Make All Pipes Same &K Factor"
                BTN_MakePipesSame.Enabled = True
            Case fgrPipeJunctionCol.colElevation
                BTN_MakePipesSame.Text = "Ma&ke All Pipes Same Elevation"
                BTN_MakePipesSame.Enabled = True
            Case Else
                BTN_MakePipesSame.Enabled = False
        End Select
    End Sub


    ''' <summary>
    ''' Global edit has no single junction number, so the number box, its label and the jump button
    ''' are blanked or disabled.
    ''' </summary>
    Private Sub SetGlblEdt()

        TXT_JctNumber.Text = ""
        TXT_JctNumber.Enabled = False
        LBL_JctNumber.Enabled = False
        BTN_Jump.Enabled = False
    End Sub
#End Region

#Region "Sizing Grid"
    ''' <summary>
    ''' Formats GRD_PipeData after its cells are filled. The pipe and direction columns (0 and 1)
    ''' are made read-only. Row 1 is hidden when its pipe cell is empty or "0", which hides the
    ''' placeholder row of a junction with no pipes. Rows and columns are then autosized, and a
    ''' vertical scrollbar appears only when NRows is above 4, so 5 rows scroll while 4 do not.
    ''' </summary>
    Private Sub SizeGrid(ByVal NRows As Integer)
        Dim i As Integer

        If EXE_Mode Then
            On Error Resume Next
        End If

        With GRD_PipeData
            For i = 0 To .Cols - 1
                .set_FixedAlignment(i, 5) 'Center all fixed text.
                If i >= .FixedCols Then
                    .set_ColAlignment(i, 5) 'Center data in columns fixed=locked.
                End If
                If i < 2 Then _
                    .ColumnCollection(i).AllowEditing = False
            Next i
            ' Row 1 is the only row tested, because only that row can be the placeholder.
            If .get_TextMatrix(1, 0) = "" Or .get_TextMatrix(1, 0) = "0" Then
                .set_RowHidden(1, True)
            Else
                .set_RowHidden(1, False)
            End If
            .set_TextMatrix(0, 0, "Pipe")
            .set_TextMatrix(0, 1, "Dir.")
            .set_TextMatrix(0, 2, "K - Flow" & vbCrLf & "into pipe")
            .set_TextMatrix(0, 3, "K - Flow" & vbCrLf & "out of pipe")

            'Always autosize rows data and columns (if col added/deleted)
            .AutoSizeCols(0, 0, .Rows - 1, .Cols - 1, 0, AutoSizeFlags.None)
            .AutoSizeRows(0, 0, .Rows - 1, .Cols - 1, 0, AutoSizeFlags.None)
            If NRows > 4 Then
                .ScrollBars = ScrollBars.Vertical
            Else
                .ScrollBars = ScrollBars.None
            End If

        End With
    End Sub

#End Region

End Class
