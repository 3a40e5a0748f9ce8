' Reports, for one fluid property index, whether the fluid has curve fit data for it. It does this
' by checking the constants count that belongs to that property. Each property is tied to its own
' count field, and a count of zero or below (negative included) reads as not defined.
Partial Class Fluid

    ''' <summary>
    ''' True when the fluid holds curve fit constants for the property, numbered as
    ''' GlobalDeclarations.fluidPropertyTypeEnum. Any other index returns False.
    ''' </summary>
    Public ReadOnly Property PhysicalPropertyIsDefined(ByVal propertyIndex As Integer) As Boolean
        Get
            ' Each Case reads exactly one count field, so a new fluidPropertyTypeEnum member needs
            ' its own Case here or it falls through to False. For example,
            ' NumDensityCurveFitConstants = 3 with the density index gives True; the same index
            ' with a count of 0 gives False.
            Select Case propertyIndex
                Case GlobalDeclarations.fluidPropertyTypeEnum.fluidPropertyDensity
                    Return NumDensityCurveFitConstants > 0
                Case GlobalDeclarations.fluidPropertyTypeEnum.fluidPropertyViscosity
                    Return NumViscosityCurveFitConstants > 0
                Case GlobalDeclarations.fluidPropertyTypeEnum.fluidPropertySpecificHeat
                    Return NumSpecificHeatCurveFitConstants > 0
                Case GlobalDeclarations.fluidPropertyTypeEnum.fluidPropertyConductivity
                    Return NumThermalConductivityCurveFitConstants > 0
                Case GlobalDeclarations.fluidPropertyTypeEnum.fluidPropertyVaporPressure
                    Return NumVaporPressureCurveFitConstants > 0
                Case GlobalDeclarations.fluidPropertyTypeEnum.fluidPropertyBulkModulus
                    Return NumBulkModulusCurveFitConstants > 0
                Case GlobalDeclarations.fluidPropertyTypeEnum.fluidPropertyRigidityCoef
                    Return NumRigidityCoefCurveFitConstants > 0
                Case GlobalDeclarations.fluidPropertyTypeEnum.fluidPropertyYieldStress
                    Return NumYieldStressCurveFitConstants > 0
                Case GlobalDeclarations.fluidPropertyTypeEnum.fluidPropertyEnthalpy
                    Return NumEnthalpyCurveFitConstants > 0
                Case GlobalDeclarations.fluidPropertyTypeEnum.fluidPropertyDensityTable
                    Return NumDensityTableCurveFitConstants > 0
                Case GlobalDeclarations.fluidPropertyTypeEnum.fluidPropertyPowerLawK
                    Return NumPowerLawKCurveFitConstants > 0
                Case GlobalDeclarations.fluidPropertyTypeEnum.fluidPropertyPowerLawN
                    Return NumPowerLawNCurveFitConstants > 0
            End Select
            Return False
        End Get
    End Property

End Class
