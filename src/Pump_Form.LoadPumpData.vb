' Copies one pump junction's stored data from FormJctObj and its JPump record into every control
' of the pump form: category and type options, check valve, speed and control settings, piping
' groups, slurry derating, thermodynamics, pump count, two transient tables, two transient events,
' cost and efficiency grids, and design alerts. LoadFlag stays True for almost the whole run. It
' is lowered only around the transient grid header rebuild and the pump curve graph update, and it
' is cleared at the end. A few fields on the junction object are also written back: a missing pump
' category is inferred, and several negative transient settings are clamped to zero. The shared
' junction loader, the custom junction list and the tab-check and enable-state routines run last,
' after every control has its value.
Option Compare Text
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports EGIS.ShapeFileLib
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Imports DevExpress.XtraCharts.Designer
Imports DevExpress.XtraBars.Docking
Imports System.Security
Imports DevExpress.Utils.Menu
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraBars

Partial Friend Class Pump_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iSpecWinCurveData, iCommonJunctionTransientform

    ''' <summary>
    ''' Reads FormJctObj and FormJctObj.JPump and fills the form from them. Most controls are first
    ''' blanked or reset and are then filled only when the stored data has usable units or a
    ''' positive value, so fields that do not apply to the pump stay empty.
    ''' </summary>
    Private Sub Load_PumpData()
        Dim Temp As Boolean
        Dim Index As Integer
        ' Holds the Boolean LoadFlag in an Integer so it can be restored after a temporary change.
        ' VB stores True as -1, and converting it back gives True again.
        Dim SaveLoadFlag As Integer

        Dim I As Integer
        Dim PreferredFlowUnits As String
        Dim j As Integer
        With Me

            ' Raised before any control is touched, and stays raised until the final line of the
            ' method apart from the two brief saves and restores below.
            LoadFlag = True

            ' Both transient grids are emptied first, so rows from earlier data cannot remain
            ' visible when the new tables have fewer points.
            .GRD_TransientData_FirstTransient.Clear()
            .GRD_TransientData_SecondTransient.Clear()



            SetupJctName(Me)

            ' Connected pipe labels are only set up when CurrentJctIndex is positive.
            If (CurrentJctIndex > 0) Then
                SetConnectedPipeLabels()
            End If




            ' These entry boxes start blank and the exceed option starts at Always. The pump-type
            ' branches below refill only the fields that apply, so the others keep these defaults.
            .TXT_AssignedFlowPressure.Text = ""
            .TXT_Speed.Text = ""
            .TXT_ControlSetpoint.Text = ""
            .OPT_ControlExceed_Always.Checked = True
            .FRM_CloseVelocity.AFTCheckBox.Checked = False
            .TXT_NominalEfficiency.Text = ""

            ' Stays empty unless the junction has a custom name. In that case it holds the pump
            ' data built by BuildJctTypeData(True), captured before the user can edit anything.
            OriginalCustomData = ""
            If Not EmptyString(FormJctObj.CustomName) Then
                SetCustomCombo(Me)
                OriginalCustomData = FormJctObj.JPump.BuildJctTypeData(True)
            End If

            With FormJctObj.JPump
                ' A negative category means none has been stored. It is inferred from the pump
                ' type and written back into the junction object: a curve pump gets 0, a
                ' volumetric or mass flow pump gets 1, and any other type gets 0. For example, a
                ' mass flow pump with category -1 leaves this block with category 1 and then takes
                ' whichever branch below matches 1.
                If (.PumpCategory < 0) Then
                    'new model pump-- determine direction by pump type
                    Select Case .PumpType
                        Case GlobalDeclarations.pumptypeEnum.PumpTypeCurve
                            .PumpCategory = 0
                        Case GlobalDeclarations.pumptypeEnum.PumpTypeVolFlow, GlobalDeclarations.pumptypeEnum.PumpTypeMassFlow
                            .PumpCategory = 1
                        Case Else
                            .PumpCategory = 0
                    End Select
                End If
                ' Maps the category onto the category radio buttons. The compressor map and
                ' multistage categories reuse the centrifugal option. PAT also reuses it when
                ' SSLEnabled is set.
                Select Case .PumpCategory
                    Case GlobalDeclarations.pumpcategoryEnum.Centifugal
                        OPT_Category_Centrifugal.Checked = True
                        ' Aligns the close velocity frame with the type frame and places it 7
                        ' pixels below the compression thermodynamics frame.
                        FRM_CloseVelocity.Left = FRM_Type.Left
                        FRM_CloseVelocity.Top = FRM_CompressionThermodynamics.Top + FRM_CompressionThermodynamics.Height + 7
                    Case GlobalDeclarations.pumpcategoryEnum.CompressorMap
                        OPT_Category_Centrifugal.Checked = True
                        FRM_CloseVelocity.Left = FRM_Type.Left
                        FRM_CloseVelocity.Top = FRM_CompressionThermodynamics.Top + FRM_CompressionThermodynamics.Height + 7
                        ' Only the compressor map category shows the inert speed label and box. A
                        ' rated speed of zero or less leaves the box text unchanged.
                        LBL_Inert_PumpSpeed.Visible = True
                        TXT_Inert_PumpSpeed.Visible = True
                        LBL_Inert_RPM.Visible = True
                        If (.RatedPumpSpeedRPM > 0) Then
                            TXT_Inert_PumpSpeed.Text = ToSTR(.RatedPumpSpeedRPM)
                        End If
                    Case GlobalDeclarations.pumpcategoryEnum.PositiveDisplacement
                        OPT_Category_PD.Checked = True
                        ' For positive displacement pumps the piping group frame is hidden unless
                        ' EnableMisaVoFeatures is set. The same flag controls the piping group
                        ' block further down.
                        If Not EnableMisaVoFeatures Then FRM_PipingGroup.Visible = False
                    Case GlobalDeclarations.pumpcategoryEnum.MultistageWithTakeoff

                        ' The take-off junction numbers are copied into form fields. An upstream
                        ' junction takes precedence: it checks OPT_DownstreamJct and fills the
                        ' upstream combo. Only when there is no upstream junction does a
                        ' downstream one check OPT_UpstreamJct and fill the downstream combo. If
                        ' both are zero, neither option is set.
                        UpstreamJctForTakeoff = .UpstreamJctForTakeoffCalcs
                        DownstreamJctForTakeoff = .DownstreamJctForTakeoffCalcs
                        OPT_Category_Centrifugal.Checked = True
                        FRM_InterstageBleedFlow.AFTChecked = True

                        'Select upstream or downstream pump and populate the combo box with multi-stage pump list
                        If UpstreamJctForTakeoff > 0 Then
                            OPT_DownstreamJct.Checked = True
                            LoadMultistagePumpList(CMB_SelectUpstreamJct, UpstreamJctForTakeoff)
                        ElseIf DownstreamJctForTakeoff > 0 Then
                            OPT_UpstreamJct.Checked = True
                            LoadMultistagePumpList(CMB_SelectDownstreamJct, DownstreamJctForTakeoff)
                        End If


                    Case GlobalDeclarations.pumpcategoryEnum.Fan
                        OPT_Category_Fan.Checked = True
                    Case GlobalDeclarations.pumpcategoryEnum.PAT
                        If SSLEnabled Then
                            OPT_Category_Centrifugal.Checked = True
                        Else
                            OPT_Category_PAT.Checked = True
                        End If
                End Select
                FRM_PDAccHead.AFTChecked = True
                FRM_PDAccHead.AFTChecked = False
                ' The PDAccHead fields are loaded only for positive displacement pumps whose
                ' CalcPDAccHead is set. The C value is shown only when the pump type item is 0,
                ' and the K value only when the fluid type item is 0.
                If .PumpCategory = GlobalDeclarations.pumpcategoryEnum.PositiveDisplacement Then
                    'PD pump
                    If .CalcPDAccHead Then
                        FRM_PDAccHead.AFTChecked = True
                        CMB_AccHead_PumpType.RENVEVIAListSetSelectedItem(.PDAccHead_PumpType, True)
                        If .PDAccHead_PumpType = 0 Then TXT_AccHead_C.Text = CStr(.PDAccHead_C)
                        CMB_AccHead_FluidType.RENVEVIAListSetSelectedItem(.PDAccHead_FluidType, True)
                        If .PDAccHead_FluidType = 0 Then TXT_AccHead_K.Text = CStr(.PDAccHead_K)
                        TXT_AccHead_SpeedRPM.Text = CStr(.PDAccHead_SpeedRPM)
                    End If
                End If

                ' Maps the pump type onto the type options. A curve pump shows the compressor map
                ' option for that category and the pump curve option otherwise. Each fixed-value
                ' type hides the whole type frame for positive displacement pumps and checks the
                ' Sizing option for all other categories.
                Select Case .PumpType
                    Case GlobalDeclarations.pumptypeEnum.PumpTypeCurve
                        If .PumpCategory = GlobalDeclarations.pumpcategoryEnum.CompressorMap Then
                            OPT_Type_CompressorMap.Checked = True
                        Else
                            OPT_Type_PumpCurve.Checked = True
                        End If
                    Case GlobalDeclarations.pumptypeEnum.PumpTypeVolFlow
                        If .PumpCategory = GlobalDeclarations.pumpcategoryEnum.PositiveDisplacement Then
                            FRM_Type.Visible = False
                        Else
                            OPT_Type_Sizing.Checked = True
                        End If

                        ' The specific fixed-value option is checked whatever the category, so its
                        ' state is kept even when the type frame is hidden.
                        OPT_Type_VolumetricFlowFixed.Checked = True
                    Case GlobalDeclarations.pumptypeEnum.PumpTypeMassFlow
                        If .PumpCategory = GlobalDeclarations.pumpcategoryEnum.PositiveDisplacement Then
                            ClearOptions(FRM_Type)
                            FRM_Type.Visible = False
                        Else
                            OPT_Type_Sizing.Checked = True
                        End If

                        OPT_Type_MassFlowFixed.Checked = True
                    Case GlobalDeclarations.pumptypeEnum.PumpTypeFixedHeadRise
                        If .PumpCategory = GlobalDeclarations.pumpcategoryEnum.PositiveDisplacement Then
                            ClearOptions(FRM_Type)
                            FRM_Type.Visible = False
                        Else
                            OPT_Type_Sizing.Checked = True
                        End If

                        OPT_Type_HeadRiseFixed.Checked = True
                    Case GlobalDeclarations.pumptypeEnum.PumpTypeFixedPressureRise
                        If .PumpCategory = GlobalDeclarations.pumpcategoryEnum.PositiveDisplacement Then
                            ClearOptions(FRM_Type)
                            FRM_Type.Visible = False
                        Else
                            OPT_Type_Sizing.Checked = True
                        End If

                        OPT_Type_PressureRiseFixed.Checked = True
                    Case GlobalDeclarations.pumptypeEnum.PumpTypeFixedCompressionRatio
                        If .PumpCategory = GlobalDeclarations.pumpcategoryEnum.PositiveDisplacement Then
                            ClearOptions(FRM_Type)
                            FRM_Type.Visible = False
                        Else
                            OPT_Type_Sizing.Checked = True
                        End If

                        OPT_Type_FixedCompressionRatio.Checked = True
                End Select

                ' Mirrors IntegralCheckValve onto the close velocity frame's checkbox.
                Select Case .IntegralCheckValve
                    Case False
                        FRM_CloseVelocity.AFTCheckBox.Checked = False
                    Case True
                        FRM_CloseVelocity.AFTCheckBox.Checked = True
                End Select
                TXT_CloseVelocity.Text = ""
                TXT_DeltaPressure.Text = ""
                ' Text and options are cleared before the check valve values are reloaded, so a
                ' pump without an integral check valve shows no close velocity or delta pressure.
                ClearOptions(FRM_CloseVelocity)

                Select Case .DeltaPressureType
                    Case GlobalDeclarations.deltapressuretypeEnum.deltapressuretypeHead
                        OPT_DeltaPressureType_Head.Checked = True
                    Case GlobalDeclarations.deltapressuretypeEnum.deltapressuretypePressure
                        OPT_DeltaPressureType_Pressure.Checked = True
                End Select
                ' Each value defaults to "0" and is replaced by the stored value only when its
                ' units exist and the units combo accepts them. Missing or unknown units therefore
                ' leave "0" in the box.
                If .IntegralCheckValve Then
                    TXT_CloseVelocity.Text = "0"
                    If UnitsExist(.CloseVelocityUnits) Then
                        If Change_ComboBox_ListIndex(CMB_CloseVelocityUnits, .CloseVelocityUnits, False, False, False) Then
                            TXT_CloseVelocity.Text = ToSTR(.CloseVelocity)
                        End If
                    End If

                    ' CDbl parses the box just filled, so "0" selects the normal graph image. Only
                    ' a negative stored close velocity selects the deadhead image.
                    If CDbl(TXT_CloseVelocity.Text) >= 0 Then
                        TT_PmpfrmImages.SetToolTipImage(OPT_HydroModel_MC, My.Resources.pmpfrm_graphMC)
                    Else
                        TT_PmpfrmImages.SetToolTipImage(OPT_HydroModel_MC, My.Resources.pmpfrm_graphMCDeadhead)
                    End If

                    TXT_DeltaPressure.Text = "0"
                    If UnitsExist(.DeltaPressureUnits) Then
                        If Change_ComboBox_ListIndex(CMB_DeltaPressureUnits, .DeltaPressureUnits, False, False, False) Then
                            TXT_DeltaPressure.Text = ToSTR(.DeltaPressure)
                        End If
                    End If
                End If
                ' The checkbox has the opposite sense to the stored flag: it is checked when
                ' BackwardsRotationAllowed is False.
                SetCheckBox(CHK_PreventBackRotation, Not .BackwardsRotationAllowed)

                TXT_ControlSetpoint.Text = ""
                ' A ControlPressureStagnation of 0 selects stagnation, and any other value selects
                ' static.
                If CInt(.ControlPressureStagnation) = 0 Then
                    OPT_StagnationControl_Stagnation.Checked = True
                Else
                    OPT_StagnationControl_Static.Checked = True
                End If
                ' Speed and control settings depend on the pump type. Only curve pumps can be
                ' variable speed. The fixed-value types always load as fixed speed.
                Select Case .PumpType
                    Case GlobalDeclarations.pumptypeEnum.PumpTypeCurve
                        If .ControlType = PumpCtrlTypeEnum.PumpCtrlTypeNone Then

                            OPT_Speed_Fixed.Checked = True
                            ' The handler is called directly after setting Checked. WinForms
                            ' raises CheckedChanged only when the value actually changes, so
                            ' without this call the handler's work would be skipped whenever the
                            ' option was already checked.
                            OPT_Speed_Fixed_CheckedChanged(OPT_Speed_Fixed, New System.EventArgs())

                            If (.Speed > 0) Then
                                ' Speed is stored as a fraction and shown as a percentage, so 0.85
                                ' is displayed as 85. A speed of zero or less leaves the box blank
                                ' from the reset above.
                                TXT_Speed.Text = ToSTR(100 * .Speed)
                            End If

                            ' The minimum speed uses the same fraction-to-percent scaling, and is
                            ' shown only when positive.
                            If .MinPumpSpeed > 0 Then TXT_MinSpeed.Text = ToSTR(100 * .MinPumpSpeed)
                        Else
                            OPT_Speed_Variable.Checked = True
                            OPT_Speed_Variable_CheckedChanged(OPT_Speed_Variable, New System.EventArgs())

                            ' Each control type checks its option and calls its handler directly,
                            ' for the same reason as the fixed speed case. A control type not
                            ' listed here leaves the control type options as they were.
                            Select Case .ControlType
                                Case PumpCtrlTypeEnum.PumpCtrlTypeVolFlow
                                    OPT_ControlType_VolumetricFlow.Checked = True
                                    OPT_ControlType_VolumetricFlow_CheckedChanged(OPT_ControlType_VolumetricFlow, New System.EventArgs())
                                Case PumpCtrlTypeEnum.PumpCtrlTypeMassFlow
                                    OPT_ControlType_MassFlow.Checked = True
                                    OPT_ControlType_MassFlow_CheckedChanged(OPT_ControlType_MassFlow, New System.EventArgs)
                                Case PumpCtrlTypeEnum.PumpCtrlTypeHeadDischarge
                                    OPT_ControlType_DischargeHead.Checked = True
                                    OPT_ControlType_DischargeHead_CheckedChanged(OPT_ControlType_DischargeHead, New System.EventArgs())
                                Case PumpCtrlTypeEnum.PumpCtrlTypePressureDischarge
                                    OPT_ControlType_DischargePressure.Checked = True
                                    OPT_ControlType_DischargePressure_CheckedChanged(OPT_ControlType_DischargePressure, New System.EventArgs())
                                Case PumpCtrlTypeEnum.PumpCtrlTypeHeadSuction
                                    OPT_ControlType_SuctionHead.Checked = True
                                    OPT_ControlType_SuctionHead_CheckedChanged(OPT_ControlType_SuctionHead, New System.EventArgs())
                                Case PumpCtrlTypeEnum.PumpCtrlTypePressureSuction
                                    OPT_ControlType_SuctionPressure.Checked = True
                                    OPT_ControlType_SuctionPressure_CheckedChanged(OPT_ControlType_SuctionPressure, New System.EventArgs())
                            End Select
                            ' The setpoint is shown only when control units exist. The result of
                            ' the units combo change is stored in Temp but is not used.
                            If UnitsExist(.ControlUnits) Then
                                TXT_ControlSetpoint.Text = ToSTR(.ControlValue)
                                TXT_ControlSetpoint.Text = ToSTR(.ControlValue)

                                Temp = Change_ComboBox_ListIndex(CMB_ControlSetpointUnits, .ControlUnits, False, False, False)
                            End If
                            Select Case .ControlIfExceeded
                                Case GlobalDeclarations.pumpcontrolifexceedsEnum.pumpcontrolifalways
                                    OPT_ControlExceed_Always.Checked = True
                                Case GlobalDeclarations.pumpcontrolifexceedsEnum.pumpcontrolifexceeds
                                    OPT_ControlExceed_ExceedsSetting.Checked = True
                                Case GlobalDeclarations.pumpcontrolifexceedsEnum.pumpcontrolifbelow
                                    OPT_ControlExceed_BelowSetting.Checked = True
                            End Select
                            ' The slurry flow type index is applied only in settling slurry mode,
                            ' because the combo is relevant only there.
                            If SlurryMode() = slurrymodeEnum.slurrymodeSettling Then
                                CMB_ControlFlowTypeSlurry.SelectedIndex = .SlurryFlowType
                            End If
                        End If

                    Case GlobalDeclarations.pumptypeEnum.PumpTypeVolFlow, GlobalDeclarations.pumptypeEnum.PumpTypeMassFlow
                        OPT_Speed_Fixed.Checked = True
                        ' A flow-type pump with no positive speed shows 100, which is full speed
                        ' on the percent scale used above.
                        If .Speed > 0 Then
                            TXT_Speed.Text = ToSTR(100 * .Speed)
                        Else
                            TXT_Speed.Text = "100"
                        End If
                        If UnitsExist(.DesignFlowHeadUnits) Then

                            ' The combo is first set to the preferred flow units and then to the
                            ' stored units. If the stored units are not accepted, the combo stays
                            ' on the preferred units and the type options are reset from PumpType.
                            ' For example, a mass flow pump with unmatched units ends with
                            ' FRM_Type cleared and only the mass flow fixed option checked.
                            PreferredFlowUnits = GetPreferredFlowUnits(ParameterData.FlowType)
                            Temp = Change_ComboBox_ListIndex(CMB_FlowPressureUnits, PreferredFlowUnits, False, False, False)

                            Temp = Change_ComboBox_ListIndex(CMB_FlowPressureUnits, .DesignFlowHeadUnits, False, False, False)
                            If Temp = False Then
                                ClearOptions(FRM_Type)
                                Select Case .PumpType
                                    Case GlobalDeclarations.pumptypeEnum.PumpTypeCurve
                                        OPT_Type_VolumetricFlowFixed.Checked = True
                                    Case GlobalDeclarations.pumptypeEnum.PumpTypeVolFlow
                                        OPT_Type_VolumetricFlowFixed.Checked = True
                                    Case GlobalDeclarations.pumptypeEnum.PumpTypeMassFlow
                                        OPT_Type_MassFlowFixed.Checked = True
                                    Case GlobalDeclarations.pumptypeEnum.PumpTypeFixedHeadRise
                                        OPT_Type_HeadRiseFixed.Checked = True
                                    Case GlobalDeclarations.pumptypeEnum.PumpTypeFixedPressureRise
                                        OPT_Type_PressureRiseFixed.Checked = True
                                End Select
                            End If
                            ' Only a positive design flow is shown. Zero or less leaves the box
                            ' blank.
                            If .DesignFlowHead > 0 Then
                                TXT_AssignedFlowPressure.Text = ToSTR(.DesignFlowHead)
                            Else
                                TXT_AssignedFlowPressure.Text = ""
                            End If
                            If SlurryMode() = slurrymodeEnum.slurrymodeSettling Then
                                CMB_FlowTypeSlurry.SelectedIndex = .SlurryFlowType
                            End If
                        Else
                            TXT_AssignedFlowPressure.Text = ""
                        End If
                        ' Nominal efficiency is shown only when its units exist and the combo
                        ' accepts them. Otherwise the box stays blank from the reset above.
                        If UnitsExist(.NominalEfficiencyUnits) Then
                            If Change_ComboBox_ListIndex(CMB_NominalEfficiencyUnits, .NominalEfficiencyUnits, False, False, False) Then
                                TXT_NominalEfficiency.Text = ToSTR(.NominalEfficiency)
                            End If
                        End If
                    Case GlobalDeclarations.pumptypeEnum.PumpTypeFixedHeadRise, GlobalDeclarations.pumptypeEnum.PumpTypeFixedPressureRise
                        OPT_Speed_Fixed.Checked = True
                        If UnitsExist(.DesignFlowHeadUnits) Then
                            ' changed from  PreferredUnits[PressureEnum]), to pressureType - otherwise pump Q/P will be converted to pressure/head, and then back to flow/pressure.
                            PreferredFlowUnits = GetPreferredFlowUnits(ParameterData.PressureType)
                            ' Uses the same preferred-then-stored sequence as the flow branch, but
                            ' with pressure-type preferred units.
                            Temp = Change_ComboBox_ListIndex(CMB_FlowPressureUnits, PreferredFlowUnits, False, False, False)
                            Temp = Change_ComboBox_ListIndex(CMB_FlowPressureUnits, .DesignFlowHeadUnits, False, False, False)
                            If Temp = False Then
                                ClearOptions(FRM_Type)
                                Select Case .PumpType
                                    Case GlobalDeclarations.pumptypeEnum.PumpTypeCurve
                                        OPT_Type_PumpCurve.Checked = True
                                End Select
                            End If
                            ' Unlike the flow branch, the head or pressure value is shown even
                            ' when it is zero or negative.
                            TXT_AssignedFlowPressure.Text = ToSTR(.DesignFlowHead)
                        Else
                            TXT_AssignedFlowPressure.Text = ""
                        End If
                        If UnitsExist(.NominalEfficiencyUnits) Then
                            If Change_ComboBox_ListIndex(CMB_NominalEfficiencyUnits, .NominalEfficiencyUnits, False, False, False) Then
                                TXT_NominalEfficiency.Text = ToSTR(.NominalEfficiency)
                            End If
                        End If
                    Case GlobalDeclarations.pumptypeEnum.PumpTypeFixedCompressionRatio
                        OPT_Speed_Fixed.Checked = True
                        ' There is no units combo for compression ratio. The value is shown only
                        ' when positive.
                        If .DesignFlowHead > 0 Then
                            TXT_AssignedFlowPressure.Text = ToSTR(.DesignFlowHead)
                        Else
                            TXT_AssignedFlowPressure.Text = ""
                        End If
                        If UnitsExist(.NominalEfficiencyUnits) Then
                            If Change_ComboBox_ListIndex(CMB_NominalEfficiencyUnits, .NominalEfficiencyUnits, False, False, False) Then
                                TXT_NominalEfficiency.Text = ToSTR(.NominalEfficiency)
                            End If
                        End If
                End Select

                If EnableMisaVoFeatures Then
                    With CMB_PipingGroup
                        ' BindStart and BindEnd bracket all the additions to the list.
                        .BindStart()
                        .RENVEVIAListAdd("(none)", 0)
                        For I = 1 To WkspGroups.NumGroups
                            If WkspGroups.Group(I).GroupType = Group_Cls.grouptypeEnum.grouptypeGeneral Then
                                If FormJctObj.Number > 0 Then
                                    If WkspGroups.Group(I).IsJctInGroup(FormJctObj.Number) Then
                                        .RENVEVIAListAdd(WkspGroups.Group(I).GroupName, I)
                                    End If
                                Else
                                    .RENVEVIAListAdd(WkspGroups.Group(I).GroupName, I)
                                End If
                            End If
                        Next I
                        .BindEnd()
                    End With
                    ' An empty PipingGroup selects "(none)". A stored group that is not in the
                    ' list, for example a group the junction no longer belongs to, leaves
                    ' SelectedIndex negative and also falls back to "(none)".
                    If EmptyString(.PipingGroup) Then
                        CMB_PipingGroup.RENVEVIAListSetSelectedItem(0, True)
                    Else
                        CMB_PipingGroup.RENVEVIAListSetSelectedItem(.PipingGroup, True)
                        If CMB_PipingGroup.SelectedIndex < 0 Then
                            CMB_PipingGroup.RENVEVIAListSetSelectedItem(0, True)
                        End If
                    End If
                Else
                    FRM_PipingGroup.Visible = False
                End If

                ' Each derating method selects its combo entry by looking up the enum value rather
                ' than by position. An unmatched method leaves the current selection unchanged.
                Select Case .SlurryDerateMethod
                    Case GlobalDeclarations.slurryderatemethodEnum.slurryderatemethodBarske
                        CMB_DeratingMethod.SelectedIndex = CMB_DeratingMethod.RENVEVIAListGetIndex(GlobalDeclarations.slurryderatemethodEnum.slurryderatemethodBarske)
                    Case GlobalDeclarations.slurryderatemethodEnum.slurryderatemethodGodleskiEtAl
                        CMB_DeratingMethod.SelectedIndex = CMB_DeratingMethod.RENVEVIAListGetIndex(GlobalDeclarations.slurryderatemethodEnum.slurryderatemethodGodleskiEtAl)
                    Case GlobalDeclarations.slurryderatemethodEnum.slurryderatemethodReviewBased
                        CMB_DeratingMethod.SelectedIndex = CMB_DeratingMethod.RENVEVIAListGetIndex(GlobalDeclarations.slurryderatemethodEnum.slurryderatemethodReviewBased)
                    Case GlobalDeclarations.slurryderatemethodEnum.SlurryDerateMethodNone
                        CMB_DeratingMethod.SelectedIndex = CMB_DeratingMethod.RENVEVIAListGetIndex(GlobalDeclarations.slurryderatemethodEnum.SlurryDerateMethodNone)
                    Case GlobalDeclarations.slurryderatemethodEnum.SlurryDerateMethodUser
                        CMB_DeratingMethod.SelectedIndex = CMB_DeratingMethod.RENVEVIAListGetIndex(GlobalDeclarations.slurryderatemethodEnum.SlurryDerateMethodUser)
                End Select

                ' The derating and efficiency derating frames are cleared and reloaded only in
                ' settling slurry mode.
                If SlurryMode() = slurrymodeEnum.slurrymodeSettling Then

                    ClearOptions(FRM_DeratingData)
                    ClearOptions(FRM_EffDerating)
                    'load FRm_DeratingData data
                    If .SlurryDerateMethod = slurryderatemethodEnum.slurryderatemethodGodleskiEtAl Or .SlurryDerateMethod = slurryderatemethodEnum.SlurryDerateMethodNone Or .SlurryDerateMethod = slurryderatemethodEnum.slurryderatemethodReviewBased Then

                        Select Case .SlurryDerateImpellerLink
                            Case slurryderateImpellerLinkEnum.slurryderateLinkToPumpCurve
                                OPT_DeratingImpellerLink_LinkToPumpCurve.Checked = True
                            Case slurryderateImpellerLinkEnum.slurryderateSpecify
                                OPT_DeratingImpellerLink_Specify.Checked = True
                        End Select

                        If .SlurryDerateImpellerLink = slurryderateImpellerLinkEnum.slurryderateSpecify Then
                            If Change_ComboBox_ListIndex(CMB_DerateImpellerSizeUnits, .SlurryDerateImpellerSizeUnits, False, False, False) Then
                                TXT_DerateImpellerSize.Text = ToSTR(.SlurryDerateImpellerSize)
                            End If

                        End If

                    End If
                    'load FRM_EffDerating data
                    Select Case .SlurryEffDeratingType
                        Case effDeratingTypeEnum.effDeratingEffSameAsHead
                            OPT_EffDerating_EffSameAsHead.Checked = True
                        Case effDeratingTypeEnum.effDeratingUserSpecified
                            OPT_EffDerating_UserSpecified.Checked = True
                    End Select
                    ' This tests the option just set, not the stored type. An unmatched efficiency
                    ' derating type leaves both options cleared, and the value is skipped.
                    If OPT_EffDerating_UserSpecified.Checked = True Then

                        TXT_EffDerating.Text = ToSTR(.SlurryEffDeratingValue)
                    End If

                    'load FRM_DeratePercentFines
                    If .SlurryDerateMethod = GlobalDeclarations.slurryderatemethodEnum.slurryderatemethodGodleskiEtAl Then
                        TXT_DeratePercentFines.Text = ToSTR(.SlurryDeratePercentFines)
                    End If
                End If
                ' User derating factors are loaded whenever the method is User, whatever the
                ' slurry mode. A factor of zero or less shows blank, so a UserPumpCQ of 0 leaves
                ' the flow box empty.
                If FormJctObj.JPump.SlurryDerateMethod = slurryderatemethodEnum.SlurryDerateMethodUser Then

                    If .UserPumpCH <= 0 Then
                        TXT_UserHeadDerating.Text = ""
                    Else
                        TXT_UserHeadDerating.Text = ToSTR(.UserPumpCH)
                    End If
                    If .UserPumpCQ <= 0 Then
                        TXT_UserFlowDerating.Text = ""
                    Else
                        TXT_UserFlowDerating.Text = ToSTR(.UserPumpCQ)
                    End If
                    If .UserPumpCE <= 0 Then
                        TXT_UserEffDerating.Text = ""
                    Else
                        TXT_UserEffDerating.Text = ToSTR(.UserPumpCE)
                    End If
                End If
                ' The thermodynamics options are cleared first, so an unmatched ThermalEffType
                ' leaves no option checked. The polytropic constant is shown only for the
                ' polytropic type with a positive constant.
                ClearOptions(FRM_CompressionThermodynamics)
                Select Case .ThermalEffType
                    Case GlobalDeclarations.thermaleffectypeEnum.thermaleffectypeAdiabatic
                        OPT_Thermal_Adiabatic.Checked = True
                    Case GlobalDeclarations.thermaleffectypeEnum.thermaleffectypePolytropic
                        OPT_Thermal_Polytropic.Checked = True
                    Case GlobalDeclarations.thermaleffectypeEnum.thermaleffectypeEfficiencyData
                        OPT_Thermal_FromEfficiencyData.Checked = True
                End Select
                If (.ThermalEffType = GlobalDeclarations.thermaleffectypeEnum.thermaleffectypePolytropic And .PolytropicConstant > 0) Then
                    TXT_PolytropicConstant.Text = ToSTR(.PolytropicConstant)
                End If

                ' A Stagnation of 0 selects stagnation, and any other value selects static.
                If CInt(.Stagnation) = 0 Then
                    OPT_Stagnation_Stagnation.Checked = True
                Else
                    OPT_Stagnation_Static.Checked = True
                End If

                ' The efficiency grid headers are loaded before the motor and VFD data is written
                ' into the grid further down.
                LoadEffGridHeaders()
                ClearOptions(FRM_NumParallelPumps)

                ' The sign of NumPumps gives the arrangement: 0 is one pump, positive is parallel,
                ' negative is series. The count shown comes from NumberParallelPumps or
                ' NumberSeriesPumps, not from NumPumps itself. For example, a NumPumps of -2
                ' selects series and shows NumberSeriesPumps.
                If .NumPumps = 0 Then
                    OPT_MultiplePumps_OnePump.Checked = True
                ElseIf .NumPumps > 0 Then
                    OPT_MultiplePumps_Parallel.Checked = True
                    CMB_NumPumps.Text = ToSTR(.NumberParallelPumps)
                ElseIf .NumPumps < 0 Then
                    OPT_MultiplePumps_Series.Checked = True
                    CMB_NumPumps.Text = ToSTR(.NumberSeriesPumps)
                End If

                ' LoadFlag is False only while the transient grid headers are built, and is
                ' restored right after.
                SaveLoadFlag = LoadFlag
                LoadFlag = False

                LoadTransientGridHeaders()

                LoadFlag = SaveLoadFlag

                Dim TransientIdx As Integer
                ' Both passes of this loop do the same work: index 0 fills the first transient
                ' grid and its repeat checkbox, and index 1 fills the second.
                For TransientIdx = 0 To 1

                    Select Case TransientIdx
                        Case 0

                            ResetMaxGridRowsOnDataLoad(GRD_TransientData_FirstTransient, .TransientData(TransientIdx).NumDataPoints, 1, True)


                            With .TransientData(TransientIdx)
                                Dim NumPoints As Integer

                                NumPoints = .NumDataPoints

                                For I = 1 To NumPoints
                                    ' Times already in the preferred transient time units are
                                    ' written as they are. Otherwise they are multiplied by the
                                    ' conversion factor from the stored units to the preferred
                                    ' units and formatted. For example, with a factor of 60, a
                                    ' stored 2 would show as 120.
                                    If ParameterData.PreferredUnits(ParameterDex.Transient_Time) = .XUnits Then
                                        GRD_TransientData_FirstTransient.set_TextMatrix(I, 1, ToSTR(.XValue(I)))
                                    Else
                                        GRD_TransientData_FirstTransient.set_TextMatrix(I, 1, FormatStandard(.XValue(I) * GetConversionFactor(ParameterDex.Transient_Time, .XUnits, ParameterData.PreferredUnits(ParameterDex.Transient_Time)), True))

                                    End If
                                    ' Values not above the threshold returned by
                                    ' GetSpecialOutputFlags(0, True) show as blank cells.
                                    If .YValue(I, 1) > GetSpecialOutputFlags(0, True) Then
                                        GRD_TransientData_FirstTransient.set_TextMatrix(I, 2, ToSTR(.YValue(I, 1)))

                                    Else
                                        GRD_TransientData_FirstTransient.set_TextMatrix(I, 2, "")

                                    End If

                                Next I
                            End With
                            SetCheckBox(CHK_RepeatTransient_FirstTransient, .RepeatTransient(TransientIdx))


                        Case 1

                            ' Same steps as the first transient, applied to the second grid and
                            ' the second transient's data.
                            ResetMaxGridRowsOnDataLoad(GRD_TransientData_SecondTransient, .TransientData(TransientIdx).NumDataPoints, 1, True)


                            With .TransientData(TransientIdx)
                                Dim NumPoints As Integer

                                NumPoints = .NumDataPoints

                                For I = 1 To NumPoints
                                    If ParameterData.PreferredUnits(ParameterDex.Transient_Time) = .XUnits Then
                                        GRD_TransientData_SecondTransient.set_TextMatrix(I, 1, ToSTR(.XValue(I)))
                                    Else
                                        GRD_TransientData_SecondTransient.set_TextMatrix(I, 1, FormatStandard(.XValue(I) * GetConversionFactor(ParameterDex.Transient_Time, .XUnits, ParameterData.PreferredUnits(ParameterDex.Transient_Time)), True))

                                    End If
                                    If .YValue(I, 1) > GetSpecialOutputFlags(0, True) Then
                                        GRD_TransientData_SecondTransient.set_TextMatrix(I, 2, ToSTR(.YValue(I, 1)))

                                    Else
                                        GRD_TransientData_SecondTransient.set_TextMatrix(I, 2, "")

                                    End If

                                Next I
                            End With
                            SetCheckBox(CHK_RepeatTransient_SecondTransient, .RepeatTransient(TransientIdx))

                    End Select

                Next


                ' These negative settings are clamped to 0 in the junction object itself, so that
                ' the option selects below always find a matching case.
                If .PctDependentValues < 0 Then
                    .PctDependentValues = 0
                End If

                If .TransientSpecialCondition < 0 Then
                    .TransientSpecialCondition = 0
                End If

                If .AbsoluteTime < 0 Then
                    .AbsoluteTime = 0
                End If

                If (.PD_FlowrateType < 0) Then
                    .PD_FlowrateType = 0
                End If

                ' The transient, apply and event options are cleared first, so a value outside the
                ' listed cases leaves its group with no option checked.
                ClearOptions(FRM_TransientData)
                ClearOptions(FRM_ApplyTransient)
                ClearOptions(FRM_Event)

                ' A PctDependentValues of 0 means absolute transient values, and 1 means relative
                ' values.
                Select Case .PctDependentValues
                    Case 0
                        OPT_AbsoluteTransient_Absolute.Checked = True
                    Case 1
                        OPT_AbsoluteTransient_Relative.Checked = True
                End Select

                ' An AbsoluteTime of 0 starts the transient by time, 1 by a single event, 2 by
                ' dual cyclic events and 3 by dual sequential events. Its value also decides which
                ' event panels are loaded below.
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

                If LoadFlag = True Then
                    PreviousType = -1   '   this is to force the first pass for all types of transients.
                End If

                ' neccasary to set these things up to "-1" here for the transient event handling

                Dim EventIdx As Integer
                ' The first event is loaded only when AbsoluteTime is at least
                ' TRANS_INIT_SINGLE_EVENT. The second is loaded only when AbsoluteTime is 2 or
                ' more, which covers the two dual modes.
                For EventIdx = 0 To 1

                    Select Case EventIdx
                        Case 0
                            If .AbsoluteTime < TRANS_INIT_SINGLE_EVENT Then

                            Else
                                ' The parameter combo is filled before any lookup, so the indices
                                ' found belong to the current list. A negative EventParameter
                                ' means no event is stored, and the rest of the panel is skipped.
                                LoadEventsinCombo(Me.CMB_EventParameter_FirstEvent)
                                If .EventParameter(EventIdx) < 0 Then

                                Else

                                    Index = CMB_EventParameter_FirstEvent.RENVEVIAListGetIndex(.EventParameter(EventIdx))
                                    If Index >= 0 Then CMB_EventParameter_FirstEvent.SelectedIndex = Index
                                    ' When the parameter matches the first list item, the
                                    ' EventOperator value serves as the multi-condition ID. It is
                                    ' formatted as "M" followed by three digits, so an operator of
                                    ' 7 becomes "M007".
                                    If Index = 0 Then
                                        CType(Me.FRM_EventTab_FirstEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID = "M" & Format(.EventOperator(EventIdx), "000")
                                    End If

                                    Index = CMB_EventOperator_FirstEvent.RENVEVIAListGetIndex(.EventOperator(EventIdx))

                                    ' For alarm-state and multi-condition parameters the operator
                                    ' combo is left alone. For other parameters, an Equals
                                    ' operator or an operator missing from the combo clears the
                                    ' selection and marks the value box as undefined.
                                    Select Case .EventParameter(EventIdx)
                                        Case Is = GlobalDeclarations.transeventparametersEnum.testransparamRelativeAlarmState, GlobalDeclarations.transeventparametersEnum.testransparamAbsAlarmState, GlobalDeclarations.transeventparametersEnum.testransparamMultiCondition
                                            'do not reset these ones
                                        Case Else
                                            If ((.EventOperator(EventIdx) = GlobalDeclarations.transeventcontcomparisonEnum.transeventCompEquals) Or Index = -1) Then
                                                Me.CMB_EventOperator_FirstEvent.ResetText()
                                                Me.CMB_EventOperator_FirstEvent.SelectedIndex = -1
                                                ShowControlUndefinedIcon(Me.TXT_EventValue_FirstEvent, System.Windows.Forms.ArrowDirection.Right, Nothing, "")
                                            Else
                                                If (Index >= 0) Then CMB_EventOperator_FirstEvent.SelectedIndex = Index

                                            End If
                                    End Select

                                    ' The event value is shown only when its units combo accepts
                                    ' the stored units.
                                    If Change_ComboBox_ListIndex(CMB_EventValueUnits_FirstEvent, .EventValueUnits(EventIdx), False, False, False) Then TXT_EventValue_FirstEvent.Text = ToSTR(.EventValue(EventIdx))

                                    ' Each location and object combo is selected only when the
                                    ' stored value is found in it. Otherwise the combo keeps its
                                    ' previous selection.
                                    Index = CMB_EventFirstLocation_FirstEvent.RENVEVIAListGetIndex(.EventFirstLocation(EventIdx))
                                    If Index >= 0 Then CMB_EventFirstLocation_FirstEvent.SelectedIndex = Index

                                    Index = CMB_EventFirstObject_FirstEvent.RENVEVIAListGetIndex(.EventFirstObject(EventIdx))
                                    If Index >= 0 Then CMB_EventFirstObject_FirstEvent.SelectedIndex = Index


                                    Index = CMB_EventSecondLocation_FirstEvent.RENVEVIAListGetIndex(.EventSecondLocation(EventIdx))
                                    If Index >= 0 Then CMB_EventSecondLocation_FirstEvent.SelectedIndex = Index


                                    Index = CMB_EventSecondObject_FirstEvent.RENVEVIAListGetIndex(.EventSecondObject(EventIdx))
                                    If Index >= 0 Then CMB_EventSecondObject_FirstEvent.SelectedIndex = Index

                                End If
                            End If

                        Case 1
                            ' Same steps as the first event, applied to the second event's
                            ' controls and the second entries of the event arrays.
                            If .AbsoluteTime < 2 Then

                            Else
                                LoadEventsinCombo(Me.CMB_EventParameter_SecondEvent)
                                If .EventParameter(EventIdx) < 0 Then

                                Else

                                    Index = CMB_EventParameter_SecondEvent.RENVEVIAListGetIndex(.EventParameter(EventIdx))
                                    If Index >= 0 Then CMB_EventParameter_SecondEvent.SelectedIndex = Index
                                    If Index = 0 Then
                                        ' Uses the same "M" plus three-digit multi-condition ID
                                        ' rule as the first event.
                                        CType(Me.FRM_EventTab_SecondEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID = "M" & Format(.EventOperator(EventIdx), "000")
                                    End If
                                    Index = CMB_EventOperator_SecondEvent.RENVEVIAListGetIndex(.EventOperator(EventIdx))
                                    Select Case .EventParameter(EventIdx)
                                        Case Is = GlobalDeclarations.transeventparametersEnum.testransparamRelativeAlarmState, GlobalDeclarations.transeventparametersEnum.testransparamAbsAlarmState, GlobalDeclarations.transeventparametersEnum.testransparamMultiCondition
                                            'do not reset these ones
                                        Case Else
                                            If ((.EventOperator(EventIdx) = GlobalDeclarations.transeventcontcomparisonEnum.transeventCompEquals) Or Index = -1) Then
                                                Me.CMB_EventOperator_SecondEvent.ResetText()
                                                Me.CMB_EventOperator_SecondEvent.SelectedIndex = -1

                                            Else
                                                If (Index >= 0) Then CMB_EventOperator_SecondEvent.SelectedIndex = Index

                                            End If
                                    End Select

                                    If Change_ComboBox_ListIndex(CMB_EventValueUnits_SecondEvent, .EventValueUnits(EventIdx), False, False, False) Then TXT_EventValue_SecondEvent.Text = ToSTR(.EventValue(EventIdx))

                                    Index = CMB_EventFirstLocation_SecondEvent.RENVEVIAListGetIndex(.EventFirstLocation(EventIdx))
                                    If Index >= 0 Then CMB_EventFirstLocation_SecondEvent.SelectedIndex = Index


                                    Index = CMB_EventFirstObject_SecondEvent.RENVEVIAListGetIndex(.EventFirstObject(EventIdx))
                                    If Index >= 0 Then CMB_EventFirstObject_SecondEvent.SelectedIndex = Index


                                    Index = CMB_EventSecondLocation_SecondEvent.RENVEVIAListGetIndex(.EventSecondLocation(EventIdx))
                                    If Index >= 0 Then CMB_EventSecondLocation_SecondEvent.SelectedIndex = Index


                                    Index = CMB_EventSecondObject_SecondEvent.RENVEVIAListGetIndex(.EventSecondObject(EventIdx))
                                    If Index >= 0 Then CMB_EventSecondObject_SecondEvent.SelectedIndex = Index

                                End If
                            End If

                    End Select

                Next EventIdx


                ' COSTS SECTION
                ClearOptions(FRM_Sizing)

                ' An OptimizeFlag of 0 excludes cost and 2 selects the cost-report option. Any
                ' other value leaves the sizing options cleared.
                Select Case .OptimizeFlag
                    Case 0
                        OPT_IncludeCost_DoNotInclude.Checked = True
                    Case 2
                        OPT_IncludeCost_CostReportOnly.Checked = True
                    Case Else  'case optimizeGraphSize
                End Select
                FillJctCostInfo(LST_CostsInfo, FormJctObj)

                ' Motor efficiency points fill columns 1 and 2 of the efficiency grid, one row per
                ' point, with values not above the GetSpecialOutputFlags threshold shown blank.
                With FormJctObj.JPump.MotorEfficiency
                    Dim NumPoints As Integer

                    NumPoints = .NumDataPoints

                    For I = 1 To NumPoints
                        GRD_EfficiencyData.set_TextMatrix(I, 1, ToSTR(.XValue(I)))

                        If .YValue(I, 1) > GetSpecialOutputFlags(0, True) Then
                            GRD_EfficiencyData.set_TextMatrix(I, 2, ToSTR(.YValue(I, 1)))

                        Else
                            GRD_EfficiencyData.set_TextMatrix(I, 2, "")

                        End If
                    Next I

                    ' The power units combo is set from the motor data's XUnits only.
                    Temp = Change_ComboBox_ListIndex(CMB_EffPowerUnits, .XUnits, False, False, False)

                End With

                ' VFD efficiency points share the same rows but use columns 3 and 4, with the same
                ' blank-value rule.
                With FormJctObj.JPump.VFDEfficiency
                    Dim NumPoints As Integer

                    NumPoints = .NumDataPoints

                    For I = 1 To NumPoints
                        GRD_EfficiencyData.set_TextMatrix(I, 3, ToSTR(.XValue(I)))

                        If .YValue(I, 1) > GetSpecialOutputFlags(0, True) Then
                            GRD_EfficiencyData.set_TextMatrix(I, 4, ToSTR(.YValue(I, 1)))

                        Else
                            GRD_EfficiencyData.set_TextMatrix(I, 4, "")

                        End If
                    Next I

                End With

            End With

        End With


        ' The junction's design alert set IDs are copied into SaveDAIDs, using indices 1 to
        ' NumDesignAlerts. The pump alert list is then filled, and each stored alert with version
        ' 2 or higher is checked when its ID is found. Lower-version alerts stay unchecked.
        With FormJctObj
            ' DESIGN ALERTS SECTION
            NumSaveDAIDs = .NumDesignAlerts
            ReDim SaveDAIDs(NumSaveDAIDs)
            For I = 1 To .NumDesignAlerts
                SaveDAIDs(I) = .DesignAlertSetID(I)
            Next I

            DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, AlertTypeCodes.alertPump, True)

            For I = 1 To .NumDesignAlerts
                If .DesignAlertVersion(I) >= 2 Then
                    j = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, .DesignAlertSetID(I))
                    If j >= 0 Then
                        LST_DesignAlerts.SetItemChecked(j, True)
                    End If
                End If

            Next I

        End With

        ' The shared junction data is loaded, then a curve pump's graph is redrawn with LoadFlag
        ' lowered and restored afterwards.
        LoadCommonJctData(Me)
        If FormJctObj.JPump.PumpType = GlobalDeclarations.pumptypeEnum.PumpTypeCurve Then

            SaveLoadFlag = LoadFlag
            LoadFlag = False

            UpdatePumpCurveGraph(0)

            LoadFlag = SaveLoadFlag

        End If
        ' The custom junction list is reloaded only when SettingOptimizationList is False.
        If SettingOptimizationList = False Then
            LoadCustomJcts()
        End If

        ' These checks run last, after every control has its loaded value.
        CheckVariableSpeedOnTab()
        CheckTransientOnTab()
        CheckOptionalDataOnTab()
        CheckDeRatingOnTab()
        CheckDesignAlertsOnTab()
        SetFourQuadrantModelEnableState()
        UpdatePeriodicFlowGraph()

        ' LoadFlag is cleared rather than restored, which ends the load state whatever value was
        ' saved earlier.
        LoadFlag = False
    End Sub


End Class
