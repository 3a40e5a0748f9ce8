Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports C1.Win.C1FlexGrid
Imports EGIS.ShapeFileLib
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors.Repository

Partial Friend Class Pump_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iSpecWinCurveData, iCommonJunctionTransientform

#Region "Transient Control Group"

    Private Sub UpdateTransGraph(ByRef Index As Integer) ' Index corresponds to transient data index of 1 for first transient and 2 for second transient event
        Dim GraphTitle As String = "Junction J" & ToSTR(FormJctObj.Number) & " Transient Data"
        Dim i As Integer

        ' Index 0 selects the first-event grid and 1 the second. Any other value leaves the pump
        ' data unchanged.
        Select Case Index

            Case 0 ' first transient

                With GRD_TransientData_FirstTransient
                    '******************************* Update the transient data from user-entered table
                    ' Clear the RawData in the pump object, then add the new RawData back from the grid
                    ' No need to check for valid data, we already had to do that when we saved the transient data last time
                    ' We just check each cell to determine whether it contains numeric data
                    ' X and/or Y RawData are also "zero", they don't get added to the RawData structure
                    FormJctObj.JPump.ClearAllTransientData(Index)
                    ' Row 0 holds the unit headers, so data starts at row 1. A row is kept only
                    ' when both its X and Y cells are numeric.
                    For i = 1 To CInt(.Rows - 1)
                        If IsNumeric(.TextMatrix(i, 1)) Then
                            If IsNumeric(.TextMatrix(i, 2)) Then
                                FormJctObj.JPump.AddTransientData(Index, CSng(.TextMatrix(i, 1)), CSng(.TextMatrix(i, 2)))
                            End If
                        End If
                    Next i

                End With

                '******************************* Update the transient data from user-entered table
                With FormJctObj.JPump.TransientData(Index)
                    ' Units are copied from the grid header, and the graph is drawn, only when at
                    ' least one valid point was added.
                    If .NumDataPoints > 0 Then

                        .XUnits = GRD_TransientData_FirstTransient.TextMatrix(0, 1)
                        .YUnits(1) = GRD_TransientData_FirstTransient.TextMatrix(0, 2)

                        DisplayQuickGraphData(Me, FormJctObj.JPump.TransientData(Index), , , GraphTitle)
                    End If

                End With

            Case 1 ' Second transient event

                With GRD_TransientData_SecondTransient
                    '******************************* Update the transient data from user-entered table
                    ' Clear the RawData in the pump object, then add the new RawData back from the grid
                    ' No need to check for valid data, we already had to do that when we saved the transient data last time
                    ' We just check each cell to determine whether it contains numeric data
                    ' X and/or Y RawData are also "zero", they don't get added to the RawData structure
                    FormJctObj.JPump.ClearAllTransientData(Index)
                    For i = 1 To CInt(.Rows - 1)
                        If IsNumeric(.TextMatrix(i, 1)) Then
                            If IsNumeric(.TextMatrix(i, 2)) Then
                                FormJctObj.JPump.AddTransientData(Index, CSng(.TextMatrix(i, 1)), CSng(.TextMatrix(i, 2)))
                            End If
                        End If
                    Next i

                End With

                '******************************* Update the transient data from user-entered table
                With FormJctObj.JPump.TransientData(Index)
                    If .NumDataPoints > 0 Then

                        .XUnits = GRD_TransientData_SecondTransient.TextMatrix(0, 1)
                        .YUnits(1) = GRD_TransientData_SecondTransient.TextMatrix(0, 2)

                        DisplayQuickGraphData(Me, FormJctObj.JPump.TransientData(Index), , , GraphTitle)
                    End If

                End With

        End Select

    End Sub

    Private Sub SetupVariableSpeedControls()

        ' This routine initializes the controls and label for the variable speed display

        Dim PreviousText As String

        ' Handlers can read IsLoadingUnits to tell code-driven unit changes from user edits. It
        ' must be reset before ValidateControlInputs runs.
        IsLoadingUnits = True ' Temporary flag used to identify that the code is setting up the Model units (not the user)

        ' The current unit text is captured before the list is reloaded, so the same unit is
        ' reselected when the new list contains it.
        PreviousText = CMB_ControlSetpointUnits.Text

        ' Options 3 and 5 use length units with EGL/HGL labels, and 4 and 6 use pressure units.
        ' Any other result, including -1 when nothing is selected, leaves the unit list as it was.
        Select Case GetOption(FRM_Control, -1)
            Case 3, 5
                Load_Length_Units(CMB_ControlSetpointUnits)
                Change_ComboBox_ListIndex(CMB_ControlSetpointUnits, PreviousText, False, False, False)
                Call EnableControlsInContainer(Me, FRM_StagnationControl, True, False, True)
                Call EnableControlsInContainer(Me, FRM_ControlExceed, True, False, True)

                OPT_StagnationControl_Stagnation.Text = "EGL"
                OPT_StagnationControl_Static.Text = "HGL"
                CMB_ControlFlowTypeSlurry.Visible = False
                LBL_ControlFlowTypeSlurry.Visible = False
                FRM_StagnationControl.Visible = True

            Case 4, 6
                Load_Pressure_Units(CMB_ControlSetpointUnits)
                Change_ComboBox_ListIndex(CMB_ControlSetpointUnits, PreviousText, False, False, False)
                Call EnableControlsInContainer(Me, FRM_StagnationControl, True, False, True)
                Call EnableControlsInContainer(Me, FRM_ControlExceed, True, False, True)

                OPT_StagnationControl_Stagnation.Text = "Stag&nation"
                OPT_StagnationControl_Static.Text = "Stat&ic"
                CMB_ControlFlowTypeSlurry.Visible = False
                LBL_ControlFlowTypeSlurry.Visible = False
                FRM_StagnationControl.Visible = True

            Case 1
                Load_VolumetricFlowRate_Units(CMB_ControlSetpointUnits)
                Change_ComboBox_ListIndex(CMB_ControlSetpointUnits, PreviousText, False, False, False)
                ' Flow setpoints force the "always" exceed choice and disable both frames. For
                ' settling slurry, the flow-type combo replaces the stagnation frame.
                OPT_ControlExceed_Always.Checked = True
                Call EnableControlsInContainer(Me, FRM_StagnationControl, False, False, True)
                Call EnableControlsInContainer(Me, FRM_ControlExceed, False, False, True)

                If SlurryMode() = slurrymodeEnum.slurrymodeSettling Then
                    CMB_ControlFlowTypeSlurry.Visible = True
                    LBL_ControlFlowTypeSlurry.Visible = True
                    FRM_StagnationControl.Visible = False
                Else
                    CMB_ControlFlowTypeSlurry.Visible = False
                    LBL_ControlFlowTypeSlurry.Visible = False
                    FRM_StagnationControl.Visible = True
                End If

            Case 2
                Load_MassFlowRate_Units(CMB_ControlSetpointUnits)
                Change_ComboBox_ListIndex(CMB_ControlSetpointUnits, PreviousText, False, False, False)
                OPT_ControlExceed_Always.Checked = True
                Call EnableControlsInContainer(Me, FRM_StagnationControl, False, False, True)
                Call EnableControlsInContainer(Me, FRM_ControlExceed, False, False, True)

                If SlurryMode() = slurrymodeEnum.slurrymodeSettling Then
                    CMB_ControlFlowTypeSlurry.Visible = True
                    LBL_ControlFlowTypeSlurry.Visible = True
                    FRM_StagnationControl.Visible = False
                Else
                    CMB_ControlFlowTypeSlurry.Visible = False
                    LBL_ControlFlowTypeSlurry.Visible = False
                    FRM_StagnationControl.Visible = True
                End If

        End Select

        TXT_Speed.Text = ""
        ' Focus is moved only for user-driven changes. It is skipped during loading.
        If LoadFlag = False Then
            With TXT_ControlSetpoint
                If .Visible And .Enabled Then .Focus()
            End With
        End If

        IsLoadingUnits = False

        ValidateControlInputs()

    End Sub

#End Region

#Region "Pump Spec Window - Common Interface Procedures and Properties"

    Public Property FormUsage() As specwinUsageEnum
        Get

            FormUsage = mvarFormUsage

        End Get

        Set(ByVal Value As specwinUsageEnum)

            mvarFormUsage = Value

            ' Setting global edit hides the status tab. Setting any other usage later does not
            ' show it again.
            If mvarFormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
                TAB_Status.TabVisible = False
            End If

        End Set

    End Property

    Private Sub TIM_ButtonFlash_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TIM_ButtonFlash.Tick
        With BTN_PumpConfig

            ' While the button is hidden, disabled or loading, ticks pass without advancing the
            ' count. The timer keeps running until the button is usable again.
            If .Visible And .Enabled And LoadFlag = False Then
                ' The count rises only when the colour turns to FlashColor, so NumFlashes counts
                ' whole flashes. With NumFlashes = 3 at 250 ms, the timer stops on the 7th tick,
                ' about 1.75 s after it starts.
                If ButtonFlashCount < ComponentData.GeneralPref.NumFlashes Then
                    ' Toggle the backcolor property
                    If .BackColor = System.Drawing.SystemColors.Control Then
                        ButtonFlashCount = ButtonFlashCount + 1
                        .BackColor = FlashColor
                    Else
                        .BackColor = System.Drawing.SystemColors.Control
                    End If
                Else
                    ButtonFlashCount = 0
                    TIM_ButtonFlash.Enabled = False
                    .BackColor = System.Drawing.SystemColors.Control
                End If
            End If

        End With
    End Sub

    Private Sub ButtonFlash(ByRef State As Boolean)
        ' With NumFlashes = 0 the timer is never touched, either to start or to stop it.
        If ComponentData.GeneralPref.NumFlashes = 0 Then Exit Sub
        ButtonFlashCount = 0

        With TIM_ButtonFlash
            ' A True request while the timer is already running takes the Else branch, which stops
            ' the flashing and resets the colour.
            If State = True And .Enabled = False Then
                .Interval = 250
                .Enabled = True
            Else
                .Enabled = False
                BTN_PumpConfig.BackColor = System.Drawing.SystemColors.Control
            End If
        End With

    End Sub

    ''' <summary>
    ''' Leaving the button stops any flashing and restores the normal colour.
    ''' </summary>
    Private Sub BTN_PumpConfig_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_PumpConfig.Leave
        ButtonFlash(False)
    End Sub

    Private Sub SetFormObj()

        ' The previous working object is dropped before a fresh temporary one is built, so nothing
        ' from an earlier edit carries over.
        FormJctObj = Nothing
        FormJctObj = New JunctionCommon()
        FormJctObj.ThisIsATempObj = True
        FormJctObj.InitializeJctType(17)

    End Sub

    Private Sub UpdateStatusList()

        ' Errors are ignored only in EXE mode. In any other mode they propagate to the caller.
        If EXE_Mode = True Then
            On Error Resume Next
        End If

        ' Just want the status to reflect variables but not calc values
        ' So we just update the grid cell variables here
        ' They are actually updated when we transfer the data from
        ' grid cells to memory variables in "DataChange" event

        Transfer_Pump_Data(False) ' (allows incomplete config/rating info)

        FormJctObj.ShowSpecWindowStatus(LST_Undefined)

    End Sub

    Private Sub SetupReadOnly()
        With LBL_ReadOnly

            ' Pump is always a common junction, therefore master data should not be visible

            BTN_OK.Visible = False
            BTN_Cancel.Text = "Close"
            BTN_Jump.Enabled = False
            CMB_SameAs.Enabled = False
            LBL_SameAs.Enabled = False
            CMB_CustomList.Enabled = False
            LBL_CustomList.Enabled = False
            ' The read-only label takes the place of the hidden OK button.
            .Left = BTN_OK.Left
            .Top = BTN_OK.Top
            .Visible = True
        End With
    End Sub

    Private Sub LoadDataFromCustomObj(ByRef CustomIndex As Integer)

        Dim RawDataString As String
        Dim ConfigNum As Integer
        Dim Dummy As Integer
        Dim TempIndex As Integer
        Dim dummy3 As String = ""
        Dim SavedNPSHRefElevation As String
        Dim i As Integer

        If EXE_Mode = True Then
            On Error Resume Next
        End If

        ' While LoadFlag is True, the flash timer and focus changes are suppressed. Every exit
        ' path must reset it, and only the normal path below does.
        LoadFlag = True

        If NumTempRawData = 0 Then
            SetupConfigRawData()
        End If

        ' Clear out current index of raw data
        ' This clears the index to RawData for each config
        For i = 1 To NumTempRawData
            ' Old slots are unmapped with -1 rather than removed, so new configs are always
            ' appended after them and earlier slot numbers stay valid. A -1 slot no longer matches
            ' any ConfigNum in GetRawDataString.
            mvarRawDataConfigIndex(i) = -1
        Next i

        TempIndex = NumTempRawData + 1
        ' Loading the custom junction overwrites the NPSH reference elevation box. The user's text
        ' is saved here and put back after LoadFlag is cleared.
        SavedNPSHRefElevation = TXT_NPSHRefElevation.Text
        ComponentData.CustomJctObj(CustomIndex).SetUpCustomData(Dummy, dummy3)
        FormJctObj.SetInternalToCustomJct(ComponentData.CustomJctObj(CustomIndex))
        FormJctObj.CustomName = ComponentData.CustomJctObj(CustomIndex).CustomName
        ' Transfer changes from JunctionCommon to working copy
        TransferOptimizationData()

        NumTempRawData = NumTempRawData + FormJctObj.JPump.NumConfigs

        ReDim Preserve mvarTempRawDataObj(NumTempRawData)
        ReDim Preserve mvarRawDataConfigIndex(NumTempRawData)
        ReDim Preserve mvarRawDataFileName(NumTempRawData)
        ReDim Preserve mvarTempRawDataOverwrite(NumTempRawData)

        For i = TempIndex To NumTempRawData
            mvarTempRawDataObj(i) = New RawDataSet
            mvarTempRawDataObj(i).ResetNumYGroups(2)
            ' Dummy is reused here as the config number inside the custom junction. For example,
            ' with 4 existing slots and 3 configs, TempIndex is 5, and slots 5, 6 and 7 map to
            ' configs 1, 2 and 3.
            Dummy = i - TempIndex + 1
            mvarRawDataConfigIndex(i) = Dummy

            ' A config without raw data still gets a fresh RawDataSet and a config index. Its file
            ' name is left unset and it is not registered with SetRawData.
            If ComponentData.CustomJctObj(CustomIndex).IsThereRawData(Dummy) = True Then
                mvarRawDataFileName(i) = "None"
                RawDataString = ComponentData.CustomJctObj(CustomIndex).RawDataSet(Dummy).BuildDataSetData(True)
                ConfigNum = 1

                With mvarTempRawDataObj(i)
                    .ParseDataSetData(RawDataString, ConfigNum, True)
                    .RefKey = "None"
                End With
                SetRawData(mvarTempRawDataObj(i), 1)
                ' The set's index is taken as the manager's count right after SetRawData. Nothing
                ' may add to RawDataManager between these two lines.
                mvarTempRawDataObj(i).TempObjIndex = ComponentData.RawDataManager.NumRawDataSets
            End If

        Next i

        ' Custom data is unloaded only after every config has been copied out of it. Any later
        ' read of CustomJctObj(CustomIndex) data would need SetUpCustomData again.
        ComponentData.CustomJctObj(CustomIndex).UnloadCustomData()

        ' BEP is updated only when a config is current. A CurrentConfig of 0 skips it.
        If FormJctObj.JPump.CurrentConfig > 0 Then
            FormJctObj.JPump.UpdateBEP(FormJctObj.JPump.CurrentConfig, 0, FormJctObj.CurveRefDensitySolver, 0)
        End If

        Load_PumpData()

        LoadCurrentConfig()

        SetCurrentConfigCombos()

        ArrangePumpModelCheckboxFrames() 'BEPProtection Show or hide the Pump Model Selector Frame based on the current config

        LoadFlag = False

        TXT_NPSHRefElevation.Text = SavedNPSHRefElevation

        If HighlightOn = -1 Then
            ' When highlighting is on, toggling it twice leaves it on while re-running it over the
            ' newly loaded values.
            ToggleHighlightTwice()
        End If

    End Sub

    ' This transfer starts from the active JPump (which is the old 1-item list of models) 
    ' The metadata is mapped from the new enum to the old enum

    Private Sub TransferAndMapNewTransientSelectionsToOldTransientEnum()

        ' Added PD category and new models (4Q and MultiConfig) as required

        With FormJctObj.JPump

            ' MC or PD maps to the plain models, and 4Q maps to the Four_Q models. If none of
            ' these is checked, or no transient option is checked, TransientModel keeps its
            ' current value.
            If (OPT_HydroModel_MC.Checked = True Or OPT_Category_PD.Checked = True) Then

                If OPT_Trans_None.Checked = True Then
                    .TransientModel = CodeBase.Pump.TransientModelEnum.None_Model

                ElseIf OPT_Trans_vTime.Checked = True Then
                    .TransientModel = CodeBase.Pump.TransientModelEnum.XY_Model

                ElseIf OPT_Trans_Startup.Checked = True Then
                    .TransientModel = CodeBase.Pump.TransientModelEnum.Main_Startup_Model

                ElseIf OPT_Trans_Trip.Checked = True Then
                    .TransientModel = CodeBase.Pump.TransientModelEnum.Main_Trip_Model

                End If

            ElseIf OPT_HydroModel_4Q.Checked = True Then

                If OPT_Trans_None.Checked = True Then
                    .TransientModel = CodeBase.Pump.TransientModelEnum.Four_Q_None_Model

                ElseIf OPT_Trans_vTime.Checked = True Then
                    .TransientModel = CodeBase.Pump.TransientModelEnum.Four_Q_XY_Model

                ElseIf OPT_Trans_Startup.Checked = True Then
                    .TransientModel = CodeBase.Pump.TransientModelEnum.Four_Q_Startup_Model

                ElseIf OPT_Trans_Trip.Checked = True Then
                    .TransientModel = CodeBase.Pump.TransientModelEnum.Four_Q_Trip_Model

                End If

            End If

        End With

    End Sub

    Private Sub TransferTransientData(Optional ByVal LoadingCustomJct As Boolean = False)

        Dim i As Integer

        ' Without XTS, the pump's transient data, model and events are all left untouched.
        If XTSEnabled = False Then Exit Sub

        With FormJctObj.JPump

            ' The model is forced to XY here. CheckAndClearTransientModel below may change it once
            ' the event data is known.
            .TransientModel = 1 ' XY event

            For i = 0 To 1 ' Transient Events
                Select Case i

                    Case 0 ' Transient Event 1

                        '******************************* Update the transient data from user-entered table
                        ' Clear the RawData in the pump object, then add the new RawData back from the grid
                        ' No need to check for valid data, we already had to do that when we saved the transient data last time
                        ' We just check each cell to determine whether it contains numeric data
                        ' X and/or Y RawData are also "zero", they don't get added to the RawData structure
                        .ClearAllTransientData(i)
                        .TransientData(i).TransferDataFromGrid(GRD_TransientData_FirstTransient, 1, 1, 1, 0)
                        .RepeatTransient(i) = CBool(CHK_RepeatTransient_FirstTransient.CheckState)

                    Case 1 ' second transient event
                        '******************************* Update the transient data from user-entered table
                        ' Clear the RawData in the pump object, then add the new RawData back from the grid
                        ' No need to check for valid data, we already had to do that when we saved the transient data last time
                        ' We just check each cell to determine whether it contains numeric data
                        ' X and/or Y RawData are also "zero", they don't get added to the RawData structure
                        .ClearAllTransientData(i)
                        .TransientData(i).TransferDataFromGrid(GRD_TransientData_SecondTransient, 1, 1, 1, 0)
                        .RepeatTransient(i) = CBool(CHK_RepeatTransient_SecondTransient.CheckState)

                End Select
            Next i

            ' Backward compatibility
            .PctDependentValues = GetOption(FRM_TransientData, 0)
            .AbsoluteTime = GetOption(FRM_Event, 0)


            ' Y units are chosen by the first rule that applies: percent-dependent values first,
            ' then design head units for sizing or PD, then percent for fixed speed, then stored
            ' control units if valid, and finally whatever the setpoint combo shows.
            If .PctDependentValues = 1 Then
                .TransientData(0).YUnits(1) = "Percent"
                .TransientData(1).YUnits(1) = "Percent"
            ElseIf OPT_Type_Sizing.Checked Or OPT_Category_PD.Checked Then
                .TransientData(0).YUnits(1) = .DesignFlowHeadUnits
                .TransientData(1).YUnits(1) = .DesignFlowHeadUnits
            ElseIf OPT_Speed_Fixed.Checked Then
                .TransientData(0).YUnits(1) = "Percent"
                .TransientData(1).YUnits(1) = "Percent"
            ElseIf UnitsExist(.ControlUnits) = True Then
                .TransientData(0).YUnits(1) = .ControlUnits
                .TransientData(1).YUnits(1) = .ControlUnits
            Else
                .TransientData(0).YUnits(1) = CMB_ControlSetpointUnits.Text
                .TransientData(1).YUnits(1) = CMB_ControlSetpointUnits.Text
            End If

            .TransientData(0).XUnits = ComponentData.ParameterData.PreferredUnits(24)
            .TransientData(1).XUnits = ComponentData.ParameterData.PreferredUnits(24)

            For i = 0 To 1
                '********************************* Update the transient event data from user-entered controls
                Select Case i

                    Case 0  ' first transient event
                        .EventParameter(i) = CMB_EventParameter_FirstEvent.RENVEVIAListSelectedValue

                        ' Event i is filled only when AbsoluteTime reaches i + 1. AbsoluteTime 0
                        ' fills neither event, apart from the first event's parameter set above, 1
                        ' fills only the first event, and 2 fills both.
                        If (i = 0 And .AbsoluteTime >= 1) Or (i = 1 And .AbsoluteTime >= 2) Then
                            If .EventParameter(i) = CodeBase.Pump.ParameterEnum.CostFunction Then
                                ' For a cost function event, the operator holds the numeric part
                                ' of the multi-condition control's current ID, which is the ID
                                ' after its first character. Time location and no junction are
                                ' then forced.
                                .EventOperator(i) = CInteger(CType(FRM_EventTab_FirstEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID.Substring(1), False)
                                .EventValueUnits(i) = "sec"
                                .EventFirstLocation(i) = CodeBase.Pump.EventLocationEnum.Time_Location
                                .EventFirstObject(i) = 0
                                .EventSecondLocation(i) = CodeBase.Pump.EventLocationEnum.NoLocation
                                .EventSecondObject(i) = CodeBase.Pump.EventJunctionEnum.NoJunction
                            Else
                                .EventOperator(i) = CMB_EventOperator_FirstEvent.RENVEVIAListSelectedValue

                                ' An empty value box stores 0 with units "None", so a blank event
                                ' value never fails conversion.
                                If String.IsNullOrEmpty(TXT_EventValue_FirstEvent.Text) = False Then
                                    .EventValue(i) = CSingle(TXT_EventValue_FirstEvent.Text, False, False)
                                    .EventValueUnits(i) = CMB_EventValueUnits_FirstEvent.Text.Trim
                                Else
                                    .EventValue(i) = 0.0!
                                    .EventValueUnits(i) = "None"
                                End If

                                ' A combo with no selection (-1) leaves the pump's previous value
                                ' in place.
                                If CMB_EventFirstLocation_FirstEvent.SelectedIndex >= 0 Then .EventFirstLocation(i) = CMB_EventFirstLocation_FirstEvent.RENVEVIAListSelectedValue
                                If CMB_EventFirstObject_FirstEvent.SelectedIndex >= 0 Then .EventFirstObject(i) = CMB_EventFirstObject_FirstEvent.RENVEVIAListSelectedValue
                                If CMB_EventSecondLocation_FirstEvent.SelectedIndex >= 0 Then .EventSecondLocation(i) = CMB_EventSecondLocation_FirstEvent.RENVEVIAListSelectedValue
                                If CMB_EventSecondObject_FirstEvent.SelectedIndex >= 0 Then .EventSecondObject(i) = CMB_EventSecondObject_FirstEvent.RENVEVIAListSelectedValue
                            End If

                        End If

                    Case 1 ' second transient event
                        If (i = 0 And .AbsoluteTime >= 1) Or (i = 1 And .AbsoluteTime >= 2) Then
                            .EventParameter(i) = CMB_EventParameter_SecondEvent.RENVEVIAListSelectedValue

                            If .EventParameter(i) = CodeBase.Pump.ParameterEnum.CostFunction Then
                                .EventOperator(i) = CInteger(CType(FRM_EventTab_SecondEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID.Substring(1), False)
                                .EventValueUnits(i) = "sec"
                                .EventFirstLocation(i) = CodeBase.Pump.EventLocationEnum.Time_Location
                                .EventFirstObject(i) = 0
                                .EventSecondLocation(i) = CodeBase.Pump.EventLocationEnum.NoLocation
                                .EventSecondObject(i) = CodeBase.Pump.EventJunctionEnum.NoJunction
                            Else
                                .EventOperator(i) = CMB_EventOperator_SecondEvent.RENVEVIAListSelectedValue

                                If String.IsNullOrEmpty(TXT_EventValue_SecondEvent.Text) = False Then
                                    .EventValue(i) = CSingle(TXT_EventValue_SecondEvent.Text, False, False)
                                    .EventValueUnits(i) = CMB_EventValueUnits_SecondEvent.Text.Trim
                                Else
                                    .EventValue(i) = 0.0!
                                    .EventValueUnits(i) = "None"
                                End If

                                If CMB_EventFirstLocation_SecondEvent.SelectedIndex >= 0 Then .EventFirstLocation(i) = CMB_EventFirstLocation_SecondEvent.RENVEVIAListSelectedValue
                                If CMB_EventFirstObject_SecondEvent.SelectedIndex >= 0 Then .EventFirstObject(i) = CMB_EventFirstObject_SecondEvent.RENVEVIAListSelectedValue
                                If CMB_EventSecondLocation_SecondEvent.SelectedIndex >= 0 Then .EventSecondLocation(i) = CMB_EventSecondLocation_SecondEvent.RENVEVIAListSelectedValue
                                If CMB_EventSecondObject_SecondEvent.SelectedIndex >= 0 Then .EventSecondObject(i) = CMB_EventSecondObject_SecondEvent.RENVEVIAListSelectedValue
                            End If

                        End If

                End Select
            Next i

            ' UPDATE DEF FOR PUMP SHUTDOWN / REVERSE ROTATION OR NOTHING
            ' DUE TO NEWLY CHANGED PUMP TRANSIENT CONDITIONS 

            FormJctObj.JPump.CheckAndClearTransientModel()

            ' Do the garbage collection for the transient conditions
            If mvarFormUsage <> specwinUsageEnum.specwinUsageGlobalEdit Then
                ' The special condition is cleared only outside global edit. It is cleared when no
                ' transient option is chosen, or when there is no four-quadrant data, no transient
                ' model, and both event tables are empty.
                If .TransientSpecialCondition > 0 Then
                    If OPT_Trans_None.Checked = True Then
                        .TransientSpecialCondition = CodeBase.Pump.SpecialTransitionEnum.Nothing
                    End If
                    If .FourQuadData.NumDataPoints = 0 Then
                        ' There is no four quadrant data 
                        If .TransientModel = CodeBase.Pump.TransientModelEnum.None_Model Then
                            ' there is no transient data either, are there ?
                            If .TransientData(0).NumDataPoints = 0 And .TransientData(1).NumDataPoints = 0 Then
                                ' No complete Transient Model 
                                .TransientSpecialCondition = CodeBase.Pump.SpecialTransitionEnum.Nothing
                            End If
                        End If
                    End If
                End If
            End If

        End With

    End Sub

    Public Sub cShowCustomJctEdit(ByRef CustomIndex As Integer) Implements iCommonJunctionForm.cShowCustomJctEdit

        If EXE_Mode = True Then
            On Error Resume Next
        End If


        LoadDataFromCustomObj(CustomIndex)

    End Sub

#End Region

#Region "Pump Spec Window - Unique Pump Interface Procedures"

    Private Sub CHK_ElevationSame_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_ElevationSame.CheckStateChanged
        With CHK_ElevationSame

            Select Case .CheckState

                ' Checked clears and disables both the outlet and NPSH reference elevations. An
                ' indeterminate state changes nothing.
                Case System.Windows.Forms.CheckState.Checked

                    TXT_ElevationOut.Enabled = False
                    TXT_ElevationOut.Cursor = Me.Cursor
                    TXT_ElevationOut.BackColor = Me.BackColor
                    TXT_ElevationOut.Text = ""
                    TXT_NPSHRefElevation.Enabled = False
                    TXT_NPSHRefElevation.Cursor = Me.Cursor
                    TXT_NPSHRefElevation.BackColor = Me.BackColor
                    TXT_NPSHRefElevation.Text = ""

                Case System.Windows.Forms.CheckState.Unchecked

                    TXT_ElevationOut.Enabled = True
                    TXT_ElevationOut.Cursor = System.Windows.Forms.Cursors.IBeam
                    TXT_ElevationOut.BackColor = TXT_Elevation.BackColor
                    ' On unchecking, both boxes are seeded from the inlet elevation so they start
                    ' with a value.
                    TXT_ElevationOut.Text = TXT_Elevation.Text
                    TXT_NPSHRefElevation.Enabled = True
                    TXT_NPSHRefElevation.Cursor = System.Windows.Forms.Cursors.IBeam
                    TXT_NPSHRefElevation.BackColor = TXT_Elevation.BackColor
                    TXT_NPSHRefElevation.Text = TXT_Elevation.Text

                    With TXT_ElevationOut
                        If .Enabled And .Visible Then .Focus()
                    End With

            End Select

        End With

        ValidateControlInputs()

    End Sub

    Public Sub GetRawDataString(ByRef ConfigNum As Integer, ByRef RawDataString As String, ByRef TempObjIndex As Integer, ByRef ConfigDataIndex As Integer)

        Dim TempIndex As Integer
        Dim i As Integer

        'Used by curve editor to show appropriate configuration curve
        ' TempObjIndex is the index of this curve into the TempRawDataManager/ComponentData.RawdataManager objects
        ' ConfigDataIndex is the index of this curve in the current spec window RawData objects
        ' Set both indexes to zero if this curve does not exist in either object

        If EXE_Mode = True Then
            On Error Resume Next
        End If

        TempIndex = 0
        ' The first slot mapped to ConfigNum wins. Slots are 1-based, so 0 in both outputs means
        ' the curve does not exist.
        For i = 1 To NumTempRawData
            If mvarRawDataConfigIndex(i) = ConfigNum Then
                TempIndex = i
                Exit For
            End If
        Next i

        ConfigDataIndex = TempIndex

        If TempIndex = 0 Then
            RawDataString = ""
            TempObjIndex = 0
        Else
            RawDataString = mvarTempRawDataObj(TempIndex).BuildDataSetData(True)
            TempObjIndex = mvarTempRawDataObj(TempIndex).TempObjIndex
        End If

    End Sub

#End Region

#Region "Support Functions"

    Private Function GetFourQuadTabIndex_DEAD() As Integer

    End Function

#End Region

End Class
