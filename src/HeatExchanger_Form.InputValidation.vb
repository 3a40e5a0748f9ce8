' Validates the heat exchanger form's inputs every time a watched text box, unit combo box or
' enabled state changes. The single handler runs top to bottom over the fields and hands each one,
' with an ordered list of string-returning checks, to ValidateInput along with the shared
' TTP_InputInvalid tooltip. Checks that only apply in some modes return Nothing instead of calling
' the helper, so a field's rules can follow its Enabled state or a checkbox. The IsLoadingUnits
' flag is the state that suspends the whole pass.
Imports DevExpress.XtraEditors.Repository
Imports System.Runtime.CompilerServices
Imports AFT

Partial Friend Class HeatExchanger_Form
    Inherits Form
    Implements iCommonJunctionForm, iCommonJunctionTransientform, iSpecWinCurveData, iSpecWinOptimization

#Region " Validation "

    ''' <summary>
    ''' Subscribing to EnabledChanged as well as TextChanged means that switching a field on or off
    ''' re-runs validation even when its text stays the same. That lets the Enabled-gated required
    ''' checks below refresh at once. Unit combo boxes are also hooked, so changing a unit re-checks
    ''' the paired value.
    ''' </summary>
    Private Sub ValidateControlInputs() _
    Handles TXT_JctNumber.TextChanged, TXT_Loss.TextChanged, TXT_InitialPressure.TextChanged, CMB_InitialPressureUnits.SelectedIndexChanged,
    TXT_InnerDiameter.TextChanged, TXT_InitialTemperature.TextChanged, CMB_InitialTemperatureUnits.SelectedIndexChanged,
    TXT_Elevation.TextChanged, TXT_ElevationOut.TextChanged, TXT_UserBaseArea.TextChanged, TXT_UserBaseArea.EnabledChanged,
    TXT_Length.TextChanged, TXT_NumTubes.TextChanged, TXT_NumPasses.TextChanged, TXT_Friction.TextChanged, TXT_PctBlocked.TextChanged, TXT_AddLoss.TextChanged,
    TXT_ConstantOverallU.TextChanged, TXT_ConstantOverallU.EnabledChanged, TXT_ConductionCoefficient.TextChanged, TXT_MetalThickness.TextChanged,
    TXT_RefMassFlow.TextChanged, TXT_RefConvectionCoefficient.TextChanged, TXT_RefDynamicViscosity.TextChanged,
    TXT_ReynoldsRatioExponent.TextChanged, TXT_SecondaryConvectionCoeff.TextChanged,
    TXT_DesignFactorJct.TextChanged, TXT_DesignFactorHeatTransfer.TextChanged, TXT_Thermal_HeatTransferArea.EnabledChanged, TXT_Thermal_HeatTransferArea.TextChanged, TXT_Thermal_HeatFlowIn.EnabledChanged, TXT_Thermal_HeatFlowIn.TextChanged,
    TXT_Thermal_ControlledOutletTemperature.TextChanged, CMB_ThermalUnits_ControlledOutletTemperature.SelectedIndexChanged, TXT_Thermal_SpecificHeat.TextChanged, TXT_Thermal_SpecificHeat.EnabledChanged, TXT_Thermal_FlowRate.TextChanged, TXT_Thermal_FlowRate.EnabledChanged,
    TXT_Thermal_InletTemperature.EnabledChanged, TXT_Thermal_InletTemperature.TextChanged, CMB_ThermalUnits_InletTemperature.SelectedIndexChanged
        ' Unit loading can fire many of these events in a row, and the guard skips the whole pass
        ' while IsLoadingUnits is True. Nothing is validated in that state, so whatever does the
        ' loading has to trigger validation once the flag is cleared.
        If IsLoadingUnits = True Then Exit Sub

        ' The junction number is checked by a separate helper that takes the whole form rather
        ' than a single control. It uses the same tooltip as every other field, so all input
        ' messages share one display.
        ValidateJctNum(Me, TTP_InputInvalid)

        ' Each lambda in the list returns a String, and Nothing means no complaint from that
        ' check. Loss Factor uses magnitudeGreaterThanOrEqualTo with a bound of 0, so 0 is meant
        ' to be accepted here, unlike the fields below that use magnitudeGreaterThan.
        ValidateInput(TXT_Loss, New List(Of Func(Of String)) From {
                      Function() ValidateRequiredInput(TXT_Loss),
                      Function() ValidateNumericInput(TXT_Loss),
                      Function() ValidateParameterMagnitude(TXT_Loss, "Loss Factor",
                      0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo,
                      0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, TTP_InputInvalid)

        ' Initial pressure has no ValidateRequiredInput entry, so its list has no blank-field
        ' rule. The unit combo box is passed along with the text so the pressure check can take
        ' the selected unit into account.
        ValidateInput(TXT_InitialPressure, New List(Of Func(Of String)) From {
                      Function() ValidateNumericInput(TXT_InitialPressure),
                      Function() ValidateSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial Pressure", True)}, TTP_InputInvalid)

        ' Inner diameter must be present and numeric. Its list has no magnitude check.
        ValidateInput(TXT_InnerDiameter, New List(Of Func(Of String)) From {
                      Function() ValidateRequiredInput(TXT_InnerDiameter),
                      Function() ValidateNumericInput(TXT_InnerDiameter)}, TTP_InputInvalid)

        ' As with initial pressure, there is no required check here. The temperature check
        ' receives the unit combo box, since the same number means different temperatures in
        ' different units.
        ValidateInput(TXT_InitialTemperature, New List(Of Func(Of String)) From {
                      Function() ValidateNumericInput(TXT_InitialTemperature),
                      Function() ValidateSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits)}, TTP_InputInvalid)

        ' Inlet elevation is always required and must be numeric. Its list has no magnitude
        ' limits, so negative elevations pass this list.
        ValidateInput(TXT_Elevation, New List(Of Func(Of String)) From {
                      Function() ValidateRequiredInput(TXT_Elevation),
                      Function() ValidateNumericInput(TXT_Elevation)}, TTP_InputInvalid)

        ' Outlet elevation is required only while CHK_ElevationSame is unchecked. When the box is
        ' checked, the first lambda returns Nothing, but the numeric check still runs on whatever
        ' text is in the box.
        ValidateInput(TXT_ElevationOut, New List(Of Func(Of String)) From {
                      Function() If(Not CHK_ElevationSame.Checked, ValidateRequiredInput(TXT_ElevationOut), Nothing),
                      Function() ValidateNumericInput(TXT_ElevationOut)}, TTP_InputInvalid)

        ' Friction is required and numeric. Its list has no magnitude rule.
        ValidateInput(TXT_Friction, New List(Of Func(Of String)) From {
                      Function() ValidateRequiredInput(TXT_Friction),
                      Function() ValidateNumericInput(TXT_Friction)}, TTP_InputInvalid)

        ' The required check is gated on Enabled, but the numeric and magnitude checks are not, so
        ' they are evaluated even while the field is disabled. With magnitudeGreaterThan and a
        ' bound of 0, the check is set up to reject 0 itself. For example, 0 would not satisfy the
        ' rule but 0.001 would.
        ValidateInput(TXT_ConstantOverallU, New List(Of Func(Of String)) From {
                      Function() If(TXT_ConstantOverallU.Enabled, ValidateRequiredInput(TXT_ConstantOverallU), Nothing),
                      Function() ValidateNumericInput(TXT_ConstantOverallU),
                      Function() ValidateParameterMagnitude(TXT_ConstantOverallU, "Heat Transfer Coefficient",
                      0, magnitudeValueTypeEnum.magnitudeGreaterThan,
                      0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, TTP_InputInvalid)

        ' This follows the same pattern as the overall U field: required only while enabled, with
        ' a strictly positive magnitude rule. The display name passed in is the text the magnitude
        ' helper gets for its message.
        ValidateInput(TXT_ConductionCoefficient, New List(Of Func(Of String)) From {
                      Function() If(TXT_ConductionCoefficient.Enabled, ValidateRequiredInput(TXT_ConductionCoefficient), Nothing),
                      Function() ValidateNumericInput(TXT_ConductionCoefficient),
                      Function() ValidateParameterMagnitude(TXT_ConductionCoefficient, "Conduction Coefficient",
                      0, magnitudeValueTypeEnum.magnitudeGreaterThan,
                      0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, TTP_InputInvalid)

        ' Metal thickness follows the same Enabled-gated, strictly greater than 0 pattern.
        ValidateInput(TXT_MetalThickness, New List(Of Func(Of String)) From {
                      Function() If(TXT_MetalThickness.Enabled, ValidateRequiredInput(TXT_MetalThickness), Nothing),
                      Function() ValidateNumericInput(TXT_MetalThickness),
                      Function() ValidateParameterMagnitude(TXT_MetalThickness, "Metal Thickness",
                      0, magnitudeValueTypeEnum.magnitudeGreaterThan,
                      0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, TTP_InputInvalid)

        ' The reference convection coefficient uses the same pattern: it is required only while
        ' enabled and must be greater than 0.
        ValidateInput(TXT_RefConvectionCoefficient, New List(Of Func(Of String)) From {
                      Function() If(TXT_RefConvectionCoefficient.Enabled, ValidateRequiredInput(TXT_RefConvectionCoefficient), Nothing),
                      Function() ValidateNumericInput(TXT_RefConvectionCoefficient),
                      Function() ValidateParameterMagnitude(TXT_RefConvectionCoefficient, "Reference Convection Coefficient",
                      0, magnitudeValueTypeEnum.magnitudeGreaterThan,
                      0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, TTP_InputInvalid)

        ' The reference mass flow is gated on Enabled and must be greater than 0.
        ValidateInput(TXT_RefMassFlow, New List(Of Func(Of String)) From {
                      Function() If(TXT_RefMassFlow.Enabled, ValidateRequiredInput(TXT_RefMassFlow), Nothing),
                      Function() ValidateNumericInput(TXT_RefMassFlow),
                      Function() ValidateParameterMagnitude(TXT_RefMassFlow, "Reference Mass Flow",
                      0, magnitudeValueTypeEnum.magnitudeGreaterThan,
                      0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, TTP_InputInvalid)

        ' The reference dynamic viscosity is gated on Enabled and must be greater than 0.
        ValidateInput(TXT_RefDynamicViscosity, New List(Of Func(Of String)) From {
                      Function() If(TXT_RefDynamicViscosity.Enabled, ValidateRequiredInput(TXT_RefDynamicViscosity), Nothing),
                      Function() ValidateNumericInput(TXT_RefDynamicViscosity),
                      Function() ValidateParameterMagnitude(TXT_RefDynamicViscosity, "Reference Dynamic Viscosity",
                      0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, TTP_InputInvalid)

        ' The exponent is also set up as strictly greater than 0, so a zero or negative exponent
        ' falls outside the rule passed here.
        ValidateInput(TXT_ReynoldsRatioExponent, New List(Of Func(Of String)) From {
                      Function() If(TXT_ReynoldsRatioExponent.Enabled, ValidateRequiredInput(TXT_ReynoldsRatioExponent), Nothing),
                      Function() ValidateNumericInput(TXT_ReynoldsRatioExponent),
                      Function() ValidateParameterMagnitude(TXT_ReynoldsRatioExponent, "Reynolds Ratio Exponent",
                      0, magnitudeValueTypeEnum.magnitudeGreaterThan,
                      0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, TTP_InputInvalid)

        ' The secondary convection coefficient is required only while enabled and must be greater
        ' than 0.
        ValidateInput(TXT_SecondaryConvectionCoeff, New List(Of Func(Of String)) From {
                      Function() If(TXT_SecondaryConvectionCoeff.Enabled, ValidateRequiredInput(TXT_SecondaryConvectionCoeff), Nothing),
                      Function() ValidateNumericInput(TXT_SecondaryConvectionCoeff),
                      Function() ValidateParameterMagnitude(TXT_SecondaryConvectionCoeff, "Secondary Convection Coefficient",
                      0, magnitudeValueTypeEnum.magnitudeGreaterThan,
                      0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, TTP_InputInvalid)

        ' The thermal inlet temperature is required only while enabled and is checked against its
        ' own unit combo box, not the initial temperature units.
        ValidateInput(TXT_Thermal_InletTemperature, New List(Of Func(Of String)) From {
                      Function() If(TXT_Thermal_InletTemperature.Enabled, ValidateRequiredInput(TXT_Thermal_InletTemperature), Nothing),
                      Function() ValidateNumericInput(TXT_Thermal_InletTemperature),
                      Function() ValidateSpecWinTemperature(TXT_Thermal_InletTemperature, CMB_ThermalUnits_InletTemperature)}, TTP_InputInvalid)

        ' Specific heat is required only while enabled and must be greater than 0.
        ValidateInput(TXT_Thermal_SpecificHeat, New List(Of Func(Of String)) From {
                      Function() If(TXT_Thermal_SpecificHeat.Enabled, ValidateRequiredInput(TXT_Thermal_SpecificHeat), Nothing),
                      Function() ValidateNumericInput(TXT_Thermal_SpecificHeat),
                      Function() ValidateParameterMagnitude(TXT_Thermal_SpecificHeat, "Specific Heat",
                      0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, TTP_InputInvalid)

        ' The heat transfer area is labelled "Surface Area" in its magnitude check. It is required
        ' only while enabled and must be greater than 0.
        ValidateInput(TXT_Thermal_HeatTransferArea, New List(Of Func(Of String)) From {
              Function() If(TXT_Thermal_HeatTransferArea.Enabled, ValidateRequiredInput(TXT_Thermal_HeatTransferArea), Nothing),
              Function() ValidateNumericInput(TXT_Thermal_HeatTransferArea),
              Function() ValidateParameterMagnitude(TXT_Thermal_HeatTransferArea, "Surface Area",
              0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, TTP_InputInvalid)

        ' The thermal flow rate is required only while enabled and must be greater than 0.
        ValidateInput(TXT_Thermal_FlowRate, New List(Of Func(Of String)) From {
                      Function() If(TXT_Thermal_FlowRate.Enabled, ValidateRequiredInput(TXT_Thermal_FlowRate), Nothing),
                      Function() ValidateNumericInput(TXT_Thermal_FlowRate),
                      Function() ValidateParameterMagnitude(TXT_Thermal_FlowRate, "Flow Rate",
                      0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, TTP_InputInvalid)

        ' The controlled outlet temperature pairs with
        ' CMB_ThermalUnits_ControlledOutletTemperature. The combo box's SelectedIndexChanged is in
        ' the Handles list, so a unit change re-validates it.
        ValidateInput(TXT_Thermal_ControlledOutletTemperature, New List(Of Func(Of String)) From {
                      Function() If(TXT_Thermal_ControlledOutletTemperature.Enabled, ValidateRequiredInput(TXT_Thermal_ControlledOutletTemperature), Nothing),
                      Function() ValidateNumericInput(TXT_Thermal_ControlledOutletTemperature),
                      Function() ValidateSpecWinTemperature(TXT_Thermal_ControlledOutletTemperature, CMB_ThermalUnits_ControlledOutletTemperature)}, TTP_InputInvalid)

        ' The design factor has no required check, but if a value is numeric it is set up to be
        ' strictly greater than 0.
        ValidateInput(TXT_DesignFactorJct, New List(Of Func(Of String)) From {
                      Function() ValidateNumericInput(TXT_DesignFactorJct),
                      Function() ValidateParameterMagnitude(TXT_DesignFactorJct, "Design Factor",
                      0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, TTP_InputInvalid)

        ' This design factor uses the same "Design Factor" display name and rules as the junction
        ' one above it.
        ValidateInput(TXT_DesignFactorHeatTransfer, New List(Of Func(Of String)) From {
                      Function() ValidateNumericInput(TXT_DesignFactorHeatTransfer),
                      Function() ValidateParameterMagnitude(TXT_DesignFactorHeatTransfer, "Design Factor",
                      0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, TTP_InputInvalid)

        ' The base area is required only while enabled, and its EnabledChanged event is hooked so
        ' the required state refreshes when the field is toggled.
        ValidateInput(TXT_UserBaseArea, New List(Of Func(Of String)) From {
                      Function() If(TXT_UserBaseArea.Enabled, ValidateRequiredInput(TXT_UserBaseArea), Nothing),
                      Function() ValidateNumericInput(TXT_UserBaseArea),
                      Function() ValidateParameterMagnitude(TXT_UserBaseArea, "Base Area/Diameter",
                      0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, TTP_InputInvalid)

        ' The additional loss field only has to be numeric. It has no required check and no
        ' magnitude check.
        ValidateInput(TXT_AddLoss, New List(Of Func(Of String)) From {
                      Function() ValidateNumericInput(TXT_AddLoss)}, TTP_InputInvalid)

        ' The heat flow field is required only while enabled, with no magnitude check, so negative
        ' values pass this list.
        ValidateInput(TXT_Thermal_HeatFlowIn, New List(Of Func(Of String)) From {
                      Function() If(TXT_Thermal_HeatFlowIn.Enabled, ValidateRequiredInput(TXT_Thermal_HeatFlowIn), Nothing),
                      Function() ValidateNumericInput(TXT_Thermal_HeatFlowIn)}, TTP_InputInvalid)

    End Sub
#End Region


End Class
