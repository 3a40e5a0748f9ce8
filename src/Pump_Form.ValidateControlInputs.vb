' Rechecks the form's input boxes whenever one of many watched inputs changes, and reports
' failures through the shared TTP_InputInvalid tooltip. Each field goes through ValidateInput with
' an ordered list of deferred checks. Each check is a lambda that returns a message string or
' Nothing: usually a required-value check, then a numeric check, then a range check through
' ValidateParameterMagnitude. Whether a field is required often depends on its Enabled or ReadOnly
' state or on option buttons, read when the lambda runs rather than when the list is built. The
' control and thermal option indexes are read once through GetOption, with -1 as the default, and
' captured by the lambdas below.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraVerticalGrid
Imports System.Web
Imports C1.C1Report
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraBars
Imports CodeBase.CommonControls
Imports CodeBase.Junction_Mod
Imports CodeBase.GlobalDeclarations
Imports System.Runtime.CompilerServices
#Region "Pump_Form"
Partial Friend Class Pump_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm, Junction_Mod.iCommonJunctionTransientform, Junction_Mod.iSpecWinCurveData
#Region "Event Procedures"
    ''' <summary>
    ''' Whichever listed event fires, every field on the form is revalidated, not only the sender.
    ''' Boxes missing from the Handles list, such as Impeller Ratio, Bore or the valve angles, are
    ''' still rechecked on each pass. EnabledChanged is handled for boxes whose required check
    ''' depends on Enabled, so enabling or disabling one reruns its checks. Each range check passes
    ''' two bounds, each given as a value followed by its comparison kind. For example, Nominal
    ''' Efficiency passes 0 with magnitudeGreaterThan and 100 with magnitudeGreaterThanOrEqualTo.
    ''' Fields limited only from below pass 0 with magnitudeNoMinimum as the second pair.
    ''' </summary>
    Private Sub ValidateControlInputs() Handles TXT_EffDerating.TextChanged, TXT_DeratePercentFines.TextChanged, _
     TXT_Elevation.TextChanged, TXT_ElevationOut.TextChanged, TXT_RatedSpeed.TextChanged, TXT_Inertia.TextChanged, _
     TXT_DesignFactorJct.TextChanged, TXT_EventValue_FirstEvent.TextChanged, TXT_EventValue_SecondEvent.TextChanged, _
     CMB_InitialTemperatureUnits.SelectedIndexChanged, CMB_InitialPressureUnits.SelectedIndexChanged, _
     TXT_InitialPressure.TextChanged, TXT_InitialTemperature.TextChanged, _
     TXT_MaxEffFlowRate.EnabledChanged, TXT_MaxEffFlowRate.TextChanged, TXT_NPSHRefElevation.EnabledChanged, _
     TXT_NPSHRefElevation.TextChanged, CHK_ViscosityCorrection.CheckedChanged, _
     TXT_RatedPumpSpeedRPM.TextChanged, TXT_SubmergedPressure.EnabledChanged, TXT_SubmergedPressure.TextChanged, TXT_JctNumber.TextChanged

        ' While IsLoadingUnits is True the handler returns before any check, the tag check
        ' included. Text and unit changes made while that flag is set therefore trigger no
        ' validation. Marks already shown stay as they were. For the tooltips to match the final
        ' values, this method has to run again after the flag is cleared.
        If IsLoadingUnits Then Exit Sub

        'Check tag
        ValidateJctNum(Me, TTP_InputInvalid)

        'Elevation
        ValidateInput(TXT_Elevation, New List(Of Func(Of String)) From {
            Function() ValidateRequiredInput(TXT_Elevation),
            Function() ValidateNumericInput(TXT_Elevation)
        }, TTP_InputInvalid)

        'Elevation Out
        ValidateInput(TXT_ElevationOut, New List(Of Func(Of String)) From {
            Function() If(Not CHK_ElevationSame.Checked, ValidateRequiredInput(TXT_ElevationOut), Nothing),
            Function() ValidateNumericInput(TXT_ElevationOut)
        }, TTP_InputInvalid)

        'Fixed Condition
        'Nominal Flow
        ValidateInput(TXT_FixedCond_NomFlow, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_FixedCond_NomFlow)
        }, TTP_InputInvalid)

        'Initial Pressure
        ValidateInput(TXT_InitialPressure, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_InitialPressure),
            Function() ValidateSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial Pressure", True)
        }, TTP_InputInvalid)

        'Initial Temperature
        ValidateInput(TXT_InitialTemperature, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_InitialTemperature),
            Function() ValidateSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits)
        }, TTP_InputInvalid)

        'Nominal Efficiency
        ValidateInput(TXT_NominalEfficiency, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_NominalEfficiency),
            Function() ValidateParameterMagnitude(TXT_NominalEfficiency, "Nominal Efficiency", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 100, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
                               }, TTP_InputInvalid)

        'Max Eff Flow Rate
        ValidateInput(TXT_MaxEffFlowRate, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_MaxEffFlowRate),
            Function() ValidateParameterMagnitude(TXT_MaxEffFlowRate, "Best Efficiency Flow Rate", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
                               }, TTP_InputInvalid)

        'NPSH Reference Elevation
        ValidateInput(TXT_NPSHRefElevation, New List(Of Func(Of String)) From {
            Function() If(TXT_NPSHRefElevation.Enabled, ValidateRequiredInput(TXT_NPSHRefElevation), Nothing),
            Function() ValidateNumericInput(TXT_NPSHRefElevation)
        }, TTP_InputInvalid)

        'Nominal NPSH
        ValidateInput(TXT_NominalNPSH, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_NominalNPSH)
        }, TTP_InputInvalid)

        'Impeller Ratio
        ValidateInput(TXT_ImpellerRatio, New List(Of Func(Of String)) From {
            Function() If(TXT_ImpellerRatio.Enabled, ValidateRequiredInput(TXT_ImpellerRatio), Nothing),
            Function() ValidateNumericInput(TXT_ImpellerRatio)
        }, TTP_InputInvalid)

        'Impeller Trim
        ValidateInput(TXT_ImpellerTrim, New List(Of Func(Of String)) From {
            Function() If(TXT_ImpellerTrim.Enabled, ValidateRequiredInput(TXT_ImpellerTrim), Nothing),
            Function() ValidateNumericInput(TXT_ImpellerTrim)
        }, TTP_InputInvalid)
        'Submerged Pressure
        TXT_SubmergedPressure.Controls.Clear()
        ' The box's child controls are cleared on the line above, so it enters this validation
        ' pass with none left from an earlier pass. A value is required only while the box is
        ' Enabled. When it is disabled, the first lambda returns Nothing instead of calling
        ' ValidateRequiredInput, but the numeric check still runs on whatever text the box holds.
        ' Because Enabled decides the required rule, EnabledChanged for this box is among the
        ' handled events.
        ValidateInput(TXT_SubmergedPressure, New List(Of Func(Of String)) From {
            Function() If(TXT_SubmergedPressure.Enabled, ValidateRequiredInput(TXT_SubmergedPressure), Nothing),
            Function() ValidateNumericInput(TXT_SubmergedPressure)
        }, TTP_InputInvalid)
        'Submerged Depth
        ValidateInput(TXT_SubmergedDepth, New List(Of Func(Of String)) From {
            Function() If(TXT_SubmergedDepth.Enabled, ValidateRequiredInput(TXT_SubmergedDepth), Nothing),
            Function() ValidateNumericInput(TXT_SubmergedDepth)
        }, TTP_InputInvalid)
        'Close Velocity
        ValidateInput(TXT_CloseVelocity, New List(Of Func(Of String)) From {
            Function() If(TXT_CloseVelocity.Enabled, ValidateRequiredInput(TXT_CloseVelocity), Nothing),
            Function() ValidateNumericInput(TXT_CloseVelocity)
        }, TTP_InputInvalid)
        'Delta Pressure
        ValidateInput(TXT_DeltaPressure, New List(Of Func(Of String)) From {
            Function() If(TXT_DeltaPressure.Enabled, ValidateRequiredInput(TXT_DeltaPressure), Nothing),
            Function() ValidateNumericInput(TXT_DeltaPressure)
        }, TTP_InputInvalid)

        'Rated Speed
        ValidateInput(TXT_RatedPumpSpeedRPM, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_RatedPumpSpeedRPM),
            Function() ValidateParameterMagnitude(TXT_RatedPumpSpeedRPM, "Rated Pump Speed", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
                               }, TTP_InputInvalid)

        'Operating Speed
        ValidateInput(TXT_FixedCond_PeriodicRPM, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_FixedCond_PeriodicRPM),
            Function() ValidateParameterMagnitude(TXT_FixedCond_PeriodicRPM, "Operating Speed", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
                               }, TTP_InputInvalid)

        ' The label and the lower limit both depend on which option buttons are checked. The label
        ' is "Compression Ratio" when OPT_Type_FixedCompressionRatio is checked, otherwise
        ' "Pressure Ratio" when OPT_ReciprocatingCompressor is checked, otherwise "Compressor
        ' Flow/Pressure". For the lower limit, OPT_Type_CompressorMap is tested first and gives 0;
        ' then a fixed compression ratio gives 1, and anything else gives 0. Example: fixed ratio
        ' checked and map unchecked gives the label "Compression Ratio" with a limit of 1 and
        ' magnitudeGreaterThanOrEqualTo. With the map also checked, the label stays "Compression
        ' Ratio" but the limit drops to 0.
        ValidateInput(TXT_AssignedFlowPressure, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_AssignedFlowPressure),
            Function() ValidateParameterMagnitude(TXT_AssignedFlowPressure,
                                                  If(OPT_Type_FixedCompressionRatio.Checked, "Compression Ratio", If(OPT_ReciprocatingCompressor.Checked, "Pressure Ratio", "Compressor Flow/Pressure")),
                                                  If(OPT_Type_CompressorMap.Checked, 0, If(OPT_Type_FixedCompressionRatio.Checked, 1, 0)),
                                                  magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
                               }, TTP_InputInvalid)

        ' This runs a numeric-only check on the Nominal Efficiency box, which the earlier block
        ' already checked for a numeric value and the 0 to 100 range. How the results of the two
        ' calls combine for the same box and tooltip is decided inside ValidateInput. Any change
        ' to the rules for this field has to take both calls into account.
        ValidateInput(TXT_NominalEfficiency, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_NominalEfficiency)
                               }, TTP_InputInvalid)

        'Polytropic Constant
        ValidateInput(TXT_PolytropicConstant, New List(Of Func(Of String)) From {
            Function() If(TXT_PolytropicConstant.Enabled, ValidateRequiredInput(TXT_PolytropicConstant), Nothing),
            Function() ValidateNumericInput(TXT_PolytropicConstant),
            Function() ValidateParameterMagnitude(TXT_PolytropicConstant, "Polytropic Constant", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
        }, TTP_InputInvalid)

        'Controls 
        Dim structureControlOption = GetOption(FRM_Control, -1)
        'Variable Speed Flow Setpoint
        ValidateInput(TXT_ControlSetpoint, New List(Of Func(Of String)) From {
        Function() If(OPT_Speed_Variable.Checked, ValidateRequiredInput(TXT_ControlSetpoint), Nothing),
        Function() ValidateNumericInput(TXT_ControlSetpoint),
        Function() If(OPT_Speed_Fixed.Checked OrElse (structureControlOption >= 0 AndAlso structureControlOption < 7) OrElse structureControlOption >= 8,
            Nothing, If(
                structureControlOption = 0 OrElse structureControlOption = 5 OrElse structureControlOption = 6 OrElse
                structureControlOption = 9 OrElse structureControlOption = 10 OrElse structureControlOption = 11,
                ValidateParameterMagnitude(TXT_ControlSetpoint, "Pressure Rise Setpoint", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, Nothing, magnitudeValueTypeEnum.magnitudeNoMinimum),
                ValidateParameterMagnitude(TXT_ControlSetpoint, "Flow Setpoint", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)))
        }, TTP_InputInvalid)

        'Variable Speed Setup
        'Speed
        ValidateInput(TXT_Speed, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_Speed),
            Function() ValidateParameterMagnitude(TXT_Speed, "Speed", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
                               }, TTP_InputInvalid)

        'Minimum Speed
        ValidateInput(TXT_MinSpeed, New List(Of Func(Of String)) From {
          Function() ValidateNumericInput(TXT_MinSpeed)
                                 }, TTP_InputInvalid)

        'Design Tab
        'Design Factor
        ValidateInput(TXT_DesignFactorJct, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_DesignFactorJct),
            Function() ValidateParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
                               }, TTP_InputInvalid)

        'Thermal Dispatch Options
        Dim thermalControlOption = GetOption(FRM_Thermal, -1)
        'Thermal Percentage
        ValidateInput(TXT_ThermalPercentage, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_ThermalPercentage),
            Function() If((1 <= thermalControlOption AndAlso thermalControlOption <= 7) OrElse 9 <= thermalControlOption AndAlso
                 thermalControlOption <= 11, ValidateParameterMagnitude(TXT_ThermalPercentage, "Pump Speed Setpoint", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, Nothing, magnitudeValueTypeEnum.magnitudeNoMinimum), Nothing)
                               }, TTP_InputInvalid)

        'Slurry Derate Percent Fines
        ValidateInput(TXT_DeratePercentFines, New List(Of Func(Of String)) From {
             Function() ValidateNumericInput(TXT_DeratePercentFines),
             Function() ValidateParameterMagnitude(TXT_DeratePercentFines, "Slurry Percent Fines", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 100, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
                               }, TTP_InputInvalid)

        'User Head Derate
        ValidateInput(TXT_UserHeadDerating, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_UserHeadDerating),
            Function() ValidateParameterMagnitude(TXT_UserHeadDerating, "User Head Derating", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
                               }, TTP_InputInvalid)

        'User Flow Derate
        ValidateInput(TXT_UserFlowDerating, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_UserFlowDerating),
            Function() ValidateParameterMagnitude(TXT_UserFlowDerating, "User Flow Derating", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
                               }, TTP_InputInvalid)

        'User Efficiency Derate
        ValidateInput(TXT_UserEffDerating, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_UserEffDerating),
            Function() ValidateParameterMagnitude(TXT_UserEffDerating, "User Efficiency Derating", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
                               }, TTP_InputInvalid)

        'Derate Factor
        ValidateInput(TXT_EffDerating, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_EffDerating),
            Function() ValidateParameterMagnitude(TXT_EffDerating, "User-Specified Efficiency Derating Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
                               }, TTP_InputInvalid)

        'Max Eff Flow Rate
        ValidateInput(TXT_MaxEffFlowRate, New List(Of Func(Of String)) From {
            Function() If(OPT_BEPFlow_UserSpecified.Checked, ValidateRequiredInput(TXT_MaxEffFlowRate), Nothing),
            Function() ValidateNumericInput(TXT_MaxEffFlowRate)
                               }, TTP_InputInvalid)

        'Inertance
        ValidateInput(TXT_AccHead_SpeedRPM, New List(Of Func(Of String)) From {
            Function() If(TXT_AccHead_SpeedRPM.Enabled AndAlso Not TXT_AccHead_SpeedRPM.ReadOnly, ValidateRequiredInput(TXT_AccHead_SpeedRPM), Nothing),
            Function() ValidateNumericInput(TXT_AccHead_SpeedRPM)
                                  }, TTP_InputInvalid)
        ' A value is required only when the box is both Enabled and not ReadOnly. For example,
        ' with Enabled True and ReadOnly True, the first lambda returns Nothing, so an empty
        ' read-only box is not held to the required rule. The numeric check runs in every state.
        ' The speed box above and the K box below follow the same pattern, so all three inertance
        ' inputs become required or optional together only if their Enabled and ReadOnly states
        ' change together.
        ValidateInput(TXT_AccHead_C, New List(Of Func(Of String)) From {
            Function() If(TXT_AccHead_C.Enabled AndAlso Not TXT_AccHead_C.ReadOnly, ValidateRequiredInput(TXT_AccHead_C), Nothing),
            Function() ValidateNumericInput(TXT_AccHead_C)
                                  }, TTP_InputInvalid)
        ' This follows the same rule as the C box: required only when Enabled is True and ReadOnly
        ' is False, with the numeric check always applied. No range check is attached here, so
        ' negative or zero numbers pass as long as they are numeric. Only EnabledChanged handlers
        ' on other boxes are wired, so toggling this box's Enabled or ReadOnly state does not by
        ' itself rerun the method. Its required rule is re-evaluated only when one of the listed
        ' events fires.
        ValidateInput(TXT_AccHead_K, New List(Of Func(Of String)) From {
            Function() If(TXT_AccHead_K.Enabled AndAlso Not TXT_AccHead_K.ReadOnly, ValidateRequiredInput(TXT_AccHead_K), Nothing),
            Function() ValidateNumericInput(TXT_AccHead_K)
                                  }, TTP_InputInvalid)

        'Initial Operating Conditions
        ValidateInput(TXT_Inert_PumpSpeed, New List(Of Func(Of String)) From {
            Function() ValidateRequiredInput(TXT_Inert_PumpSpeed),
            Function() ValidateNumericInput(TXT_Inert_PumpSpeed),
            Function() ValidateParameterMagnitude(TXT_Inert_PumpSpeed, "Rated Pump Speed", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
                                 }, TTP_InputInvalid)

        'First Event Value
        ValidateInput(TXT_EventValue_FirstEvent, New List(Of Func(Of String)) From {
            Function() ValidateRequiredInput(TXT_EventValue_FirstEvent),
            Function() ValidateNumericInput(TXT_EventValue_FirstEvent)
                               }, TTP_InputInvalid)

        'Second Event Value
        ValidateInput(TXT_EventValue_SecondEvent, New List(Of Func(Of String)) From {
            Function() ValidateRequiredInput(TXT_EventValue_SecondEvent),
            Function() ValidateNumericInput(TXT_EventValue_SecondEvent)
                               }, TTP_InputInvalid)


        'Rotating Inertia
        ValidateInput(TXT_InertRot, New List(Of Func(Of String)) From {
            Function() ValidateRequiredInput(TXT_InertRot),
            Function() ValidateNumericInput(TXT_InertRot),
            Function() ValidateParameterMagnitude(TXT_InertRot, "Rotating Inertia", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
                               }, TTP_InputInvalid)
        'Synchronous Motor Speed
        ValidateInput(TXT_Trans_StartupSpeedSyncRPM, New List(Of Func(Of String)) From {
          Function() If(TXT_Trans_StartupSpeedSyncRPM.Enabled, ValidateRequiredInput(TXT_Trans_StartupSpeedSyncRPM), Nothing),
          Function() ValidateNumericInput(TXT_Trans_StartupSpeedSyncRPM),
          Function() ValidateParameterMagnitude(TXT_Trans_StartupSpeedSyncRPM, "Synchronous Motor Speed", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
                               }, TTP_InputInvalid)

        'Reciprocating Compressor
        'Bore
        ValidateInput(TXT_Bore, New List(Of Func(Of String)) From {
          Function() ValidateRequiredInput(TXT_Bore),
          Function() ValidateNumericInput(TXT_Bore),
          Function() ValidateParameterMagnitude(TXT_Bore, "Bore", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
                               }, TTP_InputInvalid)

        'Stroke
        ValidateInput(TXT_Stroke, New List(Of Func(Of String)) From {
          Function() ValidateRequiredInput(TXT_Stroke),
          Function() ValidateNumericInput(TXT_Stroke),
          Function() ValidateParameterMagnitude(TXT_Stroke, "Stroke", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum),
          Function() ValidateStrokeDistance()
                               }, TTP_InputInvalid)

        'Rod Length
        ValidateInput(TXT_RodLength, New List(Of Func(Of String)) From {
          Function() ValidateRequiredInput(TXT_RodLength),
          Function() ValidateNumericInput(TXT_RodLength),
          Function() ValidateParameterMagnitude(TXT_RodLength, "Rod Length", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
                               }, TTP_InputInvalid)

        'Speed
        ValidateInput(TXT_FixedCond_PeriodicRPM, New List(Of Func(Of String)) From {
          Function() ValidateRequiredInput(TXT_FixedCond_PeriodicRPM),
          Function() ValidateNumericInput(TXT_FixedCond_PeriodicRPM),
          Function() ValidateParameterMagnitude(TXT_FixedCond_PeriodicRPM, "Speed", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
                               }, TTP_InputInvalid)

        'Rated Turbine Speed
        ValidateInput(TXT_PAT_RatedTurbineSpeed, New List(Of Func(Of String)) From {
           Function() ValidateRequiredInput(TXT_PAT_RatedTurbineSpeed),
           Function() ValidateNumericInput(TXT_PAT_RatedTurbineSpeed)
                                 }, TTP_InputInvalid)

        'Inertia
        ValidateInput(TXT_Inertia, New List(Of Func(Of String)) From {
           Function() ValidateNumericInput(TXT_Inertia)
                                 }, TTP_InputInvalid)
        'Cylinder Clearance
        ValidateInput(TXT_CylinderClearance, New List(Of Func(Of String)) From {
           Function() ValidateNumericInput(TXT_CylinderClearance),
           Function() ValidateParameterMagnitude(TXT_CylinderClearance, "Cylinder Clearance", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
                                 }, TTP_InputInvalid)

        ' Rod Diameter
        ValidateInput(TXT_RecipRodDiameter, New List(Of Func(Of String)) From {
        Function() ValidateNumericInput(TXT_RecipRodDiameter),
        Function() ValidateParameterMagnitude(TXT_RecipRodDiameter, "Rod Diameter", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
}, TTP_InputInvalid)

        ' Crank End Clearance
        ValidateInput(TXT_CrankEndClearance, New List(Of Func(Of String)) From {
        Function() ValidateNumericInput(TXT_CrankEndClearance),
        Function() ValidateParameterMagnitude(TXT_CrankEndClearance, "Crank End Clearance", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
}, TTP_InputInvalid)

        ' Pressure Ratio
        ValidateInput(TXT_RecipPressureRatio, New List(Of Func(Of String)) From {
        Function() ValidateNumericInput(TXT_RecipPressureRatio),
        Function() ValidateParameterMagnitude(TXT_RecipPressureRatio, "Pressure Ratio", 1, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
}, TTP_InputInvalid)

        ' Crank Angle
        ValidateInput(TXT_RecipInitialCrankAngle, New List(Of Func(Of String)) From {
        Function() ValidateRequiredInput(TXT_RecipInitialCrankAngle),
        Function() ValidateNumericInput(TXT_RecipInitialCrankAngle),
        Function() ValidateParameterMagnitude(TXT_RecipInitialCrankAngle, "Crank Angle Offset", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 360, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
}, TTP_InputInvalid)

        ' Suction Valve Opening Angle
        ValidateInput(TXT_SuctionValveOpeningAngle, New List(Of Func(Of String)) From {
        Function() ValidateRequiredInput(TXT_SuctionValveOpeningAngle),
        Function() ValidateNumericInput(TXT_SuctionValveOpeningAngle),
        Function() ValidateParameterMagnitude(TXT_SuctionValveOpeningAngle, "Suction Valve Opening Angle", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 360, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
}, TTP_InputInvalid)

        ' Suction Valve Closing Angle
        ValidateInput(TXT_SuctionValveClosingAngle, New List(Of Func(Of String)) From {
        Function() ValidateRequiredInput(TXT_SuctionValveClosingAngle),
        Function() ValidateNumericInput(TXT_SuctionValveClosingAngle),
        Function() ValidateParameterMagnitude(TXT_SuctionValveClosingAngle, "Suction Valve Closing Angle", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 360, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
}, TTP_InputInvalid)

        ' Discharge Valve Closing Angle
        ValidateInput(TXT_DischargeValveClosingAngle, New List(Of Func(Of String)) From {
        Function() ValidateRequiredInput(TXT_DischargeValveClosingAngle),
        Function() ValidateNumericInput(TXT_DischargeValveClosingAngle),
        Function() ValidateParameterMagnitude(TXT_DischargeValveClosingAngle, "Discharge Valve Closing Angle", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 360, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
}, TTP_InputInvalid)

        ' Discharge Valve Opening Angle
        ValidateInput(TXT_DischargeValveOpeningAngle, New List(Of Func(Of String)) From {
        Function() ValidateRequiredInput(TXT_DischargeValveOpeningAngle),
        Function() ValidateNumericInput(TXT_DischargeValveOpeningAngle),
        Function() ValidateParameterMagnitude(TXT_DischargeValveOpeningAngle, "Discharge Valve Opening Angle", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 360, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
}, TTP_InputInvalid)

        ' Pressure Rise (Estimate Valve Timing)
        ValidateInput(TXT_PressureRise_EstTiming, New List(Of Func(Of String)) From {
        Function() If(OPT_EstimateValveTiming.Checked, ValidateRequiredInput(TXT_PressureRise_EstTiming), Nothing),
        Function() ValidateNumericInput(TXT_PressureRise_EstTiming),
        Function() ValidateParameterMagnitude(TXT_PressureRise_EstTiming, "Pressure Rise", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
}, TTP_InputInvalid)

        ' Clearance (Estimate Valve Timing)
        ValidateInput(TXT_Clearance_EstTiming, New List(Of Func(Of String)) From {
        Function() If(OPT_EstimateValveTiming.Checked, ValidateRequiredInput(TXT_Clearance_EstTiming), Nothing),
        Function() ValidateNumericInput(TXT_Clearance_EstTiming),
        Function() ValidateParameterMagnitude(TXT_Clearance_EstTiming, "Clearance", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
}, TTP_InputInvalid)

    End Sub

#End Region

End Class
#End Region
