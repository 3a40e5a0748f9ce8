' Loads a heat exchanger junction's stored input into this form's controls when the form opens,
' and snapshots some of it for later comparison. New_JctLoad is the entry point: it copies the
' junction into FormJctObj, or sets up a global edit or jump, then fills the unit, type and list
' combos, then calls Load_HexData to write loss, thermal, base area, multiplier, sizing, design
' alert, transient and common data into the controls. After that it applies read-only and
' highlight state. LoadUnits must run before Load_HexData, because unit selections can only land
' on combos whose lists are already filled. LoadFlag, FormJctObj and the saved design alert IDs
' are shared across these routines.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Friend Class HeatExchanger_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iCommonJunctionTransientform
    Implements iSpecWinCurveData
    Implements iSpecWinOptimization

#Region "Junction Form Variables"
    ''' <summary>
    ''' Serialized junction-type data taken when a custom name is present at load; left empty
    ''' otherwise.
    ''' </summary>
    Private OriginalCustomData As String
    Private NumSaveDAIDs As Integer
    ''' <summary>
    ''' Filled from index 1 to NumSaveDAIDs; the ReDim to NumSaveDAIDs also creates index 0, which
    ''' is never written.
    ''' </summary>
    Private SaveDAIDs() As Integer   'when opened save the design alerts of general jct design alerts
#End Region

#Region "Common Junction Form Variables"
#End Region

    ''' <summary>
    ''' Writes FormJctObj's heat exchanger data into the controls, clearing the thermal text boxes
    ''' first so that branches which load nothing leave them blank. It expects FormJctObj to be set
    ''' and the unit combos to be populated already.
    ''' </summary>
    Private Sub Load_HexData()
        ' In EXE_Mode any runtime error just moves on to the next statement, so a failed control
        ' load leaves that control partly set rather than stopping the form.
        If EXE_Mode Then On Error Resume Next
        Dim Num As Integer

        Call SetupJctName(Me)
        If CurrentJctIndex > 0 Then
            SetConnectedPipeLabels()
        End If
        TXT_Loss.Text = ""
        TXT_Thermal_HeatFlowIn.Text = ""
        TXT_Thermal_HeatTransferArea.Text = ""
        TXT_ConstantOverallU.Text = ""
        TXT_Thermal_FlowRate.Text = ""
        TXT_Thermal_SpecificHeat.Text = ""
        TXT_Thermal_InletTemperature.Text = ""
        TXT_Thermal_ControlledOutletTemperature.Text = ""
        OriginalCustomData = ""
        If Not EmptyString(FormJctObj.CustomName) Then
            Call SetCustomCombo(Me)
            OriginalCustomData = FormJctObj.JHeatExch.BuildJctTypeData(True)
        End If
        With FormJctObj.JHeatExch
            ' An undefined loss type is written back as constant-K on the object itself, so the
            ' form always opens with a loss option selected.
            If .LossType = LossMethod.Undefined Then .LossType = LossMethod.LossFromConstant

            Select Case .LossType
                Case LossMethod.LossFromConstant
                    OPT_Loss_KConstant.Checked = True
                    If .LossValueUser >= 0 Then 'negative values were Null in database (0 is displayed)
                        ' For example, a stored value of -1 shows an empty box and 0 shows "0".
                        TXT_Loss.Text = ToStr(.LossValueUser)
                    Else
                        TXT_Loss.Text = ""
                    End If
                Case LossMethod.lossFromDetail
                    ' Detail-based loss shares the K-constant option button.
                    OPT_Loss_KConstant.Checked = True
                    'tag will be set on CheckedChanged event
                Case LossMethod.lossFromTable
                    OPT_Loss_ResistanceCurve.Checked = True
                    ' Setting Checked raises CheckedChanged only when the value actually changes,
                    ' so the handler is called directly to make sure its setup runs even if the
                    ' button was already checked.
                    Call OPT_Loss_ResistanceCurve_CheckedChanged(Me.OPT_Loss_ResistanceCurve, New System.EventArgs())
                Case LossMethod.lossFromGeometry
                    OPT_Loss_TubeConfiguration.Checked = True
                    Call OPT_Loss_TubeConfiguration_CheckedChanged(Me.OPT_Loss_TubeConfiguration, New System.EventArgs())
                    ' Tube data is loaded after the geometry handler has run and enabled its
                    ' controls.
                    Call LoadTubeData()
            End Select

            If IsHeatTransferModeled() Then
                ' The type must be selected before any thermal units are set, since the unit
                ' combos shown depend on the type.
                Call Me.CMB_HeatExchangerType.RENVEVIAListSetSelectedItem(.HexType, True)
                'thermal units cannot be loaded into the combo box until the combo box lists are populated
                Select Case .HexType
                    Case HexEnum.hxNone
                        ' Each value below is written only when the stored units are successfully
                        ' selected in the combo; otherwise the text box stays blank.
                        If Change_ComboBox_ListIndex(CMB_ThermalUnits_HeatFlowIn, .HeatRateUnits, False, False, False) Then
                            TXT_Thermal_HeatFlowIn.Text = ToStr(.HeatRate)
                        End If
                    Case 7, 8, 10, 11
                        If Change_ComboBox_ListIndex(CMB_ThermalUnits_ControlledOutletTemperature, .HeatRateUnits, False, False, False) Then
                            TXT_Thermal_ControlledOutletTemperature.Text = ToStr(.HeatRate)
                        End If
                    Case HexEnum.hxVariableTemperature
                    Case 1 To 6, 9
                        ' A positive link means the secondary side is another heat exchanger. Its
                        ' tag is turned into a junction index, and if no junction matches (Num <=
                        ' 0) the checkbox is cleared again.
                        If .LinkThermalToHexNumber > 0 Then
                            Me.CHK_HeatTransferSecondary.CheckState = System.Windows.Forms.CheckState.Checked
                            Num = JctIndexFromTag(.LinkThermalToHexNumber)
                            If Num > 0 Then
                                Me.CMB_HeatTransferSecondary.SelectedIndex = Me.CMB_HeatTransferSecondary.RENVEVIAListGetIndex(CInt(ToStr(Num)))
                            Else
                                Me.CHK_HeatTransferSecondary.CheckState = System.Windows.Forms.CheckState.Unchecked
                            End If
                        Else
                            ' With no linked exchanger, the empty BindStart/BindEnd pair resets
                            ' the link combo before the secondary fluid's own flow, specific heat,
                            ' inlet temperature and convection values are shown.
                            Me.CMB_HeatTransferSecondary.BindStart()
                            Me.CMB_HeatTransferSecondary.BindEnd()
                            Me.CHK_HeatTransferSecondary.CheckState = System.Windows.Forms.CheckState.Unchecked
                            If Change_ComboBox_ListIndex(CMB_ThermalUnits_FlowRate, .SecondFlowRateUnits, False, False, False) Then
                                TXT_Thermal_FlowRate.Text = ToStr(.SecondFlowRate)
                            End If
                            If Change_ComboBox_ListIndex(CMB_ThermalUnits_SpecificHeat, .SecondSpecificHeatUnits, False, False, False) Then
                                TXT_Thermal_SpecificHeat.Text = ToStr(.SecondSpecificHeat)
                            End If
                            If Change_ComboBox_ListIndex(CMB_ThermalUnits_InletTemperature, .SecondInletTempUnits, False, False, False) Then
                                TXT_Thermal_InletTemperature.Text = ToStr(.SecondInletTemp)
                            End If
                            If Change_ComboBox_ListIndex(CMB_SecondaryConvectionCoeffUnits, .SecondConvectionCoefficientUnits, False, False, False) Then
                                TXT_SecondaryConvectionCoeff.Text = ToStr(.SecondConvectionCoefficient)
                            End If
                        End If
                        ' Area is loaded in both the linked and unlinked cases.
                        If Change_ComboBox_ListIndex(CMB_ThermalUnits_HeatTransferArea, .SecondAreaUnits, False, False, False) Then
                            TXT_Thermal_HeatTransferArea.Text = ToStr(.SecondArea)
                        End If
                        Select Case .OverallUCalculationMode
                            Case HeatExchanger.OverallUMode.Constant
                                OPT_ConstantOverallU.Checked = True
                                If Change_ComboBox_ListIndex(CMB_ConstantOverallUUnits, .SecondConvCoefficientUnits, False, False, False) Then
                                    TXT_ConstantOverallU.Text = ToStr(.SecondConvCoefficient)
                                End If
                            Case HeatExchanger.OverallUMode.VaryWithFlow
                                OPT_VariableWithFlowOverallU.Checked = True
                            Case HeatExchanger.OverallUMode.Estimated
                                OPT_EstimatedOverallU.Checked = True
                                If Change_ComboBox_ListIndex(CMB_ConductionCoefficientUnits, .MetalConductivityUnits, False, False, False) Then
                                    TXT_ConductionCoefficient.Text = ToStr(.MetalConductivity)
                                End If
                                If Change_ComboBox_ListIndex(CMB_MetalThicknessUnits, .MetalThicknessUnits, False, False, False) Then
                                    TXT_MetalThickness.Text = ToStr(.MetalThickness)
                                End If
                                If Change_ComboBox_ListIndex(CMB_RefConvectionCoefficientUnits, .ConvectionCoeffUnits_Ref, False, False, False) Then
                                    TXT_RefConvectionCoefficient.Text = ToStr(.ConvectionCoeff_Ref)
                                End If
                                If Change_ComboBox_ListIndex(CMB_RefMassFlowUnits, .MassFlowUnits_Ref, False, False, False) Then
                                    TXT_RefMassFlow.Text = ToStr(.MassFlow_Ref)
                                End If
                                If Change_ComboBox_ListIndex(CMB_RefDynamicViscosityUnits, .DynamicViscosityUnits_Ref, False, False, False) Then
                                    TXT_RefDynamicViscosity.Text = ToStr(.DynamicViscosity_Ref)
                                End If
                                ' A non-positive stored exponent is shown as the default 0.8, so
                                ' the box is never blank or zero in estimated mode.
                                If .ReynoldsRatioExponent > 0 Then
                                    TXT_ReynoldsRatioExponent.Text = ToStr(.ReynoldsRatioExponent)
                                Else
                                    TXT_ReynoldsRatioExponent.Text = "0.8"
                                End If
                            Case Else
                                ' An unrecognised U mode is logged, and no U option is checked.
                                Call WriteLog()
                        End Select
                    Case Else
                        Call WriteLog()
                End Select
                ' The design factor is loaded only when heat transfer is modeled.
                TXT_DesignFactorHeatTransfer.Text = ToStr(.DesignFactorHeatTransfer)
            End If
            Me.CMB_BaseAreaType.SelectedIndex = Me.CMB_BaseAreaType.RENVEVIAListGetIndex(.BaseAreaType)
            ' Only base area types of 2 or more carry user units and a value. The value is shown
            ' only when its units are found in the combo (index >= 0).
            If .BaseAreaType >= 2 Then
                If UnitsExist(.BaseAreaUnits) Then 'checks if string isnt null or nothing
                    Me.CMB_UserBaseAreaUnits.SelectedIndex = Find_ComboBox_ListIndex(Me.CMB_UserBaseAreaUnits, .BaseAreaUnits, False, False)
                    If Me.CMB_UserBaseAreaUnits.SelectedIndex >= 0 Then
                        TXT_UserBaseArea.Text = ToStr(.BaseAreaValue)
                    End If
                End If
            End If

            With .LossMultipliers
                ' Grid rows 1..NumDataPoints hold the points. The X value goes in column 1 and the
                ' Y groups go in columns 2 and 3.
                For Num = 1 To .NumDataPoints
                    GRD_LossMultiplier.TextMatrix(Num, 1) = ToStr(.XValue(Num))
                    ' Y values at or below the special output flag threshold are treated as unset
                    ' and shown blank.
                    If .YValue(Num, 1) > GetSpecialOutputFlags(0, True) Then
                        GRD_LossMultiplier.TextMatrix(Num, 2) = ToStr(.YValue(Num, 1))
                    Else
                        GRD_LossMultiplier.TextMatrix(Num, 2) = ""
                    End If
                    ' The second Y group is written only when the object has more than one group
                    ' and the grid has more than three columns; otherwise column 3 is left as it
                    ' was.
                    If .NumYGroups > 1 And GRD_LossMultiplier.Cols > 3 Then
                        If .YValue(Num, 2) > GetSpecialOutputFlags(0, True) Then
                            GRD_LossMultiplier.TextMatrix(Num, 3) = ToStr(.YValue(Num, 2))
                        Else
                            GRD_LossMultiplier.TextMatrix(Num, 3) = ""
                        End If
                    End If
                Next Num
                Call Change_ComboBox_ListIndex(CMB_MultiplierDiameterUnits, .XUnits, False, False, False)
            End With

            ' All sizing options are cleared first, so each case below sets at most one option.
            Call ClearOptions(FRM_Sizing)
            Select Case .OptimizeFlag
                Case SpecWinOptimize.DoNotOptimize
                    OPT_IncludeCost_DoNotInclude.Checked = True
                Case SpecWinOptimize.CostReportOnly
                    OPT_IncludeCost_CostReportOnly.Checked = True
                Case SpecWinOptimize.AutomatedSize
                    ' When automated sizing is in use, no option is checked here. When it is not,
                    ' AutomatedSize falls back to cost-report-only.
                    If IsAutomatedSizingUsedAny() Then
                    Else
                        OPT_IncludeCost_CostReportOnly.Checked = True
                    End If
            End Select

            Call FillJctCostInfo(LST_CostsInfo, FormJctObj)

        End With

        'design alerts
        With FormJctObj
            ' The IDs are saved before the checklist is rebuilt, so the settings the form opened
            ' with stay available.
            NumSaveDAIDs = .NumDesignAlerts 'save the present (junction-specific) design alert settings of the junction
            ReDim SaveDAIDs(NumSaveDAIDs)
            For Num = 1 To .NumDesignAlerts
                SaveDAIDs(Num) = .DesignAlertSetID(Num)
            Next Num
            Call DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 22, True)
            'load just the junction specific design alerts
            For Num = 1 To .NumDesignAlerts
                ' Only alerts of version 2 or higher are reflected as checks. An ID not found in
                ' the list (index -1) is skipped.
                If .DesignAlertVersion(Num) >= 2 Then 'these are more user selectable (turned on/off)
                    Dim indx As Integer = Find_ListBox_ItemData_ListIndex(Me.LST_DesignAlerts, .DesignAlertSetID(Num))
                    If indx >= 0 Then
                        LST_DesignAlerts.SetItemChecked(indx, True)
                    End If
                End If
            Next Num
        End With

        If XTSEnabled Then
            ' Transient data is loaded only when transient support is enabled.
            LoadTransientData()
        End If

        'load non-specific junction data
        Call LoadCommonJctData(Me)
        ' Copied after the common data load.
        RawDataFileName = FormJctObj.RawDataFileName

        If Not IsHeatTransferModeled() Then
            ' Runs after all data is loaded, so disabling the heat transfer frame does not stop
            ' values from being filled in.
            Call EnableControlsInContainer(Me, FRM_HeatTransfer, False, False, True) 'only need to disable. already disabled when force flowthrough and already not an option if urb
        End If

        ' The tab indicator checks run last, because they depend on the control values set above.
        CheckOptionalDataOnTab()
        CheckDesignAlertsOnTab()
        CheckTransientOnTab()

    End Sub

    ''' <summary>
    ''' Pushes the current control values into the junction object first, so that the undefined-data
    ''' list shown next reflects unsaved edits.
    ''' </summary>
    Private Sub UpdateStatusList()
        If EXE_Mode Then On Error Resume Next

        Call Transfer_Hex_Data(False)
        Call FormJctObj.ShowSpecWindowStatus(LST_Undefined)
    End Sub

    ''' <summary>
    ''' Fills every unit combo and the heat exchanger type list. Load_HexData relies on these lists
    ''' already existing when it selects stored units.
    ''' </summary>
    Private Sub LoadUnits()

        Dim i As Integer
        Call Load_Temperature_Units(CMB_InitialTemperatureUnits)
        Call Load_HeatRate_Units(CMB_ThermalUnits_HeatFlowIn)
        Call Load_MassFlowRate_Units(CMB_ThermalUnits_FlowRate)
        Call Load_Temperature_Units(CMB_ThermalUnits_InletTemperature)
        Call Load_SpecificHeat_Units(CMB_ThermalUnits_SpecificHeat)
        Call Load_ConvectionCoefficent_Units(CMB_ConstantOverallUUnits)
        Call Load_Area_Units(CMB_ThermalUnits_HeatTransferArea)
        Call Load_Temperature_Units(CMB_ThermalUnits_ControlledOutletTemperature)
        Call Load_Diameter_Units(CMB_MultiplierDiameterUnits)
        Call Load_MassFlowRate_Units(CMB_RefMassFlowUnits)
        Call Load_Viscosity_Units(CMB_RefDynamicViscosityUnits)
        Call Load_Conductivity_Units(CMB_ConductionCoefficientUnits)
        Call Load_Length_Units(CMB_MetalThicknessUnits)
        Call Load_ConvectionCoefficent_Units(CMB_RefConvectionCoefficientUnits)
        Call Load_ConvectionCoefficent_Units(CMB_SecondaryConvectionCoeffUnits)

        With Me.CMB_HeatExchangerType
            .BindStart() 'need to stop re-binding the data source as you add the items or else it is slow with lots of adds
            ' Types 0 through hxVariableTemperature are offered only when flagged as used. Each
            ' item carries its enum value, so later selection is by value, not by list position.
            For i = 0 To HexEnum.hxVariableTemperature
                If HeatExchTypeUsed(i) = True Then
                    .RENVEVIAListAdd(HeatExchTypeText(i), i)
                End If
            Next i
            .BindEnd() 'bind data source back on and reset the displayed value
            ' Starts on hxNone. Load_HexData later replaces this with the stored type when heat
            ' transfer is modeled.
            .SelectedIndex = .RENVEVIAListGetIndex(HexEnum.hxNone)
        End With

    End Sub

    ''' <summary>
    ''' Sets up the form for the current junction or for a global edit or jump, then loads its data.
    ''' LoadFlag stays True for the whole load, so code that checks it, such as
    ''' ToggleHighlightTwice, does nothing until loading finishes.
    ''' </summary>
    Private Sub New_JctLoad()
        Dim RetValue As Integer
        Dim Index2 As Integer
        Me.BTN_Cancel.Enabled = True
        LoadFlag = True
        Call CreateFlyoutTips() 'they are labels which will eventually be deleted so ratzen frazen (starting 7.0.0)

        ' With Option Strict Off, any nonzero index counts as True. Zero means no single junction
        ' is being edited.
        If CurrentJctIndex Then
            With GlobalDeclarations.JctObj(CurrentJctIndex)
                RetValue = .SetConnectedPipes(True, False)
                ' The form works on the FormJctObj copy, not the global junction. The parent index
                ' is stored negated so that it points back at the real junction.
                Call FormJctObj.CopyMeFrom(GlobalDeclarations.JctObj(CurrentJctIndex), 1)
                TXT_JctNumber.Text = ToStr(FormJctObj.Number)
                FormJctObj.JctIndex = CurrentJctIndex
                FormJctObj.SpecificJunctionType.ParentJctIndex = -CurrentJctIndex
            End With
        Else 'this is a jump so set the global data
            Call SetGlblEdt()
            If FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
                ' Custom review and global edit both take their input from slot 0. Other jumps
                ' copy only the icon settings.
                Call FormJctObj.CopyMeFrom(JctObj(0), 1) 'input data is in the parent index jct obj (-nn)
            Else
                FormJctObj.IconIndex = JctObj(0).IconIndex
                FormJctObj.IconRotation = JctObj(0).IconRotation
            End If
            If FormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
                Call FormJctObj.CopyMeFrom(JctObj(0), 1) 'input data is in the parent index jct obj (-nn)
            End If
        End If

        If Not IsHeatTransferModeled() Then
            FRM_HeatTransfer.Enabled = False
            LBL_DesignFactorHeatTransfer.Enabled = False
            TXT_DesignFactorHeatTransfer.Enabled = False
        End If

        ' Must come before Load_HexData, which selects units in these combos.
        Call LoadUnits()
        Call LoadCustomData(CMB_CustomList, 15)

        Call LoadJctsIntoCombo(Me.CMB_SameAs, 15, False, FormJctObj.Number, False, False, True, False)
        Call LoadUserBaseAreaTypes(CMB_BaseAreaType, 0, False)
        Index2 = ScenarioMgr.FindParentArrayIndex(1, JctObj(CurrentJctIndex).Number)
        ' When a parent scenario junction exists, a parent entry is added at the top of the
        ' same-as list. The selection is then cleared so nothing is chosen by default.
        If Index2 > 0 Then
            CMB_SameAs.RENVEVIAListInsert(0, "Parent Junction Data", Index2)
            Me.CMB_SameAs.SelectedIndex = -1
        End If

        ' All lists are filled at this point, so the stored values can be selected.
        Call Load_HexData()
        If FormUsage = specwinUsageEnum.specwinUsageDataReview Or FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
            Call SetupReadOnly()
        Else
            ' Read-only applies both to review usages and to any read-only active scenario. Only a
            ' normal no-jump usage disables the jump button.
            If ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag > 0 Then
                Call SetupReadOnly()
            Else
                If FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then BTN_Jump.Enabled = False
            End If
        End If

        With FormJctObj.JHeatExch
            ' With no loss multiplier points, the form opens on the second curve tab instead, if
            ' the parameters tab is visible.
            If .LossMultipliers.NumDataPoints = 0 And TAB_Curve_ParametersAndConstants.TabVisible = True Then
                TAB_Curve.SelectedIndex = 1
            End If
        End With

        If Not IsHeatTransferModeled() Then
            TAB_ThermalData.TabVisible = False
        End If

        HighlightOn = CheckHighlight
        ' A simulated F2 press is run through the key handler while LoadFlag is still True.
        Call HexForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
        ' LoadFlag is cleared before the highlight toggle, because ToggleHighlightTwice does
        ' nothing while loading.
        LoadFlag = False
        If HighlightOn = -1 Then ToggleHighlightTwice()
        ' Elevation is defaulted from the last used value only when loading left it blank.
        If String.IsNullOrEmpty(TXT_Elevation.Text) Then Call SetLastElevationData(CMB_ElevationUnits, TXT_Elevation)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Exit Sub

ErrorHandler:
        Stop
        Resume Next

    End Sub

    ''' <summary>
    ''' Connected pipe labels are shown only when a real junction index exists.
    ''' </summary>
    Private Sub SetConnectedPipeLabels()
        If EXE_Mode Then On Error Resume Next

        Call SetPipeLabels(Me, True) 'true means pipe labels actually pointed to the pipe data here (not Tee data)
        LBL_ConnectedPipe_Upstream.Enabled = True
        LBL_ConnectedPipe_Downstream.Enabled = True
    End Sub

    ''' <summary>
    ''' Global edit and jump have no single junction, so the number, jump button and pipe labels are
    ''' blanked or disabled.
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
    ''' Two F2 presses return highlighting to its starting toggle state, re-running whatever the key
    ''' handler does on each press. It is skipped while LoadFlag is True.
    ''' </summary>
    Private Sub ToggleHighlightTwice()
        If Not LoadFlag Then
            Call HexForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2)) 'toggle on/off
            Call HexForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2)) 'toggle on/off
        End If
    End Sub

End Class
