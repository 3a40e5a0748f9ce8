Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports CodeBase.GlobalDeclarations

Partial Friend Class HeatExchanger

#Region "Variables"
    Public HexType As Integer
    Public LossType As Integer
    Public PressureType As Integer
    Public PressureUnits As String
    Public FlowType As Integer
    Public FlowUnits As String
    Public MaxGraphX As Single
    Public CurveFitType As Integer
    Public NumCurveFitConsts As Integer
    Private mvarCurveFitConstant() As Single
    ''' <summary>
    ''' Holds the heat rate for HexType 0 and the control temperature for HexType 7 or 8.
    ''' </summary>
    Public HeatRate As Single


    Public HeatRateUnits As String
    Public MetalConductivity As Single
    Public MetalConductivityUnits As String
    Public MetalThickness As Single
    Public MetalThicknessUnits As String
    Public ConvectionCoeff_Ref As Single
    Public ConvectionCoeffUnits_Ref As String
    Public MassFlow_Ref As Single
    Public MassFlowUnits_Ref As String
    Public DynamicViscosity_Ref As Single
    Public DynamicViscosityUnits_Ref As String
    Public ReynoldsRatioExponent As Single 'units are dimensionless
    Public SecondFlowRate As Single
    Public SecondFlowRateUnits As String
    Public SecondSpecificHeat As Single
    Public SecondSpecificHeatUnits As String
    Public SecondInletTemp As Single
    Public SecondInletTempUnits As String
    Public SecondArea As Single
    Public SecondAreaUnits As String
    ''' <summary>
    ''' Overall U used when OverallUCalculationMode is Constant, and copied to the linked exchanger
    ''' in that mode.
    ''' </summary>
    Public SecondConvCoefficient As Single
    Public SecondConvCoefficientUnits As String
    ''' <summary>
    ''' Secondary convective coefficient, edited only in Estimated mode.
    ''' </summary>
    Public SecondConvectionCoefficient As Single
    Public SecondConvectionCoefficientUnits As String
    Public OverallUCalculationMode As OverallUMode
    'heat rate file info
    Public HeatRateRawDataFileName As String 'data file name
    Public HeatRateCurveUnits As String 'data file units
    Public HeatRateFlowType As Integer 'flow type
    Public HeatRateFlowUnits As String
    Public HeatRateMaxGraphX As Single ','max flow rate
    Public HeatRateCurveFitType As Integer ','curve fit type
    Public NumHeatRateCurveFitConsts As Integer ','curve fit parameters
    Private mvarHeatRateCurveFitConstant() As Single
    Public DesignFactorHeatTransfer As Single
    ''' <summary>
    ''' Writing this field directly skips the LossValueUser setter, so the solver loss value does
    ''' not follow it.
    ''' </summary>
    Public mvarUserLossValue As Single
    Private mvarBaseAreaType As Integer
    Private mvarBaseAreaValue As Single
    Private mvarBaseAreaUnits As String
    ''' <summary>
    ''' Tag number of the thermally paired exchanger, not an array index. Values above zero mean
    ''' linked, and BreakThermalLink writes -1 into the partner's copy of this field.
    ''' </summary>
    Public LinkThermalToHexNumber As Integer
    Private mvarLossMultipliers As RawDataSet
    Private mvarOptimizeFlag As Integer
    'cost db stuff
    Public JctCostDBDesc As String
    'end cost db stuff
    Public RefDensityType As refdensityEnum
    Public RefDensityUserValue As Single
    Public RefDensityUserUnits As String
    Public TubeInfoVersion As Integer
    Public TubeMaterial As String
    Public TubeSize As String
    Public TubeType As String
    Public TubeID As Single
    Public TubeIDUnits As String
    Public RoughnessDB As String
    Public RoughnessType As Integer
    Public Roughness As Single
    Public RoughnessUnits As String
    Public ScaleFactor As Single
    Public TotalNumTubes As Integer
    Public NumPasses As Integer
    Public PctBlockedTubes As Single
    Public TubeLengthPerPass As Single
    Public TubeLengthUnits As String
    Public AdditionalLossFactor As Single
    'number thermal sections
    Public NumThermalHexSections As Integer
    Private mvarNumMDParameters As Integer
    Private mvarMDParameters() As Integer
    Private mvarMDStore As DynamicArray
    Public HexHeatRate As Single
    Public HexCSecond As Single
    Public HexInletTemp As Single
    Public HexU As Single
    Public HexArea As Single
    ' This routine returned a parameter representing the base area in square
    ' feet. Since it may be in any units, the calling subroutine needs a
    ' consistent value or it will not know how to interpret the number.
    Private mvarBaseAreaSqFt As Single
    Private mvarSolverLossValue As Single
    Public DischargeTemperatureR As Single
    Public TemperatureRiseR As Single
    Public EnthalpyRise As Single
    Private mvarHeatRateCurveFitConstantSolver() As Single
    ''' <summary>
    ''' Index into JctObj found from LinkThermalToHexNumber. BreakThermalLink sets it whenever the
    ''' tag is positive, whether or not the link is then broken.
    ''' </summary>
    Public LinkThermalToHexIndex As Integer
    Public PrimaryLink As Boolean
    Public ReynoldsNumber_Ref As Single
    Public JctHasPipeValues As Boolean
    Public JctHasRestrictedArea As Boolean
    'cost db stuff
    Public JctHasCostData As Boolean
    'end of cost db
    Public JctHasConstraints As Boolean
    Public JctTypeName As String
    Public JctTypeVerNum As Integer
    Public JctSupportsSpecialCondition As Boolean
    Public JctSupportsTransientDataInOutfile As Boolean
    Public JctSupportsTransientData As Boolean
    Public JctHasEvents As Boolean
    Public JctDirectionalType As Boolean
    Public NumTransientDataTypes As Integer
    Public NumTransientOutput As Integer
    Private mvarTransientSpecialCondition As Integer
    Public JctSupportsReferencePressure As Boolean
    'link to parent junction (head node of parent junction)
    Public ParentJctIndex As Integer
    'num pipes and popup lines in the junction
    Public NumJctTypePipes As Integer
    Private mvarMaxNumPipes As Integer
    Public NumJctTypePopUpLines As Integer
    'use to store these values to restore initial settings during Change command
    Private mvarStoredLossValueUser As Single
    Private mvarStoredHeatRate As Single
    Private mvarStoredSecondArea As Single
    Private mvarStoredSecondConvCoefficient As Single
    Private mvarStoredSecondFlowRate As Single
    Private mvarStoredSecondInletTemp As Single
    'SUM OF PRODUCT'S OUTPUT VARIABLES
    Public OutputVolFlowAcc As Single
    'lbs/day
    Public OutputMassFlowAcc As Single
    Public OutputEnergyAcc As Single
    '  used for junction information displays
    Public HeatRateSolver As Single
    '  used for junction information displays
    Public HeatRateSteady As Single
    '  Converted value of discharge temperature
    '  used for junction information displays
    Public DischargeTemperatureSolver As Single
    ' Steady state computes converted value of discharge temperature
    '  used for junction information displays
    Public DischargeTemperatureSteady As Single
    ' Transient state computes converted value of temperature rise
    '  used for junction information displays
    Public TemperatureRiseSolver As Single
    ' Steady state computes converted value of temperature rise
    '  used for junction information displays
    Public TemperatureRiseSteady As Single
    ' these are the steady state values to be reported
    ' if they were not changed by transients or special conditions.

    'used for junction information displays
    Public EnthalpyRiseSolver As Single
    Public EnthalpyRiseSteady As Single
    'the following are in values that have been converted to show to the user
    Public MetalConductivitySolver As Single
    Public MetalThicknessSolver As Single
    Public MassFlow_RefSolver As Single
    Public DynamicViscosity_RefSolver As Single
    Public ConvectionCoeff_RefSolver As Single
    Public PrimaryConvectionCoeffSolver As Single
    Public SecondConvectionCoeffSolver As Single
    Public SecondAreaSolver As Single
    Public SecondConvCoefficientSolver As Single
    Public SecondFlowRateSolver As Single

    Public SecondFlowRateSteady As Single


    Public SecondInletTempSolver As Single

    Public SecondInletTempSteady As Single

    Public SecondSpecificHeatSolver As Single
    'transient data sets
    '%dependent Heat Rate?
    Public PctDependentValues As Integer
    '0=elapsed time, 1 = absolute time
    Public AbsoluteTime As Integer
    'events

    Public TransientExists As Boolean
    'tag# of first object/cond 1 jct #
    'cost db prop defs
    Private mvarNumPropDefs As Integer
    Private mvarPropDefString() As String
    Private mvarPropDefStatus() As Integer
    Private mvarHexTubeObj As Pipe_Cls
    Private lossMultDiamUnitFactor As Single
    Private mvarLossMultiplierValue As Single
    'restore data flag - used by restore code
    Private LoadFlag As Boolean
    ' hold the special condition type captions
    Private mvarSpecialConditionOptions As Dictionary(Of SpecCondEnum, String)


#End Region

    ''' <summary>
    ''' Clears the paired exchanger's link back to this one and rechecks that junction. Only the
    ''' partner's link number is changed here; this object's own LinkThermalToHexNumber is left as
    ''' it is.
    ''' </summary>
    Public Sub BreakThermalLink()
        ' A positive tag marks a link. Zero or a negative tag, such as the -1 written below, means
        ' there is no partner, so nothing happens.
        If LinkThermalToHexNumber > 0 Then
            ' The index is looked up from the tag and stored in LinkThermalToHexIndex, so that
            ' field is updated even when a later check stops the routine.
            LinkThermalToHexIndex = Workspace_Mod.JctIndexFromTag(LinkThermalToHexNumber)
            ' An index of zero or less means the tag matched no junction, and the partner is then
            ' left untouched.
            If LinkThermalToHexIndex > 0 Then
                ' VB And evaluates both sides, which is fine here because the index has already
                ' been checked to be positive. The partner is changed only if it is junction type
                ' 15 and this exchanger has a parent junction.
                If JctObj(LinkThermalToHexIndex).JctType = JunctionTypeEnum.HEAT_EXCH And ParentJctIndex > 0 Then
                    ' -1 is the unlinked value, which the positive-tag test at the top of this
                    ' routine treats as no partner.
                    JctObj(LinkThermalToHexIndex).JHeatExch.LinkThermalToHexNumber = -1
                    Dim a As Integer
                    ' The return value is not used. The call is made so that the partner junction
                    ' is rechecked after losing its link.
                    a = JctObj(LinkThermalToHexIndex).IsJctDefined(False, True)
                End If
            End If
        End If
    End Sub

End Class
