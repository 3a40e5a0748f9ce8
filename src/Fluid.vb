Friend Class Fluid
    ''' <summary>
    ''' Index into ComponentData.DatabaseObj; SetUpCustomData uses it to pick the database file to
    ''' open and the section header to search for this fluid's record.
    ''' </summary>
    Friend DBSourceNum As Integer
    Friend Duplicate As Boolean
    Friend FluidReadOnly As Boolean
    ''' <summary>
    ''' Selects the record layout in BuildData and ParseData: 0 and 5 use the three-field null form,
    ''' 1 the standard form, 2 and 3 the CP form, 4 the steam form, and 6 and 7 the RP form. A
    ''' FluidType of 5 also makes the density, viscosity, specific-heat and conductivity getters
    ''' return 0 without evaluating anything.
    ''' </summary>
    Friend FluidType As Integer
    ''' <summary>
    ''' Chooses the property-to-column map in InterpolatedColumn and decides how much
    ''' DisplayInfoInListBox shows; any value other than 0 or 1 stops that listing after the
    ''' viscosity section.
    ''' </summary>
    Friend IndependentVariableType As Integer
    Friend TemperatureUnits As String
    Friend DensityUnits As String
    Friend ViscosityUnits As String
    Friend VaporPressureUnits As String
    Friend SpecificHeatUnits As String
    Friend ThermalConductivityUnits As String
    Friend RigidityCoefUnits As String
    Friend YieldStressUnits As String
    Friend BulkModulusUnits As String
    Friend PowerLawKUnits As String
    Friend PowerLawNUnits As String
    Friend DensityTableUnits As String
    ''' <summary>
    ''' Written and read by the standard, CP and RP layouts; none of the getters in this class
    ''' clamps its temperature argument to this range.
    ''' </summary>
    Friend MaxTemp As Single
    Friend MinTemp As Single
    ''' <summary>
    ''' Per-instance guard so the component-limit message in ParseRPFluidString is shown at most
    ''' once, however often the same fluid is parsed again.
    ''' </summary>
    Private MixtureWarningFlag As Boolean = False

    ''' <summary>
    ''' One constant array per single-curve property. Each is ReDim'd to its count, which gives
    ''' count+1 slots numbered 0 to count; the evaluation loops and the indexed accessors use only
    ''' slots 0 to count-1.
    ''' </summary>
    Private mvarDensityConstant() As Single
    Private mvarViscosityConstant() As Single
    Private mvarVaporPressureConstant() As Single
    Private mvarSpecificHeatConstant() As Single
    Private mvarThermalConductivityConstant() As Single
    Private mvarRigidityCoefConstant() As Single
    Private mvarYieldStressConstant() As Single
    Private mvarBulkModulusConstant() As Single
    Private mvarPowerLawKConstant() As Single
    Private mvarPowerLawNConstant() As Single

    ''' <summary>
    ''' Fit-type code per property. In the Get...Value functions -3 sums a polynomial, -7 evaluates
    ''' a base-10 log form with the temperature in kelvin, and 2 interpolates in the raw data set; a
    ''' code a getter does not handle yields 0.
    ''' </summary>
    Private mvarDensityCurveFitType As Integer
    Private mvarViscosityCurveFitType As Integer
    Private mvarVaporPressureCurveFitType As Integer
    Private mvarSpecificHeatCurveFitType As Integer
    Private mvarThermalConductivityCurveFitType As Integer
    Private mvarEnthalpyCurveFitType As Integer
    Private mvarRigidityCoefCurveFitType As Integer
    Private mvarYieldStressCurveFitType As Integer
    Private mvarBulkModulusCurveFitType As Integer
    Private mvarPowerLawKCurveFitType As Integer
    Private mvarPowerLawNCurveFitType As Integer
    Private mvarDensityTableCurveFitType As Integer
    ''' <summary>
    ''' Number of constants in use for each fit. These bound every evaluation loop and accessor, so
    ''' they must never exceed the upper bound of the matching array; the fit-type setters,
    ''' NumCurveFitConsts, the ReDim subs and the parsers change count and array together.
    ''' </summary>
    Private mvarNumDensityCurveFitConstants As Integer
    Private mvarNumViscosityCurveFitConstants As Integer
    Private mvarNumVaporPressureCurveFitConstants As Integer
    Private mvarNumSpecificHeatCurveFitConstants As Integer
    Private mvarNumThermalConductivityCurveFitConstants As Integer
    Private mvarNumPowerLawKCurveFitConstants As Integer
    Private mvarNumPowerLawNCurveFitConstants As Integer
    ''' <summary>
    ''' Number of rows, one per pressure curve, in the density table; together with
    ''' NumDensityTableCurveFitConstants it fixes which cells of mvarDensityTableConstant the
    ''' accessors can reach.
    ''' </summary>
    Private mvarNumPressure_DensityCurves As Integer
    Private mvarNumPressure_EnthalpyCurves As Integer
    Private mvarNumEnthalpyCurveFitConstants As Integer
    Private mvarNumDensityTableCurveFitConstants As Integer
    Private mvarNumRigidityCoefCurveFitConstants As Integer
    Private mvarNumYieldStressCurveFitConstants As Integer
    Private mvarNumBulkModulusCurveFitConstants As Integer

    ''' <summary>
    ''' Set to "None" by the -7 and -3 fit-type setters and blanked by DeleteAwkData; the standard
    ''' parser reads text into these for fit type 1 and then discards it.
    ''' </summary>
    Friend DensityEquation As String
    Friend ViscosityEquation As String
    Friend VaporPressureEquation As String
    Friend SpecificHeatEquation As String
    Friend ThermalConductivityEquation As String
    Friend FileName As String
    ''' <summary>
    ''' Carried in the standard record after FileName; the layout read by ReadInArrow2FluidString
    ''' reads it after RefEnthalpy.
    ''' </summary>
    Friend RefTemp As Single
    Friend RefEnthalpy As Single
    Friend RefEnthalpyUnits As String
    Friend EnthalpyUnits As String
    Friend Pressure_EnthalpyUnits As String
    Friend Pressure_DensityUnits As String
    ''' <summary>
    ''' Indexed (curve, constant). Column NumEnthalpyCurveFitConstants, the extra slot that ReDim
    ''' adds, holds that curve's pressure point: with 5 constants, columns 0 to 4 are constants and
    ''' column 5 is the pressure.
    ''' </summary>
    Private mvarEnthalpyConstant(,) As Single
    ''' <summary>
    ''' Same (curve, constant) layout as mvarEnthalpyConstant, with each row's last column holding
    ''' that curve's pressure point.
    ''' </summary>
    Private mvarDensityTableConstant(,) As Single
    Friend MolecularWeight As Single

    Friend Z As Single
    Friend TC As Single
    Friend TcUnits As String
    Friend PC As Single
    Friend PcUnits As String
    Friend AcentricFactor As Single
    ''' <summary>
    ''' Read from standard records, but BuildStandardFluidString writes 0 in this position and the
    ''' next, so a build and parse cycle leaves both fields at 0.
    ''' </summary>
    Friend StateModel_NOTUSED As Integer
    Friend EnthalpyModel_NOTUSED As Integer
    Friend CPFluid_IR As Long
    Friend FluidName As String 'This is the REFPROP Name
    Friend FluidNameAlias As String 'This is the Arrow Name
    ''' <summary>
    ''' Together with the component count, decides how the CP and RP parsers read the component
    ''' list: a count of 1 with a mixture number of 0 goes into FluidNameAlias and CPFluid_IR, and
    ''' any other combination fills mvarCPMixture.
    ''' </summary>
    Friend CPMixtureNumber As Integer
    ''' <summary>
    ''' Number of mixture components; 0 means a single fluid, described by FluidName, FluidNameAlias
    ''' and CPFluid_IR instead of the list.
    ''' </summary>
    Private mvarCPNumFluidsInMixture As Integer
    ''' <summary>
    ''' One-based component list: parsing and AddMixtureItem fill slots 1 to
    ''' mvarCPNumFluidsInMixture and leave slot 0 empty.
    ''' </summary>
    Private mvarCPMixture() As CCPMixture
    Private mvarNumRawDataSets As Integer
    ''' <summary>
    ''' Source for every fit-type-2 lookup; it is Nothing after DestroyRawDataSet and after parsing
    ''' a standard record that carries no data set.
    ''' </summary>
    Private mvarRawDataSet As RawDataSet
    ''' <summary>
    ''' Written as the version field of the standard record. ParseStandardFluidString reads that
    ''' field into a local, not into this one, and uses it to decide which trailing blocks follow: 7
    ''' and above add the pressure point, 3 and above the solids block, 10 and above the power-law
    ''' fits.
    ''' </summary>
    Friend FluidVersion As Integer
    ''' <summary>
    ''' Written after the steam, CP and RP blocks; the matching parsers read the value back as a
    ''' plain number and parse a solids block when it is 1 or more.
    ''' </summary>
    Private StmCalcDataVersion As Integer
    Private CPDataVersion As Integer
    Private RPDataVersion As Integer
    ''' <summary>
    ''' Written and read only when the standard record's version is 7 or more.
    ''' </summary>
    Friend PressurePointForData As Single
    Friend PressurePointForDataUnits As String
    Friend BayerLiquorUnits As String
    Friend BayerTA As Single
    Friend BayerTC As Single
    Friend BayerA As Single
    Friend BayerCl As Single
    Friend BayerSO4 As Single
    Friend BayerTOC As Single
    Friend NumSolidsAdded As Integer
    ''' <summary>
    ''' Declared with upper bound 20, so it has 21 elements, indices 0 to 20.
    ''' </summary>
    Friend RefPropComposition(20) As Double
    ''' <summary>
    ''' Integer used as a flag: any nonzero value means the NSL fields and the NSL data set follow
    ''' in the record.
    ''' </summary>
    Friend NSLScaleDataUsed As Integer
    Friend NSLScaleData As RawDataSet
    Friend NSLScaleMaterial As String
    Friend NSLScaleSize As String
    Friend NSLScaleMaterialType As String
    ''' <summary>
    ''' Kept at 0 or above by the NSLScaleID setter; NSLScaleIDChange derives mvarNSLScaleIDFeet
    ''' from it and from mvarNSLScaleIDUnits.
    ''' </summary>
    Private mvarNSLScaleID As Single
    Private mvarNSLScaleIDUnits As String


#Region "Solid Info String Functions"
    ''' <summary>
    ''' Produces the solids block that follows each version field: a leading comma and one integer
    ''' written as 0. Because the block starts with a comma, code that parses a freshly built copy
    ''' of it on its own begins at position 2.
    ''' </summary>
    Private Function BuildSolidInfoString() As String
        Dim SB As New System.Text.StringBuilder

        ' When EXE_Mode is set, a runtime error in this routine is passed over and execution
        ' resumes at the next statement, so a failed step leaves its target unchanged or at its
        ' default value rather than raising. The same pattern recurs throughout the class.
        If EXE_Mode Then On Error Resume Next

        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(0)))


        Return (SB.ToString)
    End Function
    ''' <summary>
    ''' Reads the single integer of the solids block so that IPos ends just past it and the caller's
    ''' next read lines up with the following field; NumSolidsAdded is reset to 0 on every call.
    ''' </summary>
    Private Sub ParseSolidInfoString(ByRef DataVersion As Integer, ByRef DataString As String, ByRef IPos As Integer)
        Dim NRet As Integer, SepType As Integer, TempInt As Integer
        NumSolidsAdded = 0
        GetIntegerData(DataString, IPos, SepType, TempInt, NRet)
    End Sub
#End Region

    ''' <summary>
    ''' 1 after CreateRawDataSet, 0 after DestroyRawDataSet, and the count read from the record
    ''' after a standard parse.
    ''' </summary>
    Friend ReadOnly Property NumRawDataSets() As Integer
        Get
            NumRawDataSets = mvarNumRawDataSets
        End Get
    End Property
    ''' <summary>
    ''' Default indexed property mapping a property index to a fixed flag. An index outside 0 to 9
    ''' falls through the Select and returns the Boolean default, False.
    ''' </summary>
    Default Public ReadOnly Property PhysicalPropertyIsUsed(ByVal propertyIndex As Integer) As Boolean
        Get
            Select Case propertyIndex
                Case 0 '= Bulk modulus
                    Return False
                Case 1 '= Conductivity
                    Return True
                Case 2 '= Density
                    Return True
                Case 3 '= Enthalpy
                    Return True
                Case 4 '= Rigidy Coefficient
                    Return True
                Case 5 '= Specific heat
                    Return False
                Case 6 '= Vapor pressure
                    Return False
                Case 7 '= Viscosity
                    Return False
                Case 8 '= Yield stress
                    Return True
                Case 9
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Among indices 0 to 11 only 5 returns False; any index outside that range falls through the
    ''' Select and also returns False.
    ''' </summary>
    Public ReadOnly Property PhysicalPropertyIsPolynomial(ByVal propertyIndex As Integer) As Boolean
        Get
            Select Case propertyIndex
                Case 0 '= Bulk modulus
                    Return True
                Case 1 '= Conductivity
                    Return True
                Case 2 '= Density
                    Return True
                Case 3 '= Enthalpy
                    Return True
                Case 4 '= Rigidy Coefficient
                    Return True
                Case 5 '= Specific heat
                    Return False
                Case 6 '= Vapor pressure
                    Return True
                Case 7 '= Viscosity
                    Return True
                Case 10 'PowerLawK
                    Return True
                Case 11 'PowerLawN
                    Return True
                Case 8 '= Yield stress
                    Return True
                Case 9
                    Return True
            End Select
        End Get
    End Property
#Region "mvarxxxx() Property Access"


    ''' <summary>
    ''' Bounds are checked against the constant count, not the array length, so the extra slot at
    ''' index count is not reachable here. An out-of-range read returns 0 and an out-of-range write
    ''' is ignored; with 5 constants, index 5 reads 0.
    ''' </summary>
    Friend Property DensityConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumDensityCurveFitConstants Then
                DensityConstant = mvarDensityConstant(Index)
            Else
                DensityConstant = 0
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumDensityCurveFitConstants Then
                mvarDensityConstant(Index) = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Without an Else branch an out-of-range read still returns 0, because the implicit return
    ''' value of a Single property starts at 0.
    ''' </summary>
    Friend Property BulkModulusConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumBulkModulusCurveFitConstants Then
                BulkModulusConstant = mvarBulkModulusConstant(Index)
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumBulkModulusCurveFitConstants Then
                mvarBulkModulusConstant(Index) = Value
            End If
        End Set
    End Property
    Friend Property SpecificHeatConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumSpecificHeatCurveFitConstants Then
                SpecificHeatConstant = mvarSpecificHeatConstant(Index)
            Else
                SpecificHeatConstant = 0
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumSpecificHeatCurveFitConstants Then
                mvarSpecificHeatConstant(Index) = Value
            End If
        End Set
    End Property
    Friend Property ThermalConductivityConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumThermalConductivityCurveFitConstants Then
                ThermalConductivityConstant = mvarThermalConductivityConstant(Index)
            Else
                ThermalConductivityConstant = 0
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumThermalConductivityCurveFitConstants Then
                mvarThermalConductivityConstant(Index) = Value
            End If
        End Set
    End Property
    Friend Property VaporPressureConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumVaporPressureCurveFitConstants Then
                VaporPressureConstant = mvarVaporPressureConstant(Index)
            Else
                VaporPressureConstant = 0
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumVaporPressureCurveFitConstants Then
                mvarVaporPressureConstant(Index) = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same rules as DensityConstant; an out-of-range read returns the implicit 0.
    ''' </summary>
    Friend Property ViscosityConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumViscosityCurveFitConstants Then
                ViscosityConstant = mvarViscosityConstant(Index)
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumViscosityCurveFitConstants Then
                mvarViscosityConstant(Index) = Value
            End If
        End Set
    End Property
    Friend Property YieldStressConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumYieldStressCurveFitConstants Then
                YieldStressConstant = mvarYieldStressConstant(Index)
            Else
                YieldStressConstant = 0
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumYieldStressCurveFitConstants Then
                mvarYieldStressConstant(Index) = Value
            End If
        End Set
    End Property
    Friend Property RigidityCoefConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumRigidityCoefCurveFitConstants Then
                RigidityCoefConstant = mvarRigidityCoefConstant(Index)
            Else
                RigidityCoefConstant = 0
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumRigidityCoefCurveFitConstants Then
                mvarRigidityCoefConstant(Index) = Value
            End If
        End Set
    End Property
    Friend Property PowerLawNConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumPowerLawNCurveFitConstants Then
                PowerLawNConstant = mvarPowerLawNConstant(Index)
            Else
                PowerLawNConstant = 0
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumPowerLawNCurveFitConstants Then
                mvarPowerLawNConstant(Index) = Value
            End If
        End Set
    End Property
    Friend Property PowerLawKConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumPowerLawKCurveFitConstants Then
                PowerLawKConstant = mvarPowerLawKConstant(Index)
            Else
                PowerLawKConstant = 0
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumPowerLawKCurveFitConstants Then
                mvarPowerLawKConstant(Index) = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Both indices are checked. A curve index in range with a constant index out of range returns
    ''' the implicit 0. The pressure column is excluded by the constant check, so it is reached only
    ''' through EnthalpyTablePressurePoint.
    ''' </summary>
    Friend Property EnthalpyConstant(ByVal curveIndex As Integer, ByVal constantIndex As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If curveIndex >= 0 And curveIndex < NumPressure_EnthalpyCurves Then
                If constantIndex >= 0 And constantIndex < NumEnthalpyCurveFitConstants Then
                    EnthalpyConstant = mvarEnthalpyConstant(curveIndex, constantIndex)
                End If
            Else
                EnthalpyConstant = 0
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If curveIndex >= 0 And curveIndex < NumPressure_EnthalpyCurves Then
                If constantIndex >= 0 And constantIndex < NumEnthalpyCurveFitConstants Then
                    mvarEnthalpyConstant(curveIndex, constantIndex) = Value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes column NumEnthalpyCurveFitConstants of the given row, the slot after the
    ''' last constant. The count check only rejects a negative count; the array must already have at
    ''' least that many columns, as ReDimEnthalpyArrays and the parsers provide.
    ''' </summary>
    Friend Property EnthalpyTablePressurePoint(ByVal curveIndex As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If curveIndex >= 0 And curveIndex < NumPressure_EnthalpyCurves Then
                If Not NumEnthalpyCurveFitConstants < 0 Then
                    EnthalpyTablePressurePoint = mvarEnthalpyConstant(curveIndex, NumEnthalpyCurveFitConstants)
                End If
            Else
                EnthalpyTablePressurePoint = 0
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If curveIndex >= 0 And curveIndex < NumPressure_EnthalpyCurves Then
                If Not NumEnthalpyCurveFitConstants < 0 Then
                    mvarEnthalpyConstant(curveIndex, NumEnthalpyCurveFitConstants) = Value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same cell layout as EnthalpyTablePressurePoint, applied to mvarDensityTableConstant;
    ''' DensityPressurePoint reads and writes the very same cell.
    ''' </summary>
    Friend Property DensityTablePressurePoint(ByVal curveIndex As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If curveIndex >= 0 And curveIndex < NumPressure_DensityCurves Then
                If Not NumDensityTableCurveFitConstants < 0 Then
                    DensityTablePressurePoint = mvarDensityTableConstant(curveIndex, NumDensityTableCurveFitConstants)
                End If
            Else
                DensityTablePressurePoint = 0
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If curveIndex >= 0 And curveIndex < NumPressure_DensityCurves Then
                If Not NumDensityTableCurveFitConstants < 0 Then
                    mvarDensityTableConstant(curveIndex, NumDensityTableCurveFitConstants) = Value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' The index is used as given; valid indices are 1 to CPNumFluidsInMixture. The getter hands
    ''' back the stored component object itself, so changes made through it act on this fluid's
    ''' list.
    ''' </summary>
    Friend Property CPMixture(ByVal Index As Integer) As CCPMixture
        Get
            If EXE_Mode Then On Error Resume Next
            CPMixture = mvarCPMixture(Index)
        End Get
        Set(ByVal Value As CCPMixture)
            If EXE_Mode Then On Error Resume Next
            mvarCPMixture(Index) = Nothing
            mvarCPMixture(Index) = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns and stores references without copying. Setting it leaves NumRawDataSets unchanged,
    ''' and BuildStandardFluidString writes the data set only when that count is above 0;
    ''' CreateRawDataSet sets both together.
    ''' </summary>
    Friend Property RawDataSet() As RawDataSet
        Get
            If EXE_Mode Then On Error Resume Next
            RawDataSet = mvarRawDataSet
        End Get
        Set(ByVal Value As RawDataSet)
            If EXE_Mode Then On Error Resume Next
            mvarRawDataSet = Value
        End Set
    End Property
#End Region

#Region "Public Class Set and Get functions"

    ''' <summary>
    ''' 0 for a single fluid; changed only by the CP and RP parsers, ClearAllMixtures,
    ''' AddMixtureItem and RemoveMixtureItem.
    ''' </summary>
    Friend ReadOnly Property CPNumFluidsInMixture() As Integer
        Get
            CPNumFluidsInMixture = mvarCPNumFluidsInMixture
        End Get
    End Property
    ''' <summary>
    ''' Fit types -7 and -3 reset the count to 5, ReDim the array to six zeroed slots and set the
    ''' equation text to "None"; any other type leaves count, array and text as they were. Parsers
    ''' therefore assign the type first and then overwrite the count and array from the record.
    ''' </summary>
    Friend Property DensityCurveFitType() As Integer
        Get
            DensityCurveFitType = mvarDensityCurveFitType
        End Get
        Set(ByVal Value As Integer)
            mvarDensityCurveFitType = Value
            Select Case mvarDensityCurveFitType
                Case -7, -3
                    mvarNumDensityCurveFitConstants = 5
                    ReDim mvarDensityConstant(mvarNumDensityCurveFitConstants)
                    DensityEquation = "None"
            End Select
        End Set
    End Property
    ''' <summary>
    ''' -7 and -3 give five zeroed constants; this property keeps no equation text.
    ''' </summary>
    Friend Property BulkModulusCurveFitType() As Integer
        Get
            BulkModulusCurveFitType = mvarBulkModulusCurveFitType
        End Get
        Set(ByVal Value As Integer)
            mvarBulkModulusCurveFitType = Value
            Select Case mvarBulkModulusCurveFitType
                Case -7, -3
                    mvarNumBulkModulusCurveFitConstants = 5
                    ReDim mvarBulkModulusConstant(mvarNumBulkModulusCurveFitConstants)
            End Select
        End Set
    End Property
    ''' <summary>
    ''' -7 and -3 give five zeroed constants and -6 gives four, matching the number of terms
    ''' GetViscosityValue evaluates for each of those types.
    ''' </summary>
    Friend Property ViscosityCurveFitType() As Integer
        Get
            ViscosityCurveFitType = mvarViscosityCurveFitType
        End Get
        Set(ByVal Value As Integer)
            mvarViscosityCurveFitType = Value
            Select Case mvarViscosityCurveFitType
                Case -7, -3
                    mvarNumViscosityCurveFitConstants = 5
                    ReDim mvarViscosityConstant(NumViscosityCurveFitConstants)
                    ViscosityEquation = "None"
                Case -6
                    mvarNumViscosityCurveFitConstants = 4
                    ReDim mvarViscosityConstant(NumViscosityCurveFitConstants)
                    ViscosityEquation = "None"
            End Select
        End Set
    End Property
    ''' <summary>
    ''' -7 and -3 give five zeroed constants and -5 gives four; GetVaporPressureValue adds its fifth
    ''' -5 term only when the count is exactly 5.
    ''' </summary>
    Friend Property VaporPressureCurveFitType() As Integer
        Get
            VaporPressureCurveFitType = mvarVaporPressureCurveFitType
        End Get
        Set(ByVal Value As Integer)
            mvarVaporPressureCurveFitType = Value
            Select Case mvarVaporPressureCurveFitType
                Case -7, -3
                    mvarNumVaporPressureCurveFitConstants = 5
                    ReDim mvarVaporPressureConstant(NumVaporPressureCurveFitConstants)
                    VaporPressureEquation = "None"
                Case -5
                    mvarNumVaporPressureCurveFitConstants = 4
                    ReDim mvarVaporPressureConstant(NumVaporPressureCurveFitConstants)
                    VaporPressureEquation = "None"
            End Select
        End Set
    End Property
    ''' <summary>
    ''' -7 and -3 give five zeroed constants and reset the equation text; every other type changes
    ''' only the stored code.
    ''' </summary>
    Friend Property SpecificHeatCurveFitType() As Integer
        Get
            SpecificHeatCurveFitType = mvarSpecificHeatCurveFitType
        End Get
        Set(ByVal Value As Integer)
            mvarSpecificHeatCurveFitType = Value
            Select Case mvarSpecificHeatCurveFitType
                Case -7, -3
                    mvarNumSpecificHeatCurveFitConstants = 5
                    ReDim mvarSpecificHeatConstant(NumSpecificHeatCurveFitConstants)
                    SpecificHeatEquation = "None"
            End Select
        End Set
    End Property

    ''' <summary>
    ''' -7 and -3 give five zeroed constants. The standard record carries rigidity constants only
    ''' for -3.
    ''' </summary>
    Friend Property RigidityCoefCurveFitType() As Integer
        Get
            RigidityCoefCurveFitType = mvarRigidityCoefCurveFitType
        End Get
        Set(ByVal Value As Integer)
            mvarRigidityCoefCurveFitType = Value
            Select Case mvarRigidityCoefCurveFitType
                Case -7, -3
                    mvarNumRigidityCoefCurveFitConstants = 5
                    ReDim mvarRigidityCoefConstant(mvarNumRigidityCoefCurveFitConstants)
            End Select
        End Set
    End Property
    ''' <summary>
    ''' -7 and -3 give five zeroed constants. As with rigidity, the standard record carries
    ''' constants only for -3.
    ''' </summary>
    Friend Property YieldStressCurveFitType() As Integer
        Get
            YieldStressCurveFitType = mvarYieldStressCurveFitType
        End Get
        Set(ByVal Value As Integer)
            mvarYieldStressCurveFitType = Value
            Select Case mvarYieldStressCurveFitType
                Case -7, -3
                    mvarNumYieldStressCurveFitConstants = 5
                    ReDim mvarYieldStressConstant(mvarNumYieldStressCurveFitConstants)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' -7 and -3 give five zeroed constants and set the equation text to "None".
    ''' </summary>
    Friend Property ThermalConductivityCurveFitType() As Integer
        Get
            ThermalConductivityCurveFitType = mvarThermalConductivityCurveFitType
        End Get
        Set(ByVal Value As Integer)
            mvarThermalConductivityCurveFitType = Value
            Select Case mvarThermalConductivityCurveFitType
                Case -7, -3
                    mvarNumThermalConductivityCurveFitConstants = 5
                    ReDim mvarThermalConductivityConstant(NumThermalConductivityCurveFitConstants)
                    ThermalConductivityEquation = "None"
            End Select
        End Set
    End Property
    ''' <summary>
    ''' -3 sets both the constant count and the curve count to 0 without resizing
    ''' mvarEnthalpyConstant; ReDimEnthalpyArrays or a parser must resize the array before any curve
    ''' is written.
    ''' </summary>
    Friend Property EnthalpyCurveFitType() As Integer
        Get
            EnthalpyCurveFitType = mvarEnthalpyCurveFitType
        End Get
        Set(ByVal Value As Integer)
            mvarEnthalpyCurveFitType = Value
            Select Case mvarEnthalpyCurveFitType
                Case -3
                    mvarNumEnthalpyCurveFitConstants = 0
                    mvarNumPressure_EnthalpyCurves = 0
            End Select
        End Set
    End Property
    ''' <summary>
    ''' -7 and -3 give five zeroed constants. The constructor does not assign a power-law type, so
    ''' this array stays Nothing and its count 0 until a type is assigned or parsed.
    ''' </summary>
    Friend Property PowerLawNCurveFitType() As Integer
        Get
            PowerLawNCurveFitType = mvarPowerLawNCurveFitType
        End Get
        Set(ByVal Value As Integer)
            mvarPowerLawNCurveFitType = Value
            Select Case mvarPowerLawNCurveFitType
                Case -7, -3
                    mvarNumPowerLawNCurveFitConstants = 5
                    ReDim mvarPowerLawNConstant(mvarNumPowerLawNCurveFitConstants)
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Same behavior as PowerLawNCurveFitType for the K constants.
    ''' </summary>
    Friend Property PowerLawKCurveFitType() As Integer
        Get
            PowerLawKCurveFitType = mvarPowerLawKCurveFitType
        End Get
        Set(ByVal Value As Integer)
            mvarPowerLawKCurveFitType = Value
            Select Case mvarPowerLawKCurveFitType
                Case -7, -3
                    mvarNumPowerLawKCurveFitConstants = 5
                    ReDim mvarPowerLawKConstant(mvarNumPowerLawKCurveFitConstants)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' The count properties are read-only; counts change only through the fit-type setters,
    ''' NumCurveFitConsts, the ReDim subs and the parsers, each of which also resizes the array.
    ''' </summary>
    Friend ReadOnly Property NumDensityCurveFitConstants() As Integer
        Get
            NumDensityCurveFitConstants = mvarNumDensityCurveFitConstants
        End Get
    End Property
    Friend ReadOnly Property NumViscosityCurveFitConstants() As Integer
        Get
            NumViscosityCurveFitConstants = mvarNumViscosityCurveFitConstants
        End Get
    End Property
    Friend ReadOnly Property NumBulkModulusCurveFitConstants() As Integer
        Get
            NumBulkModulusCurveFitConstants = mvarNumBulkModulusCurveFitConstants
        End Get
    End Property
    Friend ReadOnly Property NumVaporPressureCurveFitConstants() As Integer
        Get
            NumVaporPressureCurveFitConstants = mvarNumVaporPressureCurveFitConstants
        End Get
    End Property
    Friend ReadOnly Property NumSpecificHeatCurveFitConstants() As Integer
        Get
            NumSpecificHeatCurveFitConstants = mvarNumSpecificHeatCurveFitConstants
        End Get
    End Property
    Friend ReadOnly Property NumRigidityCoefCurveFitConstants() As Integer
        Get
            NumRigidityCoefCurveFitConstants = mvarNumRigidityCoefCurveFitConstants
        End Get
    End Property
    Friend ReadOnly Property NumYieldStressCurveFitConstants() As Integer
        Get
            NumYieldStressCurveFitConstants = mvarNumYieldStressCurveFitConstants
        End Get
    End Property
    Friend ReadOnly Property NumThermalConductivityCurveFitConstants() As Integer
        Get
            NumThermalConductivityCurveFitConstants = mvarNumThermalConductivityCurveFitConstants
        End Get
    End Property
    Friend ReadOnly Property NumEnthalpyCurveFitConstants() As Integer
        Get
            NumEnthalpyCurveFitConstants = mvarNumEnthalpyCurveFitConstants
        End Get
    End Property
    Friend ReadOnly Property NumPressure_EnthalpyCurves() As Integer
        Get
            NumPressure_EnthalpyCurves = mvarNumPressure_EnthalpyCurves
        End Get
    End Property
    Friend ReadOnly Property NumPowerLawKCurveFitConstants() As Integer
        Get
            NumPowerLawKCurveFitConstants = mvarNumPowerLawKCurveFitConstants
        End Get
    End Property
    Friend ReadOnly Property NumPowerLawNCurveFitConstants() As Integer
        Get
            NumPowerLawNCurveFitConstants = mvarNumPowerLawNCurveFitConstants
        End Get
    End Property
    ''' <summary>
    ''' As with EnthalpyCurveFitType, -3 zeroes both counts and leaves the array untouched until
    ''' ReDimDensityArrays or a parser resizes it.
    ''' </summary>
    Friend Property DensityTableCurveFitType() As Integer
        Get
            DensityTableCurveFitType = mvarDensityTableCurveFitType
        End Get
        Set(ByVal Value As Integer)
            mvarDensityTableCurveFitType = Value
            Select Case mvarDensityTableCurveFitType
                Case -3
                    mvarNumDensityTableCurveFitConstants = 0
                    mvarNumPressure_DensityCurves = 0
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Same index checks as EnthalpyConstant, applied to the density table; the pressure column is
    ''' reached through DensityTablePressurePoint or DensityPressurePoint.
    ''' </summary>
    Friend Property DensityTableConstant(ByVal curveIndex As Integer, ByVal constantIndex As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If curveIndex >= 0 And curveIndex < NumPressure_DensityCurves Then
                If constantIndex >= 0 And constantIndex < NumDensityTableCurveFitConstants Then
                    DensityTableConstant = mvarDensityTableConstant(curveIndex, constantIndex)
                End If
            Else
                DensityTableConstant = 0
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If curveIndex >= 0 And curveIndex < NumPressure_DensityCurves Then
                If constantIndex >= 0 And constantIndex < NumDensityTableCurveFitConstants Then
                    mvarDensityTableConstant(curveIndex, constantIndex) = Value
                End If
            End If
        End Set
    End Property
    Friend ReadOnly Property NumDensityTableCurveFitConstants() As Integer
        Get
            NumDensityTableCurveFitConstants = mvarNumDensityTableCurveFitConstants
        End Get
    End Property
    ''' <summary>
    ''' Reads and writes the same cell as DensityTablePressurePoint.
    ''' </summary>
    Friend Property DensityPressurePoint(ByVal curveIndex As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If curveIndex >= 0 And curveIndex < NumPressure_DensityCurves Then
                If Not NumDensityTableCurveFitConstants < 0 Then
                    DensityPressurePoint = mvarDensityTableConstant(curveIndex, NumDensityTableCurveFitConstants)
                End If
            Else
                DensityPressurePoint = 0
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If curveIndex >= 0 And curveIndex < NumPressure_DensityCurves Then
                If Not NumDensityTableCurveFitConstants < 0 Then
                    mvarDensityTableConstant(curveIndex, NumDensityTableCurveFitConstants) = Value
                End If
            End If
        End Set
    End Property

    Friend ReadOnly Property NumPressure_DensityCurves() As Integer
        Get
            NumPressure_DensityCurves = mvarNumPressure_DensityCurves
        End Get
    End Property


#End Region
    Friend Enum conctypeEnum
        conctypeGramsPerLiter = 0
        conctypeVolFraction = 1
        conctypeMassFraction = 2
        conctypeSolidsRatio = 3
    End Enum


    ''' <summary>
    ''' Interpolates a value from a 5-by-7 table indexed by ShapeFactorK (breakpoints 0.1, 0.2, 0.3,
    ''' 0.4, 1) and dStar (1, 3, 5, 10, 20, 40, 100), linearly in log10 of both inputs and of the
    ''' table values, and returns 10 to the result. Example: K 0.15 and dStar 10 use rows 0.1 and
    ''' 0.2 at column 10, values 0.36 and 0.5; dK is log10(1.5)/log10(2), about 0.585, so the result
    ''' is 10^(-0.4437 + 0.585 × 0.1427), about 0.436.
    ''' </summary>
    Private Function GetVoVsFromShapeFactor(ByRef ShapeFactorK As Single, ByRef dStar As Single) As Single

        Dim i1 As Integer, i2 As Integer, i3 As Integer
        Dim i4 As Integer, i5 As Integer, i6 As Single
        Dim v12 As Single, v22 As Single, dv2 As Single
        Dim K1 As Single, K2 As Single, dK As Single
        Dim VoVs1 As Single, VoVs2 As Single
        ' All three arrays are used from index 1 upward; index 0 stays 0.
        Dim KArray(5, 7) As Single, dSArray(7) As Single, kvals(5) As Single

        If EXE_Mode Then On Error Resume Next

        kvals(1) = 0.1
        kvals(2) = 0.2
        kvals(3) = 0.3
        kvals(4) = 0.4
        kvals(5) = 1

        dSArray(1) = 1
        dSArray(2) = 3
        dSArray(3) = 5
        dSArray(4) = 10
        dSArray(5) = 20
        dSArray(6) = 40
        dSArray(7) = 100

        KArray(1, 1) = 0.26
        KArray(1, 2) = 0.28
        KArray(1, 3) = 0.31
        KArray(1, 4) = 0.36
        KArray(1, 5) = 0.35
        KArray(1, 6) = 0.3
        KArray(1, 7) = 0.25

        KArray(2, 1) = 0.41
        KArray(2, 2) = 0.43
        KArray(2, 3) = 0.45
        KArray(2, 4) = 0.5
        KArray(2, 5) = 0.48
        KArray(2, 6) = 0.44
        KArray(2, 7) = 0.4

        KArray(3, 1) = 0.57
        KArray(3, 2) = 0.58
        KArray(3, 3) = 0.6
        KArray(3, 4) = 0.64
        KArray(3, 5) = 0.62
        KArray(3, 6) = 0.58
        KArray(3, 7) = 0.56

        KArray(4, 1) = 0.72
        KArray(4, 2) = 0.72
        KArray(4, 3) = 0.73
        KArray(4, 4) = 0.77
        KArray(4, 5) = 0.75
        KArray(4, 6) = 0.71
        KArray(4, 7) = 0.68

        KArray(5, 1) = 1
        KArray(5, 2) = 1
        KArray(5, 3) = 1
        KArray(5, 4) = 1
        KArray(5, 5) = 1
        KArray(5, 6) = 1
        KArray(5, 7) = 1
        ' i1 of 0 marks that no bracketing pair has been found yet.
        i1 = 0

        ' Finds the first breakpoint above K and brackets K between it and the previous one; any K
        ' below 0.2, including values below 0.1, takes the 0.1 to 0.2 pair.
        For i3 = 2 To 5
            If ShapeFactorK < kvals(i3) Then
                i1 = i3 - 1
                i2 = i3
                Exit For
            End If
        Next i3

        ' K at or above 1 leaves no bracket, so the last pair, 0.4 and 1, is used.
        If i1 = 0 Then
            i1 = 4
            i2 = 5
        End If

        i4 = 0
        ' Same bracketing along dStar; any value below 3 takes the 1 to 3 pair.
        For i3 = 2 To 7
            If dStar < dSArray(i3) Then
                i4 = i3 - 1
                i5 = i3
                Exit For
            End If
        Next i3

        ' dStar at or above 100 uses the 40 to 100 pair; dv2 is not capped, so larger values
        ' extend that segment's log-log slope.
        If i4 = 0 Then
            i4 = 6
            i5 = 7
        End If

        K1 = CommonNumbers.log10(dSArray(i4))
        K2 = CommonNumbers.log10(dSArray(i5))

        ' log10 has no value at 0 or below, so such dStar values pin to the lower column of the
        ' first pair.
        If dStar <= 0 Then
            dv2 = 0
        Else
            dv2 = (CommonNumbers.log10(dStar) - K1) / (K2 - K1)
        End If

        ' Interpolates along dStar in the lower K row, then in the upper K row, then between the
        ' two rows by dK.
        VoVs1 = CommonNumbers.log10(KArray(i1, i4))
        VoVs2 = CommonNumbers.log10(KArray(i1, i5))

        v12 = (VoVs2 - VoVs1) * dv2 + VoVs1

        VoVs1 = CommonNumbers.log10(KArray(i2, i4))
        VoVs2 = CommonNumbers.log10(KArray(i2, i5))

        v22 = (VoVs2 - VoVs1) * dv2 + VoVs1

        K1 = CommonNumbers.log10(kvals(i1))
        K2 = CommonNumbers.log10(kvals(i2))

        ' K at or below 0 pins to the lower row. K above 1 pins to the upper row; that bracket is
        ' rows 4 and 5 and row 5 holds only 1, so the result is 10^0, which is 1.
        If ShapeFactorK <= 0 Then
            dK = 0
        Else
            If ShapeFactorK > 1 Then
                dK = 1
            Else
                dK = (CommonNumbers.log10(ShapeFactorK) - K1) / (K2 - K1)
            End If
        End If

        i6 = (v22 - v12) * dK + v12
        GetVoVsFromShapeFactor = 10 ^ i6

    End Function

    ''' <summary>
    ''' This is a singleton class. Only 1 Rawdata Set Object exists per class (or is permitted).
    ''' </summary>
    Friend Sub CreateRawDataSet(ByRef LocalRawDataObj As RawDataSet)
        ' The held object is always a new instance filled by CopyMeFrom, so it is not the
        ' reference the caller passed in.
        mvarRawDataSet = Nothing 'first delete it, if it exists
        mvarRawDataSet = New RawDataSet
        mvarRawDataSet.CopyMeFrom(LocalRawDataObj)
        mvarNumRawDataSets = 1
    End Sub
    ''' <summary>
    ''' Drops the held data set and sets the count to 0, so the next BuildStandardFluidString writes
    ''' no data set.
    ''' </summary>
    Friend Sub DestroyRawDataSet()
        mvarRawDataSet = Nothing 'first delete it, if it exists
        mvarNumRawDataSets = 0
    End Sub
#Region "Parse, Build and Read In Routines"

    ''' <summary>
    ''' Writes the CP record: name, FluidType, MaxTemp, MinTemp, temperature units, CPMixtureNumber,
    ''' component count, four fields per component, CPDataVersion and, unless excluded, the solids
    ''' block. ParseCPFluidString reads the fields in the same order.
    ''' </summary>
    Private Function BuildCPFluidString(ByRef ExcludeSolidData As Boolean) As String
        Dim SB As New System.Text.StringBuilder
        Dim DefSepStr As String, i As Integer

        If EXE_Mode Then On Error Resume Next
        DefSepStr = CommonStrings.GetSepTypeCharacter(sepTypeEnum.SepTypeComma)
        ' RemoveFluidComma on names here is paired with AddFluidComma on the same fields in
        ' ParseCPFluidString.
        SB.Append(CommonStrings.RemoveFluidComma(FluidName))
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(FluidType)))
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(MaxTemp)))
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(MinTemp)))
        SB.Append("," & TemperatureUnits)
        SB.Append(DefSepStr & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(CPMixtureNumber)))

        ' A single fluid is written as a one-item list of its own name, alias, CPFluid_IR and
        ' fraction 1, so the field count matches one mixture component. The parser reads it back
        ' as a single fluid only when CPMixtureNumber is 0; otherwise it becomes one mixture
        ' component with fraction 1.
        If CPNumFluidsInMixture = 0 Then
            SB.Append(DefSepStr & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(1)))
            SB.Append(DefSepStr & CommonStrings.RemoveFluidComma(FluidName))
            SB.Append(DefSepStr & CommonStrings.RemoveFluidComma(FluidNameAlias))
            SB.Append(DefSepStr & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(CPFluid_IR)))
            SB.Append(DefSepStr & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(1)))
        Else
            SB.Append(DefSepStr & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(CPNumFluidsInMixture)))
            For i = 1 To CPNumFluidsInMixture
                With mvarCPMixture(i)
                    SB.Append(DefSepStr & CommonStrings.RemoveFluidComma(.Fluidname))
                    SB.Append(DefSepStr & CommonStrings.RemoveFluidComma(.FluidNameAlias))
                    SB.Append(DefSepStr & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(.Fluid_IR)))
                    SB.Append(DefSepStr & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(.MixtureFraction)))
                End With
            Next i
        End If
        ' The version written here is what the parser tests before reading the solids block.
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(CPDataVersion)))
        If ExcludeSolidData = False Then SB.Append(BuildSolidInfoString())

        Return (SB.ToString)
    End Function
    ''' <summary>
    ''' IPos is reset to 1, so parsing always starts at the beginning of DataString whatever
    ''' position the caller passed. On return IPos is past the last field read, and ParseData
    ''' continues from there for the NSL block.
    ''' </summary>
    Private Sub ParseCPFluidString(ByRef DataString As String, ByRef IPos As Integer, Optional ByVal ExcludeSolidData As Boolean = False)
        Dim i As Integer, ValueOutOfRange As Object
        Dim NumRet As Integer, DummyStr As String, TempInt As Integer, curr_fluid As Integer
        Dim TestCrit As Integer
        Dim SepType As sepTypeEnum
        Dim dSepType As sepTypeEnum
        Dim TempSingle As Single
        If EXE_Mode Then On Error Resume Next
        IPos = 1
        dSepType = sepTypeEnum.SepTypeComma
        SepType = sepTypeEnum.SepTypeComma

        GetStringData(DataString, IPos, dSepType, DummyStr, NumRet, True)
        FluidName = CommonStrings.AddFluidComma(DummyStr)

        GetIntegerData(DataString, IPos, dSepType, FluidType, NumRet)
        GetSingleData(DataString, IPos, dSepType, MaxTemp, NumRet)
        GetSingleData(DataString, IPos, dSepType, MinTemp, NumRet)
        GetStringData(DataString, IPos, SepType, TemperatureUnits, NumRet, True)
        GetIntegerData(DataString, IPos, SepType, CPMixtureNumber, NumRet)
        GetIntegerData(DataString, IPos, SepType, TestCrit, NumRet)

        ' Single-fluid branch: the first name field is read and dropped because FluidName already
        ' came from the header, and the trailing fraction field, written as 1, is read into
        ' TestCrit and dropped.
        If TestCrit = 1 And CPMixtureNumber = 0 Then
            mvarCPNumFluidsInMixture = 0
            GetStringData(DataString, IPos, SepType, DummyStr, NumRet, True)
            GetStringData(DataString, IPos, SepType, DummyStr, NumRet, True)
            FluidNameAlias = CommonStrings.AddFluidComma(DummyStr)
            GetIntegerData(DataString, IPos, SepType, CPFluid_IR, NumRet)
            GetIntegerData(DataString, IPos, SepType, TestCrit, NumRet)
        Else
            ' Mixture branch: the count field sizes the array to 0..count, and a new component is
            ' created in each slot from 1 to count.
            mvarCPNumFluidsInMixture = CInt(TestCrit)
            ReDim mvarCPMixture(mvarCPNumFluidsInMixture)
            For i = 1 To CPNumFluidsInMixture
                mvarCPMixture(i) = New CCPMixture
                With mvarCPMixture(i)
                    GetStringData(DataString, IPos, SepType, DummyStr, NumRet, True)
                    .Fluidname = CommonStrings.AddFluidComma(DummyStr)
                    GetStringData(DataString, IPos, SepType, DummyStr, NumRet, True)
                    .FluidNameAlias = CommonStrings.AddFluidComma(DummyStr)
                    GetIntegerData(DataString, IPos, SepType, TestCrit, NumRet)
                    .Fluid_IR = CInt(TestCrit)
                    GetSingleData(DataString, IPos, SepType, TempSingle, NumRet)
                    .MixtureFraction = TempSingle
                End With
            Next i
        End If


        ' This field is CPDataVersion; 0, or a value left at 0 by the read, skips the solids
        ' block.
        curr_fluid = 0
        GetIntegerData(DataString, IPos, SepType, curr_fluid, NumRet)

        If curr_fluid >= 1 Then

            ' With ExcludeSolidData, the builder omits the solids field, so nothing is read from
            ' DataString. The values are reset by parsing a freshly built default block, which
            ' starts with a comma, so that parse begins at position 2.
            If ExcludeSolidData = True Then
                'Read into Dummy String
                DummyStr = BuildSolidInfoString()
                TestCrit = 2
                ParseSolidInfoString(curr_fluid, DummyStr, TestCrit)
            Else
                ParseSolidInfoString(curr_fluid, DataString, IPos)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Same field order as BuildCPFluidString with RPDataVersion in the version position;
    ''' ParseRPFluidString reads the component numbers back as Long.
    ''' </summary>
    Private Function BuildRPFluidString(ByRef ExcludeSolidData As Boolean) As String
        Dim SB As New System.Text.StringBuilder
        Dim DefSepStr As String, i As Integer

        If EXE_Mode Then On Error Resume Next
        DefSepStr = CommonStrings.GetSepTypeCharacter(sepTypeEnum.SepTypeComma)
        SB.Append(CommonStrings.RemoveFluidComma(FluidName))
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(FluidType)))
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(MaxTemp)))
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(MinTemp)))
        SB.Append("," & TemperatureUnits)
        SB.Append(DefSepStr & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(CPMixtureNumber)))

        If CPNumFluidsInMixture = 0 Then
            SB.Append(DefSepStr & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(1)))
            SB.Append(DefSepStr & CommonStrings.RemoveFluidComma(FluidName))
            SB.Append(DefSepStr & CommonStrings.RemoveFluidComma(FluidNameAlias))
            SB.Append(DefSepStr & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(CPFluid_IR)))
            SB.Append(DefSepStr & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(1)))
        Else
            SB.Append(DefSepStr & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(CPNumFluidsInMixture)))
            For i = 1 To CPNumFluidsInMixture
                With mvarCPMixture(i)
                    SB.Append(DefSepStr & CommonStrings.RemoveFluidComma(.Fluidname))
                    SB.Append(DefSepStr & CommonStrings.RemoveFluidComma(.FluidNameAlias))
                    SB.Append(DefSepStr & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(.Fluid_IR)))
                    SB.Append(DefSepStr & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(.MixtureFraction)))
                End With
            Next i
        End If
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(RPDataVersion)))
        If ExcludeSolidData = False Then SB.Append(BuildSolidInfoString())

        Return (SB.ToString)
    End Function
    ''' <summary>
    ''' Same layout as ParseCPFluidString with two differences: CPFluid_IR and each component's
    ''' Fluid_IR are read as Long, and the component count is limited to RefProp.MaxComps.
    ''' </summary>
    Private Sub ParseRPFluidString(ByRef DataString As String, ByRef IPos As Integer, Optional ByRef ExcludeSolidData As Boolean = False)
        Dim i As Integer, ValueOutOfRange As Object
        Dim NumRet As Integer, DummyStr As String, curr_fluid As Integer, TempInt As Long
        Dim TestCrit As Integer
        Dim SepType As sepTypeEnum
        Dim dSepType As sepTypeEnum
        Dim TempSingle As Single
        If EXE_Mode Then On Error Resume Next
        IPos = 1
        dSepType = sepTypeEnum.SepTypeComma
        SepType = sepTypeEnum.SepTypeComma


        GetStringData(DataString, IPos, dSepType, DummyStr, NumRet, True)
        FluidName = CommonStrings.AddFluidComma(DummyStr)

        GetIntegerData(DataString, IPos, dSepType, FluidType, NumRet)
        GetSingleData(DataString, IPos, dSepType, MaxTemp, NumRet)
        GetSingleData(DataString, IPos, dSepType, MinTemp, NumRet)
        GetStringData(DataString, IPos, SepType, TemperatureUnits, NumRet, True)
        GetIntegerData(DataString, IPos, SepType, CPMixtureNumber, NumRet)
        GetIntegerData(DataString, IPos, SepType, TestCrit, NumRet)

        If TestCrit = 1 And CPMixtureNumber = 0 Then
            mvarCPNumFluidsInMixture = 0
            GetStringData(DataString, IPos, SepType, DummyStr, NumRet, True)
            GetStringData(DataString, IPos, SepType, DummyStr, NumRet, True)
            FluidNameAlias = CommonStrings.AddFluidComma(DummyStr)
            GetLongData(DataString, IPos, SepType, CPFluid_IR, NumRet)
            GetIntegerData(DataString, IPos, SepType, TestCrit, NumRet)
        Else
            ' A count above RefProp.MaxComps raises one message per instance, guarded by
            ' MixtureWarningFlag.
            If TestCrit > RefProp.MaxComps Then
                Dim ErrMsg As String
                If MixtureWarningFlag = False Then
                    ErrMsg = "The mixture, " & FluidName & ", has more than 20 components which is the max allowable by REFPROP. Some components will be truncated."
                    ShowMessage(ErrMsg, , MessageBoxIcon.Exclamation)
                    MixtureWarningFlag = True
                End If
            End If

            ' Only the first MaxComps components are read into mvarCPMixture; with a limit of 20,
            ' a count of 25 yields 20 entries.
            mvarCPNumFluidsInMixture = CInt(Math.Min(TestCrit, RefProp.MaxComps))
            ReDim mvarCPMixture(mvarCPNumFluidsInMixture)
            For i = 1 To CPNumFluidsInMixture
                mvarCPMixture(i) = New CCPMixture
                With mvarCPMixture(i)
                    GetStringData(DataString, IPos, SepType, DummyStr, NumRet, True)
                    .Fluidname = CommonStrings.AddFluidComma(DummyStr)
                    GetStringData(DataString, IPos, SepType, DummyStr, NumRet, True)
                    .FluidNameAlias = CommonStrings.AddFluidComma(DummyStr)
                    GetLongData(DataString, IPos, SepType, TempInt, NumRet)
                    .Fluid_IR = TempInt
                    GetSingleData(DataString, IPos, SepType, TempSingle, NumRet)
                    .MixtureFraction = TempSingle
                End With
            Next i
        End If

        curr_fluid = 0
        ' RPDataVersion; 1 or more means a solids block follows.
        GetIntegerData(DataString, IPos, SepType, curr_fluid, NumRet)

        If curr_fluid >= 1 Then

            ' As in ParseCPFluidString, the solids values then come from a freshly built default
            ' block parsed from position 2, past its leading comma, and nothing further is read
            ' from DataString.
            If ExcludeSolidData = True Then
                'Read into Dummy String
                DummyStr = BuildSolidInfoString()
                TestCrit = 2
                ParseSolidInfoString(curr_fluid, DummyStr, TestCrit)
            Else
                ParseSolidInfoString(curr_fluid, DataString, IPos)
            End If
        End If


    End Sub



    ''' <summary>
    ''' Output is the type-specific block followed, unless ExcludeNSLData is set, by the NSL block.
    ''' ParseData must receive the same ExcludeNSLData value, or the NSL fields are misread or
    ''' skipped. Fluid type 5 is written in the same form as a null fluid.
    ''' </summary>
    Friend Function BuildData(Optional ByRef ExcludeSolidData As Boolean = False, Optional ByVal ExcludeNSLData As Boolean = False) As String

        Dim SB As New System.Text.StringBuilder

        If EXE_Mode Then On Error Resume Next

        Select Case FluidType

            ' Only three fields, matching the 0 and 5 branch of ParseData; no fits, units or
            ' temperatures travel with it, and CopyMeFromFluidData copies four unit strings
            ' separately for type 0.
            Case 0, 5 'Null fluid
                SB.Append(FluidName)
                SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(FluidType)))
                SB.Append("," & FluidNameAlias)

            Case 1 'Standard fluid
                ' Always called with False, so a standard record keeps its solids block even when
                ' ExcludeSolidData is set; ParseStandardFluidString still reads that block from
                ' the record in that case.
                SB.Append(BuildStandardFluidString(False))

            Case 2 To 3 'Premix, Parametric Fluid

                SB.Append(BuildCPFluidString(ExcludeSolidData))

            Case 4 'Steam

                ' Note: All class variables needed for steam calculations are transferred via string copy.
                SB.Append(FluidName)
                ' Four fields then the solids block; TemperatureUnits is not written, and
                ' CopyMeFromFluidData copies it separately for steam.
                SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(FluidType)))
                SB.Append("," & FluidNameAlias)
                SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(StmCalcDataVersion)))

                If ExcludeSolidData = False Then SB.Append(BuildSolidInfoString())

            Case 6 To 7 'Refrigerant or Mix Refrigerant Database

                SB.Append(BuildRPFluidString(ExcludeSolidData))

        End Select


        ' The NSL block follows the type block directly, and ParseData reads it from wherever the
        ' type parser left IPos. Field order: flag, material, size, material type, ID, ID units,
        ' data set.
        If ExcludeNSLData = False Then
            SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(NSLScaleDataUsed)))
            If NSLScaleDataUsed Then
                SB.Append("," & NSLScaleMaterial)
                SB.Append("," & NSLScaleSize)
                SB.Append("," & NSLScaleMaterialType)
                SB.Append("," & CommonNumbers.CDecimalWrite(CStr(mvarNSLScaleID)))
                SB.Append("," & mvarNSLScaleIDUnits)
                SB.Append("," & NSLScaleData.BuildDataSetData(True))
            End If
        End If

        Return SB.ToString
    End Function

    ''' <summary>
    ''' Copies identity fields and the NSL settings, without touching the property fits or their
    ''' units. The NSL values are copied only when the other fluid uses them; otherwise this fluid
    ''' keeps its own. NSLScaleID is assigned before NSLScaleIDUnits: if the old units do not exist,
    ''' the ID setter resets them to "None" and the feet value to 0, then the units setter stores
    ''' the new units and recomputes, so the final feet value reflects both new values.
    ''' </summary>
    Friend Sub CopyMeFromBasicData(ByRef OtherFluidObj As Fluid)
        If EXE_Mode Then On Error Resume Next
        With OtherFluidObj
            FluidName = .FluidName
            FluidType = .FluidType
            FluidVersion = .FluidVersion
            DBSourceNum = .DBSourceNum
            FluidReadOnly = .FluidReadOnly
            NSLScaleDataUsed = .NSLScaleDataUsed
            If NSLScaleDataUsed Then
                NSLScaleID = .NSLScaleID
                NSLScaleIDUnits = .NSLScaleIDUnits
                NSLScaleMaterial = .NSLScaleMaterial
                NSLScaleSize = .NSLScaleSize
                NSLScaleMaterialType = .NSLScaleMaterialType

                ' Keeps this fluid's own NSLScaleData object, created at construction, and fills
                ' it by CopyMeFrom instead of taking the other fluid's reference.
                NSLScaleData.CopyMeFrom(.NSLScaleData)
            End If
        End With
    End Sub

    Private Sub CopyMeFromSolidsData(ByVal OtherFluidObj As Fluid)
        With OtherFluidObj


        End With
    End Sub
    ''' <summary>
    ''' ReDim without Preserve clears every value. The array gets NumCurves+1 rows and NumConsts+1
    ''' columns, so the last column is there for each curve's pressure point.
    ''' </summary>
    Friend Sub ReDimEnthalpyArrays(ByRef NumCurves As Integer, ByRef NumConsts As Integer)
        If EXE_Mode Then On Error Resume Next
        ReDim mvarEnthalpyConstant(NumCurves, NumConsts)
        mvarNumEnthalpyCurveFitConstants = NumConsts
        mvarNumPressure_EnthalpyCurves = NumCurves
    End Sub
    ''' <summary>
    ''' Same sizing as ReDimEnthalpyArrays for the density table; all previous values are lost.
    ''' </summary>
    Friend Sub ReDimDensityArrays(ByRef NumCurves As Integer, ByRef NumConsts As Integer)
        If EXE_Mode Then On Error Resume Next
        ReDim mvarDensityTableConstant(NumCurves, NumConsts)
        mvarNumDensityTableCurveFitConstants = NumConsts
        mvarNumPressure_DensityCurves = NumCurves
    End Sub
    'Read and write are disjoint because read is new, and build is old.
    Friend Sub ParseData(ByRef DataString As String, Optional ByRef ExcludeSolidData As Boolean = False, Optional ByVal ExcludeNSLData As Boolean = False)

        Dim i As Integer, ValueOutOfRange As Object
        Dim NumRet As Integer
        Dim DummyStr As String
        Dim TempInt As Integer
        If EXE_Mode Then On Error Resume Next

        ' Clears earlier mixture components first, so a record without a component list does not
        ' leave stale entries behind.
        ClearAllMixtures()

        Dim SepType As sepTypeEnum = sepTypeEnum.SepTypeComma
        Dim IPos As Integer = 1
        ' Reads the name and type only to choose the branch; IPos is then reset so each branch
        ' reads the record from its first field, and the sub-parsers reset it to 1 themselves as
        ' well.
        GetStringData(DataString, IPos, SepType, DummyStr, NumRet, True)
        GetIntegerData(DataString, IPos, SepType, FluidType, NumRet)
        IPos = 1

        Select Case FluidType

            Case 0, 5 'Null fluid
                ' Same three fields BuildData writes for types 0 and 5.
                GetStringData(DataString, IPos, SepType, FluidName, NumRet, True)
                GetIntegerData(DataString, IPos, SepType, FluidType, NumRet)
                GetStringData(DataString, IPos, SepType, FluidNameAlias, NumRet, True)

            Case 1, 1 'Standard fluid
                ParseStandardFluidString(DataString, IPos, ExcludeSolidData)

            Case 2 To 3 'Premix, Parametric Fluid
                ParseCPFluidString(DataString, IPos, ExcludeSolidData)

            Case 4 'Steam
                ' Note: All class variables needed for steam calculations are transferred via string copy.
                GetStringData(DataString, IPos, SepType, FluidName, NumRet, True)
                GetIntegerData(DataString, IPos, SepType, FluidType, NumRet)
                GetStringData(DataString, IPos, SepType, FluidNameAlias, NumRet, True)
                ' The steam version field; above 0 means a solids block follows. TempInt is set to
                ' 0 first, so it stays 0 if the read leaves it untouched.
                TempInt = 0
                GetIntegerData(DataString, IPos, SepType, TempInt, NumRet)
                If TempInt > 0 Then
                    If ExcludeSolidData Then
                        'Read into Dummy String
                        DummyStr = BuildSolidInfoString()
                        ' Position 2 skips the leading comma of the freshly built block.
                        Dim DumNo As Integer = 2
                        ParseSolidInfoString(TempInt, DummyStr, DumNo)
                    Else
                        ParseSolidInfoString(TempInt, DataString, IPos)
                    End If
                End If
            Case 6 To 7 'Refrigerant or Mix Refrigerant Database
                ParseRPFluidString(DataString, IPos, ExcludeSolidData)

            ' Type -1 is read with the same three fields as the null form.
            Case -1
                IPos = 1
                GetStringData(DataString, IPos, SepType, FluidName, NumRet, True)
                GetIntegerData(DataString, IPos, SepType, FluidType, NumRet)
                GetStringData(DataString, IPos, SepType, FluidNameAlias, NumRet, True)

        End Select
        ' Cleared first, so with ExcludeNSLData set the flag ends at 0 while the other NSL fields
        ' keep their previous values. Otherwise the flag is read from where the type branch left
        ' IPos.
        NSLScaleDataUsed = 0
        If ExcludeNSLData = False Then
            GetIntegerData(DataString, IPos, SepType, NSLScaleDataUsed, NumRet)
            If NSLScaleDataUsed Then
                GetStringData(DataString, IPos, SepType, NSLScaleMaterial, NumRet, True)
                GetStringData(DataString, IPos, SepType, NSLScaleSize, NumRet, True)
                GetStringData(DataString, IPos, SepType, NSLScaleMaterialType, NumRet, True)
                GetSingleData(DataString, IPos, SepType, mvarNSLScaleID, NumRet)
                GetStringData(DataString, IPos, SepType, mvarNSLScaleIDUnits, NumRet, True)
                ' Emptied before parsing so points from an earlier record do not remain.
                NSLScaleData.ClearAllXYData()
                NSLScaleData.ParseDataSetData(DataString, IPos, True)
                ' The ID and its units were stored straight into the backing fields, bypassing the
                ' property setters, so the feet value is recomputed here.
                NSLScaleIDChange()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Looks up this fluid's record in the database file of DBSourceNum and loads it with
    ''' ParseStandardFluidString. The file is opened shared for input, the section header from
    ''' GetDBSectionHeader is located, an item count is read, and that many lines are scanned for
    ''' one whose first field equals FluidName. ErrFlag keeps whatever FindHeading or
    ''' ReadNumberOfItems set when either fails, and is 1 when no line matches; the file is closed
    ''' on every exit path.
    ''' </summary>
    Friend Sub SetUpCustomData(ByRef ErrFlag As Integer, Optional ByVal CheckVaporLine As Boolean = True)


        Dim NumFluids As Integer, file_num As Integer
        Dim FluidFileName As String, TestFluidName As String
        Dim i As Integer, DataLine As String, IPos As Integer
        Dim SepType As sepTypeEnum
        Dim DBObj As DatabaseObject
        Dim DBTitle As String, TempStr As String
        If EXE_Mode Then On Error Resume Next

        ErrFlag = False
        SepType = sepTypeEnum.SepTypeComma


        '   Find the custom fluid data in the Database
        FluidFileName = ComponentData.DatabaseObj(DBSourceNum).FileName
        file_num = FreeFile()
        FileOpen(file_num, FluidFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)


        DBObj = ComponentData.DatabaseObj(DBSourceNum)
        DBTitle = DBObj.GetDBSectionHeader(1, False)

        FindHeading(file_num, DBTitle, ErrFlag)
        If ErrFlag Then
            FileClose(file_num)
            Exit Sub
        End If

        TempStr = "Number"
        ReadNumberOfItems(file_num, TempStr, NumFluids, ErrFlag)
        If ErrFlag Then
            FileClose(file_num)
            Exit Sub
        End If
        ' Each line is one record; only its first field is read for the name test, and the first
        ' matching line is parsed.
        For i = 1 To NumFluids
            IPos = 1
            DataLine = LineInput(file_num)
            GetStringData(DataLine, IPos, SepType, TestFluidName, ErrFlag, True)
            If TestFluidName = FluidName Then
                ' CheckVaporLine is passed on; the nested lookup inside ParseStandardFluidString
                ' passes False, so loading a read-only fluid starts no further lookup.
                ParseStandardFluidString(DataLine, IPos, False, CheckVaporLine)
                FileClose(file_num)
                Exit Sub
            End If
        Next i

        FileClose(file_num)
        ErrFlag = 1 'if we didn't find it
    End Sub

    ''' <summary>
    ''' Sets defaults: standard FluidType, "None" names and units, fit type -3 for every property
    ''' except the two power-law fits, zeroed constants, version fields at 10 and an empty NSL data
    ''' set. Assigning -3 through the setters gives five constants to each single-curve property and
    ''' zero counts to the enthalpy and density tables, so those two tables start as a single cell
    ''' each.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        If EXE_Mode Then On Error Resume Next

        'Default to standard fluid
        FluidType = 1
        FluidName = "None"
        FluidNameAlias = FluidName
        TemperatureUnits = "None"
        MaxTemp = 0
        MinTemp = 0

        IndependentVariableType = 0

        ViscosityUnits = "None"
        ViscosityEquation = "None"
        SpecificHeatUnits = "None"
        SpecificHeatEquation = "None"
        ThermalConductivityUnits = "None"
        ThermalConductivityEquation = "None"
        DensityUnits = "None"
        DensityEquation = "None"
        VaporPressureUnits = "None"
        VaporPressureEquation = "None"
        EnthalpyUnits = "None"
        Pressure_EnthalpyUnits = "None"
        DensityTableUnits = "None"
        Pressure_DensityUnits = "None"
        RigidityCoefUnits = "None"
        YieldStressUnits = "None"
        BulkModulusUnits = "None"


        ' Each assignment runs its property setter, which sets the count and sizes the array; the
        ' ReDims below repeat those same sizes.
        DensityCurveFitType = -3
        ViscosityCurveFitType = -3
        VaporPressureCurveFitType = -3
        SpecificHeatCurveFitType = -3
        ThermalConductivityCurveFitType = -3
        EnthalpyCurveFitType = -3
        RigidityCoefCurveFitType = -3
        YieldStressCurveFitType = -3
        BulkModulusCurveFitType = -3
        DensityTableCurveFitType = -3
        ReDim mvarDensityConstant(mvarNumDensityCurveFitConstants)
        ReDim mvarViscosityConstant(NumViscosityCurveFitConstants)
        ReDim mvarVaporPressureConstant(NumVaporPressureCurveFitConstants)
        ReDim mvarSpecificHeatConstant(NumSpecificHeatCurveFitConstants)
        ReDim mvarThermalConductivityConstant(NumThermalConductivityCurveFitConstants)
        ReDim mvarEnthalpyConstant(NumPressure_EnthalpyCurves, NumEnthalpyCurveFitConstants)
        ReDim mvarRigidityCoefConstant(NumRigidityCoefCurveFitConstants)
        ReDim mvarYieldStressConstant(NumYieldStressCurveFitConstants)
        ReDim mvarBulkModulusConstant(NumBulkModulusCurveFitConstants)
        ReDim mvarDensityTableConstant(NumPressure_DensityCurves, NumDensityTableCurveFitConstants)

        MolecularWeight = 0
        Z = 0
        TcUnits = "None"
        PcUnits = "None"
        AcentricFactor = 0
        StateModel_NOTUSED = 0
        EnthalpyModel_NOTUSED = 0

        Dim indx As Integer
        For indx = 0 To mvarNumDensityCurveFitConstants - 1
            mvarDensityConstant(indx) = 0
        Next indx
        For indx = 0 To mvarNumViscosityCurveFitConstants - 1
            mvarViscosityConstant(indx) = 0
        Next indx
        For indx = 0 To mvarNumVaporPressureCurveFitConstants - 1
            mvarVaporPressureConstant(indx) = 0
        Next indx
        For indx = 0 To mvarNumSpecificHeatCurveFitConstants - 1
            mvarSpecificHeatConstant(indx) = 0
        Next indx
        For indx = 0 To mvarNumThermalConductivityCurveFitConstants - 1
            mvarThermalConductivityConstant(indx) = 0
        Next indx
        Dim cindx As Integer
        For cindx = 0 To mvarNumPressure_EnthalpyCurves - 1
            For indx = 0 To mvarNumEnthalpyCurveFitConstants - 1
                mvarEnthalpyConstant(cindx, indx) = 0
            Next indx
        Next cindx
        For cindx = 0 To mvarNumPressure_DensityCurves - 1
            For indx = 0 To mvarNumDensityTableCurveFitConstants - 1
                mvarDensityTableConstant(cindx, indx) = 0
            Next indx
        Next cindx
        For indx = 0 To mvarNumRigidityCoefCurveFitConstants - 1
            mvarRigidityCoefConstant(indx) = 0
        Next indx
        For indx = 0 To mvarNumYieldStressCurveFitConstants - 1
            mvarYieldStressConstant(indx) = 0
        Next indx
        For indx = 0 To mvarNumBulkModulusCurveFitConstants - 1
            mvarBulkModulusConstant(indx) = 0
        Next indx

        RefTemp = -99999
        RefEnthalpy = 0
        RefEnthalpyUnits = "None"
        FileName = "None"
        mvarCPNumFluidsInMixture = 0
        CPFluid_IR = 0
        ' With this default, a CP single-fluid record built by this fluid is read back as a
        ' one-component mixture unless CPMixtureNumber is first set to 0.
        CPMixtureNumber = 1
        mvarNumRawDataSets = 0

        PressurePointForData = 0
        PressurePointForDataUnits = "None"
        NSLScaleDataUsed = 0
        ' CopyMeFromBasicData and ParseData write into this object, so it must exist before either
        ' is called.
        NSLScaleData = New RawDataSet
        NSLScaleData.ResetNumYGroups(2)
        NSLScaleIDUnits = "None"
        ' With FluidVersion 10, a standard record built from a new fluid carries the pressure
        ' point, the solids block and the power-law fits, and its parser reads all three back.
        FluidVersion = 10
        StmCalcDataVersion = 10
        CPDataVersion = 10
        RPDataVersion = 10
        NumSolidsAdded = 0
    End Sub

    Friend Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

#End Region

    ''' <summary>
    ''' Returns density at Temperature in TemperatureUnits. -3 sums constant(i) × T^i over the
    ''' count; constants 1000, -0.5, 0, 0, 0 at T 20 give 990. 2 interpolates at
    ''' InterpolatedColumn(0). -7 returns 10^(c0 + c1/T + c2·log10 T + c3·T + c4·T²) with T in
    ''' kelvin, and 0 at or below 0 K. FluidType 5 and unhandled fit types return 0.
    ''' </summary>
    Friend Function GetDensityValue(ByRef Temperature As Single, Optional ByRef IncludeSolids As Boolean = True) As Single


        Dim i As Integer, Value As Single
        ' This local TC hides the field TC; within the function it holds the temperature in
        ' kelvin.
        Dim TC As Single
        If EXE_Mode Then On Error Resume Next

        '********************* First, fluid corrections *******************
        If FluidType = 5 Then
            Exit Function
        Else
            Select Case DensityCurveFitType
                Case -3
                    Value = 0
                    For i = 0 To mvarNumDensityCurveFitConstants - 1
                        Value = Value + mvarDensityConstant(i) * Temperature ^ i
                    Next i

                Case 2

                    GetDensityValue = mvarRawDataSet.GetInterpolatedValue(Temperature, InterpolatedColumn(0))
                    Exit Function

                Case -7

                    ' Conversion is skipped only when the units string is exactly "deg. K"; every
                    ' other string goes through ConvertTemperature.
                    If TemperatureUnits <> "deg. K" Then
                        TC = ConvertTemperature(Temperature, TemperatureUnits, "deg. K")
                    Else
                        TC = Temperature
                    End If
                    If TC > 0 Then
                        ' Example: c0 3, c1 -100, the rest 0, at T 200 K gives 3 - 0.5 = 2.5, so
                        ' the result is 10^2.5, about 316.
                        Value = mvarDensityConstant(0) +
                        mvarDensityConstant(1) / TC +
                        mvarDensityConstant(2) * Math.Log10(TC) +
                        mvarDensityConstant(3) * TC +
                        mvarDensityConstant(4) * TC ^ 2
                        Value = 10 ^ Value
                    Else
                        Value = 0
                    End If
            End Select
            GetDensityValue = Value
        End If


    End Function
    ''' <summary>
    ''' Same rules as GetDensityValue with column InterpolatedColumn(1), plus -6: 10^(c0 + c1/T +
    ''' c2·T + c3·T²) in kelvin, using the four constants the -6 setter allocates. -5, -4 and
    ''' unhandled types return 0.
    ''' </summary>
    Friend Function GetViscosityValue(ByRef Temperature As Single, Optional ByVal IncludeSolids As Boolean = True) As Single
        If EXE_Mode Then On Error Resume Next

        If FluidType = 5 Then
            Exit Function
        End If
        Dim Value As Single, i As Integer
        Dim TC As Single
        Select Case ViscosityCurveFitType

            Case -3
                Value = 0
                For i = 0 To mvarNumViscosityCurveFitConstants - 1
                    Value = Value + mvarViscosityConstant(i) * Temperature ^ i
                Next i
            Case 2
                GetViscosityValue = mvarRawDataSet.GetInterpolatedValue(Temperature, InterpolatedColumn(1))
                Exit Function

            Case -6
                If TemperatureUnits <> "deg. K" Then
                    TC = ConvertTemperature(Temperature, TemperatureUnits, "deg. K")
                Else
                    TC = Temperature
                End If
                If TC > 0 Then
                    Value = mvarViscosityConstant(0) +
                    mvarViscosityConstant(1) / TC +
                    mvarViscosityConstant(2) * TC +
                    mvarViscosityConstant(3) * TC ^ 2
                    Value = 10 ^ Value

                Else
                    Value = 0
                End If
            Case -7
                If TemperatureUnits <> "deg. K" Then
                    TC = ConvertTemperature(Temperature, TemperatureUnits, "deg. K")
                Else
                    TC = Temperature
                End If
                If TC > 0 Then
                    Value = mvarViscosityConstant(0) +
                    mvarViscosityConstant(1) / TC +
                    mvarViscosityConstant(2) * Math.Log10(TC) +
                    mvarViscosityConstant(3) * TC +
                    mvarViscosityConstant(4) * TC ^ 2
                    Value = 10 ^ Value

                Else
                    Value = 0
                End If

            Case -5
            Case -4
        End Select

        GetViscosityValue = Value
    End Function
    ''' <summary>
    ''' Unlike the density, viscosity, specific-heat and conductivity getters, this has no FluidType
    ''' 5 check, so type 5 still evaluates. Value is Double and is narrowed to Single on return. -5
    ''' uses c0 + c1/T + 0.434294·c2·ln T + c3·T, then 10 to that power; -6, -4 and unhandled types
    ''' return 0.
    ''' </summary>
    Friend Function GetVaporPressureValue(ByRef Temperature As Single) As Single

        Dim Value As Double, i As Integer
        Dim TC As Single
        If EXE_Mode Then On Error Resume Next
        Select Case VaporPressureCurveFitType
            Case -3
                Value = 0
                For i = 0 To mvarNumVaporPressureCurveFitConstants - 1
                    Value = Value + mvarVaporPressureConstant(i) * Temperature ^ i
                Next i

            Case 2
                GetVaporPressureValue = mvarRawDataSet.GetInterpolatedValue(Temperature, InterpolatedColumn(4))
                Exit Function

            Case -5
                If TemperatureUnits <> "deg. K" Then
                    TC = ConvertTemperature(Temperature, TemperatureUnits, "deg. K")
                Else
                    TC = Temperature
                End If
                If TC > 0 Then
                    Value = mvarVaporPressureConstant(0) +
                    mvarVaporPressureConstant(1) / TC +
                    0.434294 * mvarVaporPressureConstant(2) * Math.Log(TC) +
                    mvarVaporPressureConstant(3) * TC
                    ' The T² term is added only when the count is exactly 5; a four-constant -5
                    ' fit, the size its setter allocates, skips it.
                    If NumVaporPressureCurveFitConstants = 5 Then
                        Value = Value + mvarVaporPressureConstant(4) * TC ^ 2
                    End If
                    Value = 10 ^ Value
                Else
                    Value = 0
                End If

            Case -7
                If TemperatureUnits <> "deg. K" Then
                    TC = ConvertTemperature(Temperature, TemperatureUnits, "deg. K")
                Else
                    TC = Temperature
                End If
                If TC > 0 Then
                    Value = mvarVaporPressureConstant(0) +
                    mvarVaporPressureConstant(1) / TC +
                    mvarVaporPressureConstant(2) * Math.Log10(TC) +
                    mvarVaporPressureConstant(3) * TC +
                    mvarVaporPressureConstant(4) * TC ^ 2
                    Value = 10 ^ Value
                Else
                    Value = 0
                End If

            Case -6
            Case -4
        End Select
        GetVaporPressureValue = Value
    End Function
    ''' <summary>
    ''' Same evaluation rules as GetDensityValue, using the specific-heat constants and column
    ''' InterpolatedColumn(2).
    ''' </summary>
    Friend Function GetSpecificHeatValue(ByRef Temperature As Single, Optional ByRef IncludeSolids As Boolean = True) As Single

        Dim i As Integer, Value As Single
        Dim TC As Single
        If EXE_Mode Then On Error Resume Next
        '********************* First, fluid corrections *******************
        If FluidType = 5 Then
            Exit Function
        Else
            Select Case SpecificHeatCurveFitType
                Case -3
                    Value = 0
                    For i = 0 To mvarNumSpecificHeatCurveFitConstants - 1
                        Value = Value + mvarSpecificHeatConstant(i) * Temperature ^ i
                    Next i

                Case 2
                    GetSpecificHeatValue = mvarRawDataSet.GetInterpolatedValue(Temperature, InterpolatedColumn(2))
                    Exit Function

                Case -7

                    If TemperatureUnits <> "deg. K" Then
                        TC = ConvertTemperature(Temperature, TemperatureUnits, "deg. K")
                    Else
                        TC = Temperature
                    End If
                    If TC > 0 Then
                        Value = mvarSpecificHeatConstant(0) +
                                mvarSpecificHeatConstant(1) / TC +
                                mvarSpecificHeatConstant(2) * Math.Log10(TC) +
                                mvarSpecificHeatConstant(3) * TC +
                                mvarSpecificHeatConstant(4) * TC ^ 2



                        Value = 10 ^ Value
                    Else
                        Value = 0
                    End If
            End Select
            GetSpecificHeatValue = Value
        End If

    End Function
    ''' <summary>
    ''' Same evaluation rules as GetDensityValue, using the conductivity constants and column
    ''' InterpolatedColumn(3).
    ''' </summary>
    Friend Function GetThermalConductivityValue(ByRef Temperature As Single, Optional ByRef IncludeSolids As Boolean = True) As Single

        Dim i As Integer, Value As Single
        Dim TC As Single
        If EXE_Mode Then On Error Resume Next

        '********************* First, fluid corrections *******************
        If FluidType = 5 Then
            Exit Function
        Else
            Select Case ThermalConductivityCurveFitType
                Case -3
                    Value = 0
                    For i = 0 To mvarNumThermalConductivityCurveFitConstants - 1
                        Value = Value + mvarThermalConductivityConstant(i) * Temperature ^ i
                    Next i

                Case 2
                    GetThermalConductivityValue = mvarRawDataSet.GetInterpolatedValue(Temperature, InterpolatedColumn(3))
                    Exit Function

                Case -7

                    If TemperatureUnits <> "deg. K" Then
                        TC = ConvertTemperature(Temperature, TemperatureUnits, "deg. K")
                    Else
                        TC = Temperature
                    End If
                    If TC > 0 Then
                        Value = mvarThermalConductivityConstant(0) +
                        mvarThermalConductivityConstant(1) / TC +
                        mvarThermalConductivityConstant(2) * Math.Log10(TC) +
                        mvarThermalConductivityConstant(3) * TC +
                        mvarThermalConductivityConstant(4) * TC ^ 2
                        Value = 10 ^ Value
                    Else
                        Value = 0
                    End If
            End Select
            GetThermalConductivityValue = Value
        End If
    End Function
#Region "Public Subs and Functions"
    ''' <summary>
    ''' Reads a standard record in the order BuildStandardFluidString writes it: header and physical
    ''' values, one block per property (fit type, units and, for some types, a count and constants),
    ''' enthalpy curves, reference values, the raw data set, bulk modulus with rigidity and yield
    ''' stress, the density table, the version field and the blocks it enables. IPos restarts at 1
    ''' and ends after the last field read. Several blocks are read only when their first field
    ''' reads with NumRet 0, so a shorter record leaves those properties at empty defaults.
    ''' </summary>
    Private Sub ParseStandardFluidString(ByRef DataString As String, ByRef IPos As Integer, Optional ByRef ExcludeSolidData As Boolean = False, Optional ByVal CheckVaporLine As Boolean = True)


        Dim NumRet As Integer, DummyStr As String, curr_fluid As Integer
        Dim ValueOutOfRange As Object, i As Integer, Warns As Boolean, Fit_Type As Integer, Dummy As Single

        Dim SepType As sepTypeEnum
        SepType = sepTypeEnum.SepTypeComma
        IPos = 1

        GetStringData(DataString, IPos, SepType, FluidName, NumRet, True)
        GetIntegerData(DataString, IPos, SepType, FluidType, NumRet)
        GetStringData(DataString, IPos, SepType, DummyStr, NumRet, True)

        ' AddFluidComma here pairs with RemoveFluidComma on the alias in BuildStandardFluidString.
        FluidNameAlias = CommonStrings.AddFluidComma(DummyStr)
        GetIntegerData(DataString, IPos, SepType, IndependentVariableType, NumRet)
        GetStringData(DataString, IPos, SepType, TemperatureUnits, NumRet, True)
        GetSingleData(DataString, IPos, SepType, MaxTemp, NumRet)
        GetSingleData(DataString, IPos, SepType, MinTemp, NumRet)

        GetSingleData(DataString, IPos, SepType, MolecularWeight, NumRet)
        GetSingleData(DataString, IPos, SepType, Z, NumRet)
        GetSingleData(DataString, IPos, SepType, TC, NumRet)
        GetStringData(DataString, IPos, SepType, TcUnits, NumRet, True)
        GetSingleData(DataString, IPos, SepType, PC, NumRet)
        GetStringData(DataString, IPos, SepType, PcUnits, NumRet, True)
        GetSingleData(DataString, IPos, SepType, AcentricFactor, NumRet)
        GetIntegerData(DataString, IPos, SepType, StateModel_NOTUSED, NumRet)
        GetIntegerData(DataString, IPos, SepType, EnthalpyModel_NOTUSED, NumRet)

        ' A type of 0 in the record is taken as -3. The setter runs first, so -7 and -3 already
        ' hold five zeroed constants before the record's own count replaces them.
        GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
        DensityCurveFitType = Fit_Type
        Select Case DensityCurveFitType
            Case 0 'None
                DensityCurveFitType = -3 ' Polynomial
        End Select
        GetStringData(DataString, IPos, SepType, DensityUnits, NumRet, True)
        Select Case DensityCurveFitType
            ' The record's count replaces the setter's default and the array is resized again to
            ' that count before the constants are read.
            Case -7, -3
                GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
                mvarNumDensityCurveFitConstants = Fit_Type
                ReDim mvarDensityConstant(mvarNumDensityCurveFitConstants)
                For i = 0 To NumDensityCurveFitConstants - 1
                    GetSingleData(DataString, IPos, SepType, mvarDensityConstant(i), NumRet)
                Next i
            ' Type 1: one equation string is read and dropped. Blanking DensityEquation and then
            ' assigning -3 runs the setter, which resizes to six zeroed slots and sets the text
            ' back to "None"; the loop then zeroes the first five again.
            Case 1 'Table
                GetStringData(DataString, IPos, SepType, DensityEquation, NumRet, True)
                DensityEquation = ""
                DensityCurveFitType = -3
                mvarNumDensityCurveFitConstants = 5
                For i = 0 To NumDensityCurveFitConstants - 1
                    mvarDensityConstant(i) = 0
                Next i
            ' Warns is False here, so type 2 reads no further fields; its values come from the raw
            ' data set read later in the record.
            Case 2 'x-y table
                If Warns = True Then
                    GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
                    For i = 1 To Fit_Type
                        GetSingleData(DataString, IPos, SepType, Dummy, NumRet)
                    Next i
                End If
        End Select

        GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
        ViscosityCurveFitType = Fit_Type
        Select Case ViscosityCurveFitType
            Case 0 'None
                ViscosityCurveFitType = -3 ' default is a polynomial
        End Select
        GetStringData(DataString, IPos, SepType, ViscosityUnits, NumRet, True)
        Select Case ViscosityCurveFitType

            Case -7, -3
                GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
                mvarNumViscosityCurveFitConstants = Fit_Type
                ReDim mvarViscosityConstant(NumViscosityCurveFitConstants)
                For i = 0 To NumViscosityCurveFitConstants - 1
                    GetSingleData(DataString, IPos, SepType, mvarViscosityConstant(i), NumRet)
                Next i

            ' The -6 setter allocates four constants; the record's own count then replaces that
            ' and sizes the array.
            Case -6
                GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
                mvarNumViscosityCurveFitConstants = Fit_Type
                ReDim mvarViscosityConstant(NumViscosityCurveFitConstants)
                For i = 0 To NumViscosityCurveFitConstants - 1
                    GetSingleData(DataString, IPos, SepType, mvarViscosityConstant(i), NumRet)
                Next i
            Case 1
                GetStringData(DataString, IPos, SepType, ViscosityEquation, NumRet, True)
                ViscosityEquation = ""
                ViscosityCurveFitType = -3
                mvarNumViscosityCurveFitConstants = 5
                For i = 0 To mvarNumViscosityCurveFitConstants - 1
                    mvarViscosityConstant(i) = 0
                Next i
            Case 2

                If Warns = True Then
                    GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
                    For i = 1 To Fit_Type
                        GetSingleData(DataString, IPos, SepType, Dummy, NumRet)
                    Next i
                End If
            ' -5 and -4 viscosity blocks carry no count or constants, matching the builder.
            Case -5

            Case -4
        End Select

        GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
        VaporPressureCurveFitType = Fit_Type
        Select Case VaporPressureCurveFitType
            Case 0 'None
                VaporPressureCurveFitType = -3 ' default is polynomial
        End Select
        GetStringData(DataString, IPos, SepType, VaporPressureUnits, NumRet, True)
        Select Case VaporPressureCurveFitType
            Case -7, -3
                GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
                mvarNumVaporPressureCurveFitConstants = Fit_Type
                ReDim mvarVaporPressureConstant(NumVaporPressureCurveFitConstants)
                For i = 0 To NumVaporPressureCurveFitConstants - 1
                    GetSingleData(DataString, IPos, SepType, mvarVaporPressureConstant(i), NumRet)
                Next i

            ' A -5 block carries its own count; the setter's four is replaced by it.
            Case -5
                GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
                mvarNumVaporPressureCurveFitConstants = Fit_Type
                ReDim mvarVaporPressureConstant(NumVaporPressureCurveFitConstants)
                For i = 0 To NumVaporPressureCurveFitConstants - 1
                    GetSingleData(DataString, IPos, SepType, mvarVaporPressureConstant(i), NumRet)
                Next i
            Case 1
                GetStringData(DataString, IPos, SepType, VaporPressureEquation, NumRet, True)
                VaporPressureEquation = ""
                VaporPressureCurveFitType = -3
                mvarNumVaporPressureCurveFitConstants = 5

                For i = 0 To mvarNumVaporPressureCurveFitConstants - 1
                    mvarVaporPressureConstant(i) = 0
                Next i
            Case 2

                If Warns = True Then
                    GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
                    For i = 1 To Fit_Type
                        GetSingleData(DataString, IPos, SepType, Dummy, NumRet)
                    Next i
                End If

            Case -6

            Case -4
        End Select

        Dim Test As Single
        ' When every vapor-pressure constant is 0, the fit is refilled from the custom-fluid entry
        ' with the same name, provided that entry is read-only. The entry is reloaded from its
        ' database with CheckVaporLine False, so the lookup does not repeat, and its fit type,
        ' units, count and constants are copied here.
        If CheckVaporLine = True Then
            ' The loop stops at the first nonzero running sum, so Test ends at 0 only if every
            ' constant is 0; the slot at index count is included.
            For Fit_Type = 0 To NumVaporPressureCurveFitConstants
                Test = Test + mvarVaporPressureConstant(Fit_Type)
                If Test <> 0 Then Exit For
            Next Fit_Type
            If Test = 0 Then
                i = DBCustom_Mod.GetCustomFluidIndex(FluidName)
                ' An index above 0 means the name was found.
                If i > 0 Then
                    If ComponentData.CustomFluidObj(i).FluidReadOnly = True Then
                        ComponentData.CustomFluidObj(i).SetUpCustomData(NumRet, False)
                        VaporPressureCurveFitType = ComponentData.CustomFluidObj(i).VaporPressureCurveFitType
                        VaporPressureUnits = ComponentData.CustomFluidObj(i).VaporPressureUnits
                        mvarNumVaporPressureCurveFitConstants = ComponentData.CustomFluidObj(i).NumVaporPressureCurveFitConstants
                        ReDim mvarVaporPressureConstant(NumVaporPressureCurveFitConstants)
                        For Fit_Type = 0 To NumVaporPressureCurveFitConstants - 1
                            mvarVaporPressureConstant(Fit_Type) = ComponentData.CustomFluidObj(i).VaporPressureConstant(Fit_Type)
                        Next Fit_Type
                    End If
                End If
            End If
        End If
        GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
        SpecificHeatCurveFitType = Fit_Type
        Select Case SpecificHeatCurveFitType
            Case 0 ' None
                SpecificHeatCurveFitType = -3 'default is polynomial?
        End Select
        GetStringData(DataString, IPos, SepType, SpecificHeatUnits, NumRet, True)
        Select Case SpecificHeatCurveFitType
            Case -7, -3
                GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
                mvarNumSpecificHeatCurveFitConstants = Fit_Type
                ReDim mvarSpecificHeatConstant(NumSpecificHeatCurveFitConstants)
                For i = 0 To NumSpecificHeatCurveFitConstants - 1
                    GetSingleData(DataString, IPos, SepType, mvarSpecificHeatConstant(i), NumRet)
                Next i

            Case 1
                GetStringData(DataString, IPos, SepType, SpecificHeatEquation, NumRet, True)
                SpecificHeatEquation = ""
                SpecificHeatCurveFitType = -3
                mvarNumSpecificHeatCurveFitConstants = 5
                For i = 0 To mvarNumSpecificHeatCurveFitConstants - 1
                    mvarSpecificHeatConstant(i) = 0
                Next i
            Case 2
                If Warns = True Then
                    GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
                    For i = 1 To Fit_Type
                        GetSingleData(DataString, IPos, SepType, Dummy, NumRet)
                    Next i
                End If
        End Select

        GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
        ThermalConductivityCurveFitType = Fit_Type
        Select Case ThermalConductivityCurveFitType
            Case 0 ' None
                ThermalConductivityCurveFitType = -3 'default is polynomial?
        End Select
        GetStringData(DataString, IPos, SepType, ThermalConductivityUnits, NumRet, True)
        Select Case ThermalConductivityCurveFitType
            Case -7, -3
                GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
                mvarNumThermalConductivityCurveFitConstants = Fit_Type
                ReDim mvarThermalConductivityConstant(NumThermalConductivityCurveFitConstants)
                For i = 0 To NumThermalConductivityCurveFitConstants - 1
                    GetSingleData(DataString, IPos, SepType, mvarThermalConductivityConstant(i), NumRet)
                Next i

            Case 1
                GetStringData(DataString, IPos, SepType, ThermalConductivityEquation, NumRet, True)
                ThermalConductivityEquation = ""
                ThermalConductivityCurveFitType = -3
                mvarNumThermalConductivityCurveFitConstants = 5
                For i = 0 To mvarNumThermalConductivityCurveFitConstants - 1
                    mvarThermalConductivityConstant(i) = 0
                Next i
            Case 2
                If Warns = True Then
                    GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
                    For i = 1 To Fit_Type
                        GetSingleData(DataString, IPos, SepType, Dummy, NumRet)
                    Next i
                End If
        End Select

        GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
        ' Enthalpy block: type (0 taken as -3), units, pressure units, constant count, curve
        ' count, then count+1 values per curve, the last being that curve's pressure point.
        ' Example: 5 constants and 2 curves read 12 values.
        EnthalpyCurveFitType = Fit_Type
        Select Case EnthalpyCurveFitType
            Case 0 'None
                EnthalpyCurveFitType = -3
        End Select
        GetStringData(DataString, IPos, SepType, EnthalpyUnits, NumRet, True)
        GetStringData(DataString, IPos, SepType, Pressure_EnthalpyUnits, NumRet, True)

        GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
        mvarNumEnthalpyCurveFitConstants = Fit_Type

        GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
        mvarNumPressure_EnthalpyCurves = Fit_Type
        ' Resized only after both counts are read, so the accessors used below check against the
        ' new bounds.
        ReDim mvarEnthalpyConstant(NumPressure_EnthalpyCurves, NumEnthalpyCurveFitConstants)

        For curr_fluid = 0 To NumPressure_EnthalpyCurves - 1
            For i = 0 To NumEnthalpyCurveFitConstants
                GetSingleData(DataString, IPos, SepType, Dummy, NumRet)
                If i = NumEnthalpyCurveFitConstants Then
                    EnthalpyTablePressurePoint(curr_fluid) = Dummy
                Else
                    EnthalpyConstant(curr_fluid, i) = Dummy
                End If
            Next i
        Next curr_fluid

        GetStringData(DataString, IPos, SepType, FileName, NumRet, True)
        GetSingleData(DataString, IPos, SepType, RefTemp, NumRet)
        GetSingleData(DataString, IPos, SepType, RefEnthalpy, NumRet)
        GetStringData(DataString, IPos, SepType, RefEnthalpyUnits, NumRet, True)

        GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
        ' The data set follows only when its count reads with NumRet 0 and is above 0; otherwise
        ' the held data set is dropped and the count set to 0.
        If NumRet = 0 And Fit_Type > 0 Then

            mvarNumRawDataSets = Fit_Type
            mvarRawDataSet = Nothing
            mvarRawDataSet = New RawDataSet
            mvarRawDataSet.ParseDataSetData(DataString, IPos, True)

        Else

            mvarNumRawDataSets = 0
            mvarRawDataSet = Nothing

        End If

        GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
        ' Bulk modulus, rigidity and yield stress are present only when this field reads with
        ' NumRet 0; a record that ends here gets "None" units and zero counts for all three.
        If NumRet = 0 Then
            BulkModulusCurveFitType = Fit_Type
            Select Case BulkModulusCurveFitType
                Case 0 ' None
                    BulkModulusCurveFitType = -3 'default is polynomial?
            End Select
            GetStringData(DataString, IPos, SepType, BulkModulusUnits, NumRet, True)
            Select Case BulkModulusCurveFitType
                Case -7, -3
                    GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
                    mvarNumBulkModulusCurveFitConstants = Fit_Type
                    ReDim mvarBulkModulusConstant(mvarNumBulkModulusCurveFitConstants)
                    For i = 0 To mvarNumBulkModulusCurveFitConstants - 1
                        GetSingleData(DataString, IPos, SepType, mvarBulkModulusConstant(i), NumRet)
                    Next i
            End Select

            GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
            RigidityCoefCurveFitType = Fit_Type
            Select Case RigidityCoefCurveFitType
                Case 0 ' None
                    RigidityCoefCurveFitType = -3 'default is polynomial?
            End Select
            GetStringData(DataString, IPos, SepType, RigidityCoefUnits, NumRet, True)
            Select Case RigidityCoefCurveFitType
                ' Rigidity and yield stress read constants only for -3, the only type for which
                ' the builder writes them.
                Case -3
                    GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
                    mvarNumRigidityCoefCurveFitConstants = Fit_Type
                    ReDim mvarRigidityCoefConstant(mvarNumRigidityCoefCurveFitConstants)
                    For i = 0 To mvarNumRigidityCoefCurveFitConstants - 1
                        GetSingleData(DataString, IPos, SepType, mvarRigidityCoefConstant(i), NumRet)
                    Next i
            End Select

            GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
            YieldStressCurveFitType = Fit_Type
            Select Case YieldStressCurveFitType
                Case 0 ' None
                    YieldStressCurveFitType = -3 'default is polynomial?
            End Select
            GetStringData(DataString, IPos, SepType, YieldStressUnits, NumRet, True)
            Select Case YieldStressCurveFitType

                Case -3
                    GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
                    mvarNumYieldStressCurveFitConstants = Fit_Type
                    ReDim mvarYieldStressConstant(mvarNumYieldStressCurveFitConstants)
                    For i = 0 To mvarNumYieldStressCurveFitConstants - 1
                        GetSingleData(DataString, IPos, SepType, mvarYieldStressConstant(i), NumRet)
                    Next i
            End Select
        Else
            BulkModulusUnits = "None"
            mvarNumBulkModulusCurveFitConstants = 0

            RigidityCoefUnits = "None"
            mvarNumRigidityCoefCurveFitConstants = 0

            YieldStressUnits = "None"
            mvarNumYieldStressCurveFitConstants = 0
        End If

        GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
        ' Density table block, read when its first field succeeds: type, units, pressure units,
        ' constant count, curve count, then count+1 values per curve with the pressure point last,
        ' as for enthalpy. Otherwise the table is reset to one zeroed cell with both counts 0.
        If NumRet = 0 Then
            DensityTableCurveFitType = Fit_Type
            Select Case DensityTableCurveFitType
                Case 0 ' None
                    DensityTableCurveFitType = -3 'default is polynomial?
            End Select

            GetStringData(DataString, IPos, SepType, DensityTableUnits, NumRet, True)
            GetStringData(DataString, IPos, SepType, Pressure_DensityUnits, NumRet, True)
            GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
            mvarNumDensityTableCurveFitConstants = Fit_Type
            GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
            mvarNumPressure_DensityCurves = Fit_Type

            ReDim mvarDensityTableConstant(NumPressure_DensityCurves, NumDensityTableCurveFitConstants)
            For curr_fluid = 0 To NumPressure_DensityCurves - 1
                For i = 0 To NumDensityTableCurveFitConstants
                    GetSingleData(DataString, IPos, SepType, Dummy, NumRet)
                    If i = NumDensityTableCurveFitConstants Then
                        DensityTablePressurePoint(curr_fluid) = Dummy
                    Else
                        DensityTableConstant(curr_fluid, i) = Dummy
                    End If
                Next i
            Next curr_fluid
        Else
            DensityTableCurveFitType = -3
            DensityTableUnits = "None"
            Pressure_DensityUnits = "None"
            mvarNumDensityTableCurveFitConstants = 0
            mvarNumPressure_DensityCurves = 0
            ReDim mvarDensityTableConstant(NumPressure_DensityCurves, NumDensityTableCurveFitConstants)
        End If

        curr_fluid = 0 'Number of solids or Version Number
        ' This field is the builder's FluidVersion. Example: 7 reads the pressure point and the
        ' solids block but no power-law fits; 10 reads all three.
        GetIntegerData(DataString, IPos, SepType, curr_fluid, NumRet)

        If curr_fluid >= 7 Then
            'FluidVersion >=7
            GetSingleData(DataString, IPos, SepType, PressurePointForData, NumRet)
            GetStringData(DataString, IPos, SepType, PressurePointForDataUnits, NumRet, True)
        End If

        If curr_fluid >= 3 Then
            ' The builder always includes the solids block in standard records, so it is read from
            ' DataString to keep IPos in step, and the values are then reset by parsing a freshly
            ' built default block from position 2.
            If ExcludeSolidData = True Then
                'Read into Dummy String
                DummyStr = BuildSolidInfoString()
                ParseSolidInfoString(curr_fluid, DataString, IPos)
                Dim DumString As Integer = 2
                ParseSolidInfoString(curr_fluid, DummyStr, DumString)
            Else
                ParseSolidInfoString(curr_fluid, DataString, IPos)
            End If
        End If

        'FluidVersion >=10
        If curr_fluid >= 10 Then
            GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
            ' Power-law fits have no mapping from 0 to -3; a type other than -7 or -3 carries only
            ' its type and units.
            PowerLawKCurveFitType = Fit_Type
            GetStringData(DataString, IPos, SepType, PowerLawKUnits, NumRet, True)
            Select Case PowerLawKCurveFitType
                Case -7, -3
                    GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
                    mvarNumPowerLawKCurveFitConstants = Fit_Type
                    ReDim mvarPowerLawKConstant(mvarNumPowerLawKCurveFitConstants)
                    For i = 0 To NumPowerLawKCurveFitConstants - 1
                        GetSingleData(DataString, IPos, SepType, mvarPowerLawKConstant(i), NumRet)
                    Next i
            End Select
            GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
            PowerLawNCurveFitType = Fit_Type
            GetStringData(DataString, IPos, SepType, PowerLawNUnits, NumRet, True)
            Select Case PowerLawNCurveFitType
                Case -7, -3
                    GetIntegerData(DataString, IPos, SepType, Fit_Type, NumRet)
                    mvarNumPowerLawNCurveFitConstants = Fit_Type
                    ReDim mvarPowerLawNConstant(mvarNumPowerLawNCurveFitConstants)
                    For i = 0 To NumPowerLawNCurveFitConstants - 1
                        GetSingleData(DataString, IPos, SepType, mvarPowerLawNConstant(i), NumRet)
                    Next i
            End Select
        End If

        ' Records below version 7 have three fluid names replaced by the names shown; the alias
        ' follows only when it equaled the replaced name.
        If curr_fluid < 7 Then ' Fluid Naming issues cleanup
            Select Case FluidName
                Case "Water at 1 atm"
                    FluidName = "Water (liquid)"
                    If FluidNameAlias = "Water at 1 atm" Then FluidNameAlias = FluidName
                Case "Methylene Chloride (new liquid)"
                    FluidName = "Methylene Chloride (liquid)"
                    If FluidNameAlias = "Methylene Chloride (new liquid)" Then FluidNameAlias = FluidName
                Case "Refrigerant 22 @ 1atm (vapor)"
                    FluidName = "Refrigerant 22 @ 1 atm (vapor)"
                    If FluidNameAlias = "Refrigerant 22 @ 1atm (vapor)" Then FluidNameAlias = FluidName
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Reads another record layout with separator code 0 and its own field order: name, units,
    ''' temperatures and physical values, three skipped integers, then viscosity, conductivity and
    ''' specific heat as five polynomial constants each with units, several skipped fields, enthalpy
    ''' units, reference values and ten enthalpy blocks. Fields outside that list, such as FluidType
    ''' and the density fit, keep their previous values.
    ''' </summary>
    Public Sub ReadInArrow2FluidString(ByVal DataString As String)
        If EXE_Mode Then On Error Resume Next
        Dim NumRet As Integer, indx As Integer, DummyStr As String, Fit_Type As Integer, FTest As Single

        Dim RefCol As Long = 1, Block As Integer = 0

        GetStringData(DataString, RefCol, 0, FluidName, NumRet, True)
        GetStringData(DataString, RefCol, 0, TemperatureUnits, NumRet, True)
        GetSingleData(DataString, RefCol, 0, MaxTemp, NumRet)
        GetSingleData(DataString, RefCol, 0, MinTemp, NumRet)
        GetSingleData(DataString, RefCol, 0, MolecularWeight, NumRet)
        GetSingleData(DataString, RefCol, 0, Z, NumRet)
        GetSingleData(DataString, RefCol, 0, TC, NumRet)
        GetStringData(DataString, RefCol, 0, TcUnits, NumRet, True)
        GetSingleData(DataString, RefCol, 0, PC, NumRet)
        GetStringData(DataString, RefCol, 0, PcUnits, NumRet, True)
        GetSingleData(DataString, RefCol, 0, AcentricFactor, NumRet)
        GetIntegerData(DataString, RefCol, 0, Fit_Type, NumRet)
        GetIntegerData(DataString, RefCol, 0, Fit_Type, NumRet)
        GetIntegerData(DataString, RefCol, 0, Fit_Type, NumRet)

        'Viscosity Parsing for parametric only
        ViscosityCurveFitType = -3
        ' Setting -3 above already sized the array for five constants; these lines set the same
        ' size again.
        mvarNumViscosityCurveFitConstants = 5
        ReDim mvarViscosityConstant(NumViscosityCurveFitConstants)
        GetStringData(DataString, RefCol, 0, ViscosityUnits, NumRet, True)
        For indx = 0 To 4
            GetSingleData(DataString, RefCol, 0, mvarViscosityConstant(indx), NumRet)
        Next indx

        GetStringData(DataString, RefCol, 0, DummyStr, NumRet, True)
        ThermalConductivityCurveFitType = -3
        mvarNumThermalConductivityCurveFitConstants = 5
        ReDim mvarThermalConductivityConstant(NumThermalConductivityCurveFitConstants)
        GetStringData(DataString, RefCol, 0, ThermalConductivityUnits, NumRet, True)
        For indx = 0 To 4
            GetSingleData(DataString, RefCol, 0, mvarThermalConductivityConstant(indx), NumRet)
        Next indx
        GetStringData(DataString, RefCol, 0, DummyStr, NumRet, True)

        SpecificHeatCurveFitType = -3
        mvarNumSpecificHeatCurveFitConstants = 5
        ReDim mvarSpecificHeatConstant(NumSpecificHeatCurveFitConstants)
        GetStringData(DataString, RefCol, 0, SpecificHeatUnits, NumRet, True)
        For indx = 0 To 4
            GetSingleData(DataString, RefCol, 0, mvarSpecificHeatConstant(indx), NumRet)
        Next indx
        GetStringData(DataString, RefCol, 0, DummyStr, NumRet, True) 'Delta HV value
        GetStringData(DataString, RefCol, 0, DummyStr, NumRet, True) 'Ref Temperature
        For indx = 0 To 4
            GetSingleData(DataString, RefCol, 0, FTest, NumRet)
        Next indx
        GetStringData(DataString, RefCol, 0, DummyStr, NumRet, True) 'Delta HV value

        'enthalpy parse
        GetStringData(DataString, RefCol, 0, EnthalpyUnits, NumRet, True)
        GetStringData(DataString, RefCol, 0, Pressure_EnthalpyUnits, NumRet, True)
        GetSingleData(DataString, RefCol, 0, RefEnthalpy, NumRet)
        GetSingleData(DataString, RefCol, 0, RefTemp, NumRet)
        ' The reference enthalpy is taken to be in the enthalpy units read just before.
        RefEnthalpyUnits = EnthalpyUnits

        EnthalpyCurveFitType = -3
        mvarNumPressure_EnthalpyCurves = 0
        mvarNumEnthalpyCurveFitConstants = 5
        ' Eleven rows for up to ten blocks; each block holds five constants and its pressure point
        ' in column 5, followed by one skipped field.
        ReDim mvarEnthalpyConstant(10, NumEnthalpyCurveFitConstants)
        For Block = 0 To 9
            Dim NonZero = False
            For indx = 0 To mvarNumEnthalpyCurveFitConstants
                GetSingleData(DataString, RefCol, 0, mvarEnthalpyConstant(Block, indx), NumRet)
                If mvarEnthalpyConstant(Block, indx) <> 0 And indx < mvarNumEnthalpyCurveFitConstants Then NonZero = True
            Next indx
            ' A block counts as a curve only when one of its first five values is nonzero; the
            ' pressure value alone does not count. Blocks stay in their own rows, so the count is
            ' the number of such blocks.
            If NonZero Then mvarNumPressure_EnthalpyCurves += 1
            GetStringData(DataString, RefCol, 0, DummyStr, NumRet, True)
        Next Block
    End Sub
#Region "Routines to Build data string for Write/Read Process"

    ''' <summary>
    ''' Writes the standard record read by ParseStandardFluidString, field for field. Constants are
    ''' written only for the fit types the parser reads them for, enthalpy curves only for types -3
    ''' and 2, the data set only when one is held, and the pressure point only when FluidVersion is
    ''' 7 or more. The power-law fits are always written, after the solids block.
    ''' </summary>
    Private Function BuildStandardFluidString(ByRef ExcludeSolidData As Boolean) As String
        'Append is much faster when strings get huge, so this function was built
        '  on the StringBuilder framework for speed.

        Dim TempStr As String
        Dim j As Integer
        Dim i As Integer
        Dim SB As New System.Text.StringBuilder
        SB.Append(FluidName)
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(FluidType)))
        SB.Append("," & CommonStrings.RemoveFluidComma(FluidNameAlias))

        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(IndependentVariableType)))
        SB.Append("," & TemperatureUnits)
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(MaxTemp)))
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(MinTemp)))
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(MolecularWeight)))
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(Z)))
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(TC)))
        SB.Append("," & TcUnits)
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(PC)))
        SB.Append("," & PcUnits)
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(AcentricFactor)))
        ' A 0 is written where the parser reads StateModel_NOTUSED and EnthalpyModel_NOTUSED.
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(0))) 'was state equation used to be unusedVariable
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(0))) 'was enthalpy eq to be unusedVariable
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(DensityCurveFitType)))
        SB.Append("," & DensityUnits)
        Select Case DensityCurveFitType
            Case -7, -3
                SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(NumDensityCurveFitConstants)))
                For i = 0 To NumDensityCurveFitConstants - 1
                    SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR((mvarDensityConstant(i)))))
                Next i
        End Select
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(ViscosityCurveFitType)))
        SB.Append("," & ViscosityUnits)
        Select Case ViscosityCurveFitType

            Case -7, -3
                SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(NumViscosityCurveFitConstants)))
                For i = 0 To NumViscosityCurveFitConstants - 1
                    SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(mvarViscosityConstant(i))))
                Next i

            Case -6
                SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(NumViscosityCurveFitConstants)))
                For i = 0 To NumViscosityCurveFitConstants - 1
                    SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(mvarViscosityConstant(i))))
                Next i
            Case -5
            Case -4
        End Select
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(VaporPressureCurveFitType)))
        SB.Append("," & VaporPressureUnits)
        Select Case VaporPressureCurveFitType
            Case -7, -3
                SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(NumVaporPressureCurveFitConstants)))
                For i = 0 To NumVaporPressureCurveFitConstants - 1
                    SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(mvarVaporPressureConstant(i))))
                Next i
            Case -5
                SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(NumVaporPressureCurveFitConstants)))
                For i = 0 To NumVaporPressureCurveFitConstants - 1
                    SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(mvarVaporPressureConstant(i))))
                Next i
            Case -6
            Case -4
        End Select

        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(SpecificHeatCurveFitType)))
        SB.Append("," & SpecificHeatUnits)
        Select Case SpecificHeatCurveFitType
            Case -7, -3

                SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(NumSpecificHeatCurveFitConstants)))
                For i = 0 To NumSpecificHeatCurveFitConstants - 1
                    SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(mvarSpecificHeatConstant(i))))
                Next i
            Case -6
            Case -5
            Case -4


        End Select
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(ThermalConductivityCurveFitType)))
        SB.Append("," & ThermalConductivityUnits)
        Select Case ThermalConductivityCurveFitType
            Case -7, -3
                SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(NumThermalConductivityCurveFitConstants)))
                For i = 0 To NumThermalConductivityCurveFitConstants - 1
                    SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(mvarThermalConductivityConstant(i))))
                Next i

            Case -6
            Case -5
            Case -4


        End Select

        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(EnthalpyCurveFitType)))
        SB.Append("," & EnthalpyUnits)
        Select Case EnthalpyCurveFitType
            Case -3, 2
                'GENERAL FORM
                SB.Append("," & Pressure_EnthalpyUnits)

                SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(NumEnthalpyCurveFitConstants)))
                SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(NumPressure_EnthalpyCurves)))
                For j = 0 To NumPressure_EnthalpyCurves - 1
                    ' count+1 values per curve, so each curve's pressure point in the last column
                    ' is written with it.
                    For i = 0 To NumEnthalpyCurveFitConstants
                        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(mvarEnthalpyConstant(j, i))))
                    Next i
                Next j
        End Select
        SB.Append("," & FileName)
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(RefTemp)))
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(RefEnthalpy)))
        SB.Append("," & RefEnthalpyUnits)

        ' A missing data set forces the count to 0, so record and parser agree that no data set
        ' follows.
        If mvarRawDataSet Is Nothing Then mvarNumRawDataSets = 0
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(mvarNumRawDataSets)))
        If mvarNumRawDataSets > 0 Then
            SB.Append("," & mvarRawDataSet.BuildDataSetData(True))
        End If
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(BulkModulusCurveFitType)))
        SB.Append("," & BulkModulusUnits)
        Select Case BulkModulusCurveFitType
            Case -7, -3
                SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(NumBulkModulusCurveFitConstants)))
                For i = 0 To NumBulkModulusCurveFitConstants - 1
                    SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(mvarBulkModulusConstant(i))))
                Next i

            Case -5
            Case -4


        End Select

        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(RigidityCoefCurveFitType)))
        SB.Append("," & RigidityCoefUnits)
        Select Case RigidityCoefCurveFitType
            Case -3
                SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(NumRigidityCoefCurveFitConstants)))
                For i = 0 To NumRigidityCoefCurveFitConstants - 1
                    SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(mvarRigidityCoefConstant(i))))
                Next i

            Case -5
            Case -6
            Case -4
            Case -7, -7

        End Select

        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(YieldStressCurveFitType)))
        SB.Append("," & YieldStressUnits)
        Select Case YieldStressCurveFitType
            Case -3
                SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(NumYieldStressCurveFitConstants)))
                For i = 0 To NumYieldStressCurveFitConstants - 1
                    SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(mvarYieldStressConstant(i))))
                Next i
        End Select
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(DensityTableCurveFitType)))
        SB.Append("," & DensityTableUnits)
        SB.Append("," & Pressure_DensityUnits)
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(NumDensityTableCurveFitConstants)))
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(NumPressure_DensityCurves)))
        ' Always written, even with counts of 0; the parser then reads only the five header fields
        ' of this block.
        For j = 0 To NumPressure_DensityCurves - 1
            For i = 0 To NumDensityTableCurveFitConstants
                SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(mvarDensityTableConstant(j, i))))
            Next i
        Next j
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(FluidVersion)))
        ' FluidVersion is also the version the parser tests, so the fields below must follow the
        ' same thresholds it uses.
        If FluidVersion >= 7 Then
            SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(PressurePointForData)))
            SB.Append("," & PressurePointForDataUnits)
        End If
        If ExcludeSolidData = False Then SB.Append(BuildSolidInfoString())


        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(PowerLawKCurveFitType)))
        SB.Append("," & PowerLawKUnits)
        Select Case PowerLawKCurveFitType
            Case -7, -3
                SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(NumPowerLawKCurveFitConstants)))
                For i = 0 To NumPowerLawKCurveFitConstants - 1
                    SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(mvarPowerLawKConstant(i))))
                Next i
        End Select
        SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(PowerLawNCurveFitType)))
        SB.Append("," & PowerLawNUnits)
        Select Case PowerLawNCurveFitType
            Case -7, -3
                SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(NumPowerLawNCurveFitConstants)))
                For i = 0 To NumPowerLawNCurveFitConstants - 1
                    SB.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(mvarPowerLawNConstant(i))))
                Next i
        End Select

        Return (SB.ToString)
    End Function


    ''' <summary>
    ''' Releases every component and the array and sets the count to 0, after which AddMixtureItem
    ''' starts again from an empty list.
    ''' </summary>
    Friend Sub ClearAllMixtures()
        Dim i As Integer
        Dim UpperBound As Integer
        If EXE_Mode Then On Error Resume Next
        'Delete all mixture objects
        UpperBound = mvarCPNumFluidsInMixture
        For i = UpperBound To 1 Step -1
            mvarCPMixture(i) = Nothing
        Next i
        mvarCPMixture = Nothing
        mvarCPNumFluidsInMixture = 0
    End Sub
    ''' <summary>
    ''' Grows the list by one, keeping existing components, and puts a new empty component at the
    ''' new last index. From an empty list the first call creates slots 0 and 1 and fills slot 1.
    ''' </summary>
    Friend Sub AddMixtureItem()
        If EXE_Mode Then On Error Resume Next
        mvarCPNumFluidsInMixture = mvarCPNumFluidsInMixture + 1
        ReDim Preserve mvarCPMixture(mvarCPNumFluidsInMixture)
        mvarCPMixture(mvarCPNumFluidsInMixture) = New CCPMixture
    End Sub
    ''' <summary>
    ''' Shifts the components above IndexToRemove down by one, clears the old last slot and shrinks
    ''' the array. Example: removing 2 from a list of 4 moves items 3 and 4 into slots 2 and 3 and
    ''' leaves a count of 3. When the count reaches 0 the array becomes Nothing.
    ''' </summary>
    Friend Sub RemoveMixtureItem(ByRef IndexToRemove As Integer)

        'Removes a mixture item (and slides all other items over)
        Dim i As Integer

        If EXE_Mode Then On Error Resume Next
        For i = IndexToRemove To mvarCPNumFluidsInMixture - 1
            mvarCPMixture(i) = mvarCPMixture(i + 1)
        Next i
        mvarCPMixture(mvarCPNumFluidsInMixture) = Nothing
        mvarCPNumFluidsInMixture = mvarCPNumFluidsInMixture - 1
        If mvarCPNumFluidsInMixture > 0 Then
            ReDim Preserve mvarCPMixture(mvarCPNumFluidsInMixture)
        Else
            mvarCPMixture = Nothing
        End If


    End Sub
#End Region
#End Region

    ''' <summary>
    ''' Copies another fluid by building its record and parsing that record here, so only what the
    ''' record carries is copied; the same exclude flags go to both calls so the layouts match.
    ''' Afterwards it copies values those layouts omit: TemperatureUnits for steam and four unit
    ''' strings for a null fluid.
    ''' </summary>
    Friend Sub CopyMeFromFluidData(ByRef OtherFluidObj As Fluid, Optional ByRef ExcludeSolidData As Boolean = False, Optional ByVal ExcludeNSLData As Boolean = False, Optional ByVal ViaAnalysisSetup As Boolean = False)
        Dim BuildStr As String

        If EXE_Mode Then On Error Resume Next

        BuildStr = OtherFluidObj.BuildData(ExcludeSolidData, ExcludeNSLData)
        ParseData(BuildStr, ExcludeSolidData, ExcludeNSLData)
        If OtherFluidObj.FluidType = 4 Then TemperatureUnits = OtherFluidObj.TemperatureUnits ' First time added Arrow 5. 
        If OtherFluidObj.FluidType = 0 Then
            DensityUnits = OtherFluidObj.DensityUnits
            ViscosityUnits = OtherFluidObj.ViscosityUnits
            BulkModulusUnits = OtherFluidObj.BulkModulusUnits
            VaporPressureUnits = OtherFluidObj.VaporPressureUnits
        End If
        If ViaAnalysisSetup Then CopyMeFromSolidsData(OtherFluidObj)


    End Sub

    Private Sub Class_Terminate_Renamed()
        ' Releases the mixture components and the raw data set.
        ClearAllMixtures()
        DestroyRawDataSet()

    End Sub

    ''' <summary>
    ''' Rigidity as a function of solids concentration: -3 sums constant(i) × SolidConc^i, 2
    ''' interpolates at InterpolatedColumn(6), and any other fit type returns 0.
    ''' </summary>
    Friend Function GetRigidityCoefValue(ByRef SolidConc As Single) As Single

        Dim i As Integer

        If EXE_Mode Then On Error Resume Next

        '  Evaluate based on treated as a constant, linear, quadratic, table etc.)
        '********************* First, fluid corrections *******************

        Select Case RigidityCoefCurveFitType
            Case -3 'polynomials
                GetRigidityCoefValue = 0
                For i = 0 To mvarNumRigidityCoefCurveFitConstants - 1
                    GetRigidityCoefValue = GetRigidityCoefValue + mvarRigidityCoefConstant(i) * SolidConc ^ i
                Next i

            Case 2 ' Table Look Up
                GetRigidityCoefValue = mvarRawDataSet.GetInterpolatedValue(SolidConc, InterpolatedColumn(6))

        End Select

    End Function

    Friend Function GetYieldStressValue(ByVal SolidConc As Single) As Single

        Dim i As Integer
        If EXE_Mode Then On Error Resume Next
        Select Case YieldStressCurveFitType

            Case -3 'polynomials
                GetYieldStressValue = 0
                For i = 0 To mvarNumYieldStressCurveFitConstants - 1
                    GetYieldStressValue = GetYieldStressValue + mvarYieldStressConstant(i) * SolidConc ^ i
                Next i

            Case 2 ' Table Look Up
                GetYieldStressValue = mvarRawDataSet.GetInterpolatedValue(SolidConc, InterpolatedColumn(7))

        End Select


    End Function
    ''' <summary>
    ''' Same constants and column as GetRigidityCoefValue with temperature as the variable; no
    ''' EXE_Mode error handler is set here, so errors reach the caller.
    ''' </summary>
    Friend Function GetRigidityCoefValueFunctionOfTemp(ByRef Temperature As Single) As Single

        Dim i As Integer

        '  Evaluate based on treated as a constant, linear, quadratic, table etc.)
        '********************* First, fluid corrections *******************

        Select Case RigidityCoefCurveFitType
            Case -3 'polynomials
                GetRigidityCoefValueFunctionOfTemp = 0
                For i = 0 To mvarNumRigidityCoefCurveFitConstants - 1
                    GetRigidityCoefValueFunctionOfTemp = GetRigidityCoefValueFunctionOfTemp + mvarRigidityCoefConstant(i) * Temperature ^ i
                Next i

            Case 2 ' Table Look Up
                GetRigidityCoefValueFunctionOfTemp = mvarRawDataSet.GetInterpolatedValue(Temperature, InterpolatedColumn(6))

        End Select

    End Function


    ''' <summary>
    ''' Same evaluation as GetYieldStressValue with temperature as the variable and no EXE_Mode
    ''' error handler.
    ''' </summary>
    Friend Function GetYieldStressFunctionOfTemp(ByRef Temperature As Single) As Single
        Dim i As Integer

        Select Case YieldStressCurveFitType

            Case -3 'polynomials
                GetYieldStressFunctionOfTemp = 0
                For i = 0 To mvarNumYieldStressCurveFitConstants - 1
                    GetYieldStressFunctionOfTemp = GetYieldStressFunctionOfTemp + mvarYieldStressConstant(i) * Temperature ^ i
                Next i

            Case 2 ' Table Look Up
                GetYieldStressFunctionOfTemp = mvarRawDataSet.GetInterpolatedValue(Temperature, InterpolatedColumn(7))

        End Select

    End Function

    ''' <summary>
    ''' -3 sums a polynomial, 2 interpolates at InterpolatedColumn(5), and -7 evaluates the log form
    ''' in kelvin, giving 0 at or below 0 K; other types return 0. The final Return passes on
    ''' whichever value a branch assigned.
    ''' </summary>
    Friend Function GetBulkModulusValue(ByRef Temperature As Single, Optional ByRef IncludeSolids As Boolean = True) As Single

        Dim i As Integer, Value As Single
        Dim TC As Single
        If EXE_Mode Then On Error Resume Next
        '********************* First, fluid corrections *******************

        Select Case BulkModulusCurveFitType
            Case -3 'polynomials
                GetBulkModulusValue = 0
                For i = 0 To mvarNumBulkModulusCurveFitConstants - 1
                    GetBulkModulusValue = GetBulkModulusValue + mvarBulkModulusConstant(i) * Temperature ^ i
                Next i

            Case 2 ' Table Look Up
                GetBulkModulusValue = mvarRawDataSet.GetInterpolatedValue(Temperature, InterpolatedColumn(5))

            Case -7

                If TemperatureUnits <> "deg. K" Then
                    TC = ConvertTemperature(Temperature, TemperatureUnits, "deg. K")
                Else
                    TC = Temperature
                End If
                If TC > 0 Then
                    Value = mvarBulkModulusConstant(0) +
                    mvarBulkModulusConstant(1) / TC +
                    mvarBulkModulusConstant(2) * Math.Log10(TC) +
                    mvarBulkModulusConstant(3) * TC +
                    mvarBulkModulusConstant(4) * TC ^ 2
                    Value = 10 ^ Value
                Else
                    Value = 0
                End If
                GetBulkModulusValue = Value
        End Select

        Return GetBulkModulusValue

    End Function

    ''' <summary>
    ''' -3 sums a polynomial in temperature; 2 interpolates at InterpolatedColumn(11), which maps
    ''' index 11 only when IndependentVariableType is 3 or 5 and returns 0 otherwise. Any other fit
    ''' type returns 0.
    ''' </summary>
    Friend Function GetPowerLawNValue(ByRef Temperature As Single) As Single
        Dim i As Integer

        Select Case PowerLawNCurveFitType

            Case -3 'polynomials
                GetPowerLawNValue = 0
                For i = 0 To mvarNumPowerLawNCurveFitConstants - 1
                    GetPowerLawNValue = GetPowerLawNValue + mvarPowerLawNConstant(i) * Temperature ^ i
                Next i

            Case 2 ' Table Look Up
                GetPowerLawNValue = mvarRawDataSet.GetInterpolatedValue(Temperature, InterpolatedColumn(11))
        End Select


    End Function
    Friend Function GetPowerLawKValue(ByRef Temperature As Single) As Single
        Dim i As Integer
        Select Case PowerLawKCurveFitType

            Case -3 'polynomials
                GetPowerLawKValue = 0
                For i = 0 To mvarNumPowerLawKCurveFitConstants - 1
                    GetPowerLawKValue = GetPowerLawKValue + mvarPowerLawKConstant(i) * Temperature ^ i
                Next i

            Case 2 ' Table Look Up
                GetPowerLawKValue = mvarRawDataSet.GetInterpolatedValue(Temperature, InterpolatedColumn(10))
        End Select

    End Function

    ''' <summary>
    ''' The density-table columns start after the enthalpy columns: 6 plus the enthalpy curve count,
    ''' so 3 enthalpy curves give 9.
    ''' </summary>
    Friend Function GetDensityTableRawDataFirstCol() As Integer
        GetDensityTableRawDataFirstCol = GetEnthalpyTableRawDataFirstCol() + mvarNumPressure_EnthalpyCurves
    End Function

    ''' <summary>
    ''' Maps a property index to a data-set column for the current IndependentVariableType; index 0
    ''' maps to column 1 in every listed type. The pairs differ by type, and any pair not listed, or
    ''' any type other than 0, 1, 2, 3 and 5, returns 0.
    ''' </summary>
    Friend Function InterpolatedColumn(ByRef propertyIndex As Integer) As Integer

        Select Case IndependentVariableType
            Case 0, 1

                Select Case propertyIndex
                    Case 0 'density
                        InterpolatedColumn = 1
                    Case 1 'viscosity
                        Return 2
                    Case 2 'specific heat
                        Return 3
                    Case 3 'thermal conductivity
                        Return 4
                    Case 4 'vapor pressure
                        Return 5
                End Select


            Case 2 'Poorly tested
                Select Case propertyIndex
                    Case 0 'density
                        InterpolatedColumn = 1
                    Case 1 'viscosity
                        Return 2
                    Case 6 'bulk modulus
                        Return 3
                    Case 7 'rigidty coeff
                        Return 4
                End Select
            Case 3
                Select Case propertyIndex
                    Case 0 'density
                        InterpolatedColumn = 1
                    Case 10 'Vapor Pressure
                        Return 2
                    Case 11 'bulk modulus
                        Return 3
                    Case 2 'specific heat
                        Return 4
                    Case 3 'thermal conductivity
                        Return 5
                    Case 4 'enthalpy
                        Return 6
                    Case 1
                End Select
            Case 5
                Select Case propertyIndex
                    Case 0
                        InterpolatedColumn = 1
                    Case 10
                        Return 2
                    Case 11
                        Return 3
                    Case 7
                        Return 4
                    Case 2
                        Return 5
                    Case 3
                        Return 6
                    Case 4
                        Return 7
                End Select
        End Select

    End Function
    Friend Function GetEnthalpyTableRawDataFirstCol() As Integer
        ' Fixed first enthalpy column; GetDensityTableRawDataFirstCol counts from it.
        GetEnthalpyTableRawDataFirstCol = 6
    End Function

    ''' <summary>
    ''' Acts only on a changed value: values at or below 0 are stored as 0, and the feet value is
    ''' recomputed.
    ''' </summary>
    Friend Property NSLScaleID() As Single
        Get
            NSLScaleID = mvarNSLScaleID
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If mvarNSLScaleID <> Value Then
                If Value > 0 Then
                    mvarNSLScaleID = Value
                Else
                    mvarNSLScaleID = 0
                End If
                NSLScaleIDChange()
            End If
        End Set
    End Property


    ''' <summary>
    ''' The feet value is recomputed only when the new units exist; other strings are stored and the
    ''' previous feet value is kept.
    ''' </summary>
    Friend Property NSLScaleIDUnits() As String
        Get
            NSLScaleIDUnits = mvarNSLScaleIDUnits
        End Get
        Set(ByVal Value As String)
            If EXE_Mode Then On Error Resume Next
            If mvarNSLScaleIDUnits <> Value Then
                mvarNSLScaleIDUnits = Value
            End If
            If CommonStrings.UnitsExist(mvarNSLScaleIDUnits) Then NSLScaleIDChange()
        End Set
    End Property

    ''' <summary>
    ''' Written only by NSLScaleIDChange.
    ''' </summary>
    Private mvarNSLScaleIDFeet As Single
    Friend ReadOnly Property NSLScaleIDFeet() As Single
        Get
            NSLScaleIDFeet = mvarNSLScaleIDFeet
        End Get
    End Property


    ''' <summary>
    ''' Feet value = Convert_To_Feet(units) × ID when the units exist and the ID is above 0.
    ''' Otherwise the units are reset to "None" and the feet value to 0; the ID itself is kept.
    ''' </summary>
    Private Sub NSLScaleIDChange()

        If CommonStrings.UnitsExist(mvarNSLScaleIDUnits) And mvarNSLScaleID > 0 Then
            mvarNSLScaleIDFeet = Units_Mod.Convert_To_Feet(mvarNSLScaleIDUnits) * mvarNSLScaleID
        Else
            mvarNSLScaleIDUnits = "None"
            mvarNSLScaleIDFeet = 0
        End If


    End Sub
    ''' <summary>
    ''' Routes a property enum to its own indexed accessor, so that accessor's bounds rules apply:
    ''' out-of-range reads give 0 and out-of-range writes are ignored. CurveIndex defaults to 1, the
    ''' second curve, and matters only for the enthalpy and density tables. Unmatched enum values
    ''' read as 0.
    ''' </summary>
    Friend Property CurveFitConstant(PropertyType As fluidPropertyTypeEnum, index As Integer, Optional CurveIndex As Integer = 1) As Single
        Get
            Select Case PropertyType
                Case fluidPropertyTypeEnum.fluidPropertyBulkModulus
                    Return Me.BulkModulusConstant(index)
                Case fluidPropertyTypeEnum.fluidPropertyConductivity
                    Return Me.ThermalConductivityConstant(index)
                Case fluidPropertyTypeEnum.fluidPropertyDensity
                    Return Me.DensityConstant(index)
                Case fluidPropertyTypeEnum.fluidPropertyDensityTable
                    Return Me.DensityTableConstant(CurveIndex, index)
                Case fluidPropertyTypeEnum.fluidPropertyEnthalpy
                    If index >= 0 And index < NumEnthalpyCurveFitConstants Then
                        Return Me.EnthalpyConstant(CurveIndex, index)
                    End If
                Case fluidPropertyTypeEnum.fluidPropertyRigidityCoef
                    Return Me.RigidityCoefConstant(index)
                Case fluidPropertyTypeEnum.fluidPropertySpecificHeat
                    Return Me.SpecificHeatConstant(index)
                Case fluidPropertyTypeEnum.fluidPropertyVaporPressure
                    Return Me.VaporPressureConstant(index)
                Case fluidPropertyTypeEnum.fluidPropertyViscosity
                    Return Me.ViscosityConstant(index)
                Case fluidPropertyTypeEnum.fluidPropertyYieldStress
                    Return Me.YieldStressConstant(index)
                Case fluidPropertyTypeEnum.fluidPropertyPowerLawK
                    Return Me.PowerLawKConstant(index)
                Case fluidPropertyTypeEnum.fluidPropertyPowerLawN
                    Return Me.PowerLawNConstant(index)
            End Select
        End Get
        Set(value As Single)
            Select Case PropertyType
                Case fluidPropertyTypeEnum.fluidPropertyBulkModulus
                    Me.BulkModulusConstant(index) = value
                Case fluidPropertyTypeEnum.fluidPropertyConductivity
                    Me.ThermalConductivityConstant(index) = value
                Case fluidPropertyTypeEnum.fluidPropertyDensity
                    Me.DensityConstant(index) = value
                Case fluidPropertyTypeEnum.fluidPropertyDensityTable
                    Me.DensityTableConstant(CurveIndex, index) = value
                Case fluidPropertyTypeEnum.fluidPropertyEnthalpy
                    If index >= 0 And index < NumEnthalpyCurveFitConstants Then Me.EnthalpyConstant(CurveIndex, index) = value
                Case fluidPropertyTypeEnum.fluidPropertyRigidityCoef
                    Me.RigidityCoefConstant(index) = value
                Case fluidPropertyTypeEnum.fluidPropertySpecificHeat
                    Me.SpecificHeatConstant(index) = value
                Case fluidPropertyTypeEnum.fluidPropertyVaporPressure
                    Me.VaporPressureConstant(index) = value
                Case fluidPropertyTypeEnum.fluidPropertyViscosity
                    Me.ViscosityConstant(index) = value
                Case fluidPropertyTypeEnum.fluidPropertyYieldStress
                    Me.YieldStressConstant(index) = value
                Case fluidPropertyTypeEnum.fluidPropertyPowerLawK
                    Me.PowerLawKConstant(index) = value
                Case fluidPropertyTypeEnum.fluidPropertyPowerLawN
                    Me.PowerLawNConstant(index) = value
            End Select
        End Set
    End Property

    ''' <summary>
    ''' The setter resizes with Preserve, so existing constants keep their values and added slots
    ''' start at 0; the array gets value+1 slots. It does not change the fit type, so a later
    ''' fit-type assignment of -7 or -3 can reset the count again.
    ''' </summary>
    Friend Property NumCurveFitConsts(PropertyType As fluidPropertyTypeEnum, Optional CurveIndex As Integer = -1) As Integer
        Get
            Select Case PropertyType
                Case fluidPropertyTypeEnum.fluidPropertyBulkModulus
                    Return Me.NumBulkModulusCurveFitConstants
                Case fluidPropertyTypeEnum.fluidPropertyConductivity
                    Return Me.NumThermalConductivityCurveFitConstants
                Case fluidPropertyTypeEnum.fluidPropertyDensity
                    Return Me.NumDensityCurveFitConstants
                Case fluidPropertyTypeEnum.fluidPropertyDensityTable
                    Return Me.NumDensityTableCurveFitConstants
                Case fluidPropertyTypeEnum.fluidPropertyEnthalpy
                    Return Me.NumEnthalpyCurveFitConstants
                Case fluidPropertyTypeEnum.fluidPropertyRigidityCoef
                    Return Me.NumRigidityCoefCurveFitConstants
                Case fluidPropertyTypeEnum.fluidPropertySpecificHeat
                    Return Me.NumSpecificHeatCurveFitConstants
                Case fluidPropertyTypeEnum.fluidPropertyVaporPressure
                    Return Me.NumVaporPressureCurveFitConstants
                Case fluidPropertyTypeEnum.fluidPropertyViscosity
                    Return Me.NumViscosityCurveFitConstants
                Case fluidPropertyTypeEnum.fluidPropertyYieldStress
                    Return Me.NumYieldStressCurveFitConstants
                Case fluidPropertyTypeEnum.fluidPropertyPowerLawK
                    Return Me.mvarNumPowerLawKCurveFitConstants
                Case fluidPropertyTypeEnum.fluidPropertyPowerLawN
                    Return Me.mvarNumPowerLawNCurveFitConstants
            End Select
        End Get
        Set(value As Integer)
            Select Case PropertyType
                Case fluidPropertyTypeEnum.fluidPropertyBulkModulus
                    mvarNumBulkModulusCurveFitConstants = value
                    ReDim Preserve mvarBulkModulusConstant(mvarNumBulkModulusCurveFitConstants)
                Case fluidPropertyTypeEnum.fluidPropertyConductivity
                    mvarNumThermalConductivityCurveFitConstants = value
                    ReDim Preserve mvarThermalConductivityConstant(mvarNumThermalConductivityCurveFitConstants)
                Case fluidPropertyTypeEnum.fluidPropertyDensity
                    mvarNumDensityCurveFitConstants = value
                    ReDim Preserve mvarDensityConstant(mvarNumDensityCurveFitConstants)
                Case fluidPropertyTypeEnum.fluidPropertyDensityTable
                    ' Preserve can change only the last dimension, which here is the constant
                    ' count, so the curve count stays. Constants keep their column index, and each
                    ' curve's pressure point is moved to the new last column.
                    ResizeTableKeepingPressure(mvarDensityTableConstant, mvarNumPressure_DensityCurves, mvarNumDensityTableCurveFitConstants, value)
                    ' The count is updated after the resize because ResizeTableKeepingPressure
                    ' needs the old count to find each pressure column.
                    mvarNumDensityTableCurveFitConstants = value
                Case fluidPropertyTypeEnum.fluidPropertyEnthalpy
                    ResizeTableKeepingPressure(mvarEnthalpyConstant, mvarNumPressure_EnthalpyCurves, mvarNumEnthalpyCurveFitConstants, value)
                    mvarNumEnthalpyCurveFitConstants = value
                Case fluidPropertyTypeEnum.fluidPropertyRigidityCoef
                    mvarNumRigidityCoefCurveFitConstants = value
                    ReDim Preserve mvarRigidityCoefConstant(mvarNumRigidityCoefCurveFitConstants)
                Case fluidPropertyTypeEnum.fluidPropertySpecificHeat
                    mvarNumSpecificHeatCurveFitConstants = value
                    ReDim Preserve mvarSpecificHeatConstant(mvarNumSpecificHeatCurveFitConstants)
                Case fluidPropertyTypeEnum.fluidPropertyVaporPressure
                    mvarNumVaporPressureCurveFitConstants = value
                    ReDim Preserve mvarVaporPressureConstant(mvarNumVaporPressureCurveFitConstants)
                Case fluidPropertyTypeEnum.fluidPropertyViscosity
                    mvarNumViscosityCurveFitConstants = value
                    ReDim Preserve mvarViscosityConstant(mvarNumViscosityCurveFitConstants)
                Case fluidPropertyTypeEnum.fluidPropertyYieldStress
                    mvarNumYieldStressCurveFitConstants = value
                    ReDim Preserve mvarYieldStressConstant(mvarNumYieldStressCurveFitConstants)
                Case fluidPropertyTypeEnum.fluidPropertyPowerLawK
                    mvarNumPowerLawKCurveFitConstants = value
                    ReDim Preserve mvarPowerLawKConstant(mvarNumPowerLawKCurveFitConstants)
                Case fluidPropertyTypeEnum.fluidPropertyPowerLawN
                    mvarNumPowerLawNCurveFitConstants = value
                    ReDim Preserve mvarPowerLawNConstant(mvarNumPowerLawNCurveFitConstants)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Resizes the constant columns of a pressure-curve table, keeping each curve's pressure point
    ''' in the last column.
    ''' </summary>
    Private Sub ResizeTableKeepingPressure(ByRef Table(,) As Single, ByVal NumCurves As Integer, ByVal OldConsts As Integer, ByVal NewConsts As Integer)
        ' Saves column OldConsts of rows 0 to NumCurves (the extra row included), resizes the last
        ' dimension, clears the old pressure cell when the table grew, and writes each saved
        ' pressure into column NewConsts. Growing 5 to 7 moves the pressure from column 5 to 7 and
        ' leaves columns 5 and 6 at 0; shrinking 5 to 3 drops columns 4 and 5 and writes the
        ' pressure over column 3. Table is ByRef, so the caller's field ends up holding the
        ' resized array.
        Dim Pressures(NumCurves) As Single
        Dim i As Integer
        For i = 0 To NumCurves
            Pressures(i) = Table(i, OldConsts)
        Next i
        ReDim Preserve Table(NumCurves, NewConsts)
        For i = 0 To NumCurves
            If OldConsts < NewConsts Then Table(i, OldConsts) = 0
            Table(i, NewConsts) = Pressures(i)
        Next i
    End Sub

    ''' <summary>
    ''' Routes a property enum to its units field; unmatched values read as Nothing and writes to
    ''' them do nothing.
    ''' </summary>
    Friend Property PropertyUnits(PropertyType As fluidPropertyTypeEnum) As String
        Get
            Select Case PropertyType
                Case fluidPropertyTypeEnum.fluidPropertyBulkModulus
                    Return Me.BulkModulusUnits
                Case fluidPropertyTypeEnum.fluidPropertyConductivity
                    Return Me.ThermalConductivityUnits
                Case fluidPropertyTypeEnum.fluidPropertyDensity
                    Return Me.DensityUnits
                Case fluidPropertyTypeEnum.fluidPropertyDensityTable
                    Return Me.DensityTableUnits
                Case fluidPropertyTypeEnum.fluidPropertyEnthalpy
                    Return Me.EnthalpyUnits
                Case fluidPropertyTypeEnum.fluidPropertyRigidityCoef
                    Return Me.RigidityCoefUnits
                Case fluidPropertyTypeEnum.fluidPropertySpecificHeat
                    Return Me.SpecificHeatUnits
                Case fluidPropertyTypeEnum.fluidPropertyVaporPressure
                    Return Me.VaporPressureUnits
                Case fluidPropertyTypeEnum.fluidPropertyViscosity
                    Return Me.ViscosityUnits
                Case fluidPropertyTypeEnum.fluidPropertyYieldStress
                    Return Me.YieldStressUnits
                Case fluidPropertyTypeEnum.fluidPropertyPowerLawK
                    Return Me.PowerLawKUnits
                Case fluidPropertyTypeEnum.fluidPropertyPowerLawN
                    Return Me.PowerLawNUnits
            End Select
        End Get
        Set(value As String)
            Select Case PropertyType
                Case fluidPropertyTypeEnum.fluidPropertyBulkModulus
                    Me.BulkModulusUnits = value
                Case fluidPropertyTypeEnum.fluidPropertyConductivity
                    Me.ThermalConductivityUnits = value
                Case fluidPropertyTypeEnum.fluidPropertyDensity
                    Me.DensityUnits = value
                Case fluidPropertyTypeEnum.fluidPropertyDensityTable
                    Me.DensityTableUnits = value
                Case fluidPropertyTypeEnum.fluidPropertyEnthalpy
                    Me.EnthalpyUnits = value
                Case fluidPropertyTypeEnum.fluidPropertyRigidityCoef
                    Me.RigidityCoefUnits = value
                Case fluidPropertyTypeEnum.fluidPropertySpecificHeat
                    Me.SpecificHeatUnits = value
                Case fluidPropertyTypeEnum.fluidPropertyVaporPressure
                    Me.VaporPressureUnits = value
                Case fluidPropertyTypeEnum.fluidPropertyViscosity
                    Me.ViscosityUnits = value
                Case fluidPropertyTypeEnum.fluidPropertyYieldStress
                    Me.YieldStressUnits = value
                Case fluidPropertyTypeEnum.fluidPropertyPowerLawK
                    Me.PowerLawKUnits = value
                Case fluidPropertyTypeEnum.fluidPropertyPowerLawN
                    Me.PowerLawNUnits = value
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the backing fields directly, bypassing the typed setters, so assigning here
    ''' does not resize arrays, change counts or reset equation text.
    ''' </summary>
    Friend Property CurveFitType(PropertyType As fluidPropertyTypeEnum) As Integer
        Get
            Select Case PropertyType
                Case fluidPropertyTypeEnum.fluidPropertyBulkModulus
                    Return Me.mvarBulkModulusCurveFitType
                Case fluidPropertyTypeEnum.fluidPropertyConductivity
                    Return Me.mvarThermalConductivityCurveFitType
                Case fluidPropertyTypeEnum.fluidPropertyDensity
                    Return Me.mvarDensityCurveFitType
                Case fluidPropertyTypeEnum.fluidPropertyDensityTable
                    Return Me.mvarDensityTableCurveFitType
                Case fluidPropertyTypeEnum.fluidPropertyEnthalpy
                    Return Me.mvarEnthalpyCurveFitType
                Case fluidPropertyTypeEnum.fluidPropertyRigidityCoef
                    Return Me.mvarRigidityCoefCurveFitType
                Case fluidPropertyTypeEnum.fluidPropertySpecificHeat
                    Return Me.mvarSpecificHeatCurveFitType
                Case fluidPropertyTypeEnum.fluidPropertyVaporPressure
                    Return Me.mvarVaporPressureCurveFitType
                Case fluidPropertyTypeEnum.fluidPropertyViscosity
                    Return Me.mvarViscosityCurveFitType
                Case fluidPropertyTypeEnum.fluidPropertyYieldStress
                    Return Me.mvarYieldStressCurveFitType
                Case fluidPropertyTypeEnum.fluidPropertyPowerLawK
                    Return Me.mvarPowerLawKCurveFitType
                Case fluidPropertyTypeEnum.fluidPropertyPowerLawN
                    Return Me.mvarPowerLawNCurveFitType
            End Select
        End Get
        Set(value As Integer)
            Select Case PropertyType
                Case fluidPropertyTypeEnum.fluidPropertyBulkModulus
                    Me.mvarBulkModulusCurveFitType = value
                Case fluidPropertyTypeEnum.fluidPropertyConductivity
                    Me.mvarThermalConductivityCurveFitType = value
                Case fluidPropertyTypeEnum.fluidPropertyDensity
                    Me.mvarDensityCurveFitType = value
                Case fluidPropertyTypeEnum.fluidPropertyDensityTable
                    Me.mvarDensityTableCurveFitType = value
                Case fluidPropertyTypeEnum.fluidPropertyEnthalpy
                    Me.mvarEnthalpyCurveFitType = value
                Case fluidPropertyTypeEnum.fluidPropertyRigidityCoef
                    Me.mvarRigidityCoefCurveFitType = value
                Case fluidPropertyTypeEnum.fluidPropertySpecificHeat
                    Me.mvarSpecificHeatCurveFitType = value
                Case fluidPropertyTypeEnum.fluidPropertyVaporPressure
                    Me.mvarVaporPressureCurveFitType = value
                Case fluidPropertyTypeEnum.fluidPropertyViscosity
                    Me.mvarViscosityCurveFitType = value
                Case fluidPropertyTypeEnum.fluidPropertyYieldStress
                    Me.mvarYieldStressCurveFitType = value
                Case fluidPropertyTypeEnum.fluidPropertyPowerLawK
                    Me.mvarPowerLawKCurveFitType = value
                Case fluidPropertyTypeEnum.fluidPropertyPowerLawN
                    Me.mvarPowerLawNCurveFitType = value
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Rebuilds a four-group data set as six groups: groups 1 and 2 stay, new groups 3 and 4 hold
    ''' zeros with "None" units, and old groups 3 and 4 move to 5 and 6. The result is copied into
    ''' the existing mvarRawDataSet with CopyMeFrom, so the held object stays the same instance.
    ''' Nothing happens unless IsI4FluidFormat returns True.
    ''' </summary>
    Friend Sub CheckandConvertI4Fluid()
        If IsI4FluidFormat() Then
            Dim dataindex, newindex As Integer
            Dim rdNew As RawDataSet = New RawDataSet
            With rdNew
                .RefKey = mvarRawDataSet.RefKey
                .RefObjType = mvarRawDataSet.RefObjType
                .ResetNumYGroups(6)
                .XUnits = mvarRawDataSet.XUnits
                .YUnits(1) = mvarRawDataSet.YUnits(1)
                .YUnits(2) = mvarRawDataSet.YUnits(2)
                .YUnits(3) = "None"
                .YUnits(4) = "None"
                .YUnits(5) = mvarRawDataSet.YUnits(3)
                .YUnits(6) = mvarRawDataSet.YUnits(4)
                For dataindex = 1 To mvarRawDataSet.NumDataPoints
                    newindex = .AddXYData(mvarRawDataSet.XValue(dataindex), mvarRawDataSet.YValue(dataindex, 1), 1, 0)

                    newindex = .AddXYData(mvarRawDataSet.XValue(dataindex), mvarRawDataSet.YValue(dataindex, 2), 2)

                    newindex = .AddXYData(mvarRawDataSet.XValue(dataindex), 0, 3)

                    newindex = .AddXYData(mvarRawDataSet.XValue(dataindex), 0, 4)

                    newindex = .AddXYData(mvarRawDataSet.XValue(dataindex), mvarRawDataSet.YValue(dataindex, 3), 5)

                    newindex = .AddXYData(mvarRawDataSet.XValue(dataindex), mvarRawDataSet.YValue(dataindex, 4), 6)

                Next dataindex
            End With
            mvarRawDataSet.CopyMeFrom(rdNew)
        End If
    End Sub
    ''' <summary>
    ''' True only for a standard fluid whose IndependentVariableType is not 2 and whose data set
    ''' exists, has exactly four Y groups, and has units for groups 3 and 4 that exist and both
    ''' belong to unit family 6.
    ''' </summary>
    Friend Function IsI4FluidFormat() As Boolean
        If FluidType = 1 And IndependentVariableType <> 2 Then 'Not TP Fluid
            If Not mvarRawDataSet Is Nothing Then
                If mvarRawDataSet.NumYGroups = 4 Then
                    If CommonStrings.UnitsExist(mvarRawDataSet.YUnits(3)) And CommonStrings.UnitsExist(mvarRawDataSet.YUnits(4)) Then
                        If Units_Mod.IsUnitsInFamily(6, mvarRawDataSet.YUnits(3)) And Units_Mod.IsUnitsInFamily(6, mvarRawDataSet.YUnits(4)) Then
                            Return True
                        End If
                    End If
                End If
            End If
        End If
        Return False
    End Function
#Region "Report Add to Listbox Routines"
    ''' <summary>
    ''' Adds a readable summary of the fluid to ListBox: header values for IndependentVariableType
    ''' 0, then viscosity and, only for types 0 and 1, conductivity, specific heat, enthalpy curves
    ''' and the density table. Constants are labeled a, b, c and onward from character code 97.
    ''' Indep_T is set only for type 0, so other types show an empty independent-variable label.
    ''' </summary>
    Friend Sub DisplayInfoInListBox(ByVal ListBox As ListBox)

        Dim Px As String, IndVar As Integer, FivePlaces As String, Indep_T As String
        Dim ColumnString As String
        Dim i As Integer, j As Integer, TestCrit As Boolean
        IndVar = IndependentVariableType
        Px = FluidIndVarText(IndVar, True, 1)
        Select Case IndVar
            Case 0

                Indep_T = FluidIndVarText(0, True, 0) & " (" & TemperatureUnits & ")"
                ListBox.Items.Add("Max Temperature= " & CommonStrings.ToSTR(MaxTemp) & " (" & TemperatureUnits & ")")
                ListBox.Items.Add("Min Temperature= " & CommonStrings.ToSTR(MinTemp) & " (" & TemperatureUnits & ")")
                ListBox.Items.Add(" ")
                ListBox.Items.Add("Molecular Weight= " & CommonStrings.ToSTR(MolecularWeight) & " amu")
                If Z > 0 Then ListBox.Items.Add("Compressibility Factor (Z)= " & CommonStrings.ToSTR(Z))
                If CommonStrings.UnitsExist(TcUnits) Then ListBox.Items.Add("Critical Temperature (Tc)= " & CommonStrings.ToSTR(TC) & " " & TcUnits)
                If CommonStrings.UnitsExist(PcUnits) Then ListBox.Items.Add("Critical Pressure (Pc)= " & CommonStrings.ToSTR(PC) & " " & PcUnits)
                If AcentricFactor <> 0 Then ListBox.Items.Add("Acentric Factor (omega)= " & CommonStrings.ToSTR(AcentricFactor))
        End Select
        ListBox.Items.Add(" ")
        ListBox.Items.Add("================================")
        ListBox.Items.Add("Dynamic Viscosity:")


        Select Case ViscosityCurveFitType
            Case -3
                TestCrit = False
                ' Viscosity counts as defined when any constant within the count is nonzero.
                For i = 0 To NumViscosityCurveFitConstants - 1
                    If ViscosityConstant(i) <> 0 Then
                        TestCrit = True
                        Exit For
                    End If

                Next i
                If TestCrit = False Then
                    ListBox.Items.Add("Not defined")
                Else
                    ListBox.Items.Add("Polynomial")
                    ListBox.Items.Add("Mu (" & ViscosityUnits & ") vs. " & Indep_T)
                    ListBox.Items.Add("Mu(" & Px & ") = a + b" & Px & " + c" & Px & "^2 + d" & Px & "^3 + e" & Px & "^4")
                    For i = 0 To NumViscosityCurveFitConstants - 1
                        ListBox.Items.Add(Convert.ToChar(97 + i) & "= " & vbTab & CommonStrings.ToSTR((ViscosityConstant(i))))
                    Next i
                End If
            Case 2
                ' RawDataSet here is the property, which returns the held object rather than a
                ' copy.
                If RawDataSet.NumDataPoints = 0 Then
                    ListBox.Items.Add("Not defined")
                Else
                    Dim Col As Integer
                    Col = InterpolatedColumn(1)
                    ListBox.Items.Add("X-Y Interpolated Data")
                    ListBox.Items.Add("Mu (" & ViscosityUnits & ") vs. " & Indep_T)
                    ListBox.Items.Add("Num" & vbTab & "X Data" & vbTab & "Y Data")
                    ColumnString = RawDataSet.DataList(Col, True, sepTypeEnum.sepTypeTab, True, False, False)
                    CommonControls.AddStringArrayToListBox_NotAFT(ListBox, ColumnString, True, False)
                End If
        End Select

        If IndependentVariableType < 0 Or IndependentVariableType > 1 Then Exit Sub

        'Thermal Cond
        ListBox.Items.Add(" ")
        ListBox.Items.Add("================================")
        ListBox.Items.Add("Thermal Conductivity:")

        Select Case ThermalConductivityCurveFitType
            Case -3
                ' Conductivity and specific heat test constants 0 to 4 whatever the count; indices
                ' past the count read as 0 through the accessors.
                If AllTextConstantsZero(fluidPropertyTypeEnum.fluidPropertyConductivity, 0, 4) Then
                    ListBox.Items.Add("No data")
                Else
                    ListBox.Items.Add("Polynomial")
                    ListBox.Items.Add("kt (" & ThermalConductivityUnits & ") vs. " & Indep_T)
                    ListBox.Items.Add("kt(" & Px & ") = a + b" & Px & " + c" & Px & "^2 + d" & Px & "^3 + e" & Px & "^4")
                    For i = 0 To NumThermalConductivityCurveFitConstants - 1
                        ListBox.Items.Add(Convert.ToChar(97 + i) & "= " & vbTab & CommonStrings.ToSTR((ThermalConductivityConstant(i))))
                    Next i
                End If
            Case 2
                If RawDataSet.NumDataPoints = 0 Then
                    ListBox.Items.Add("Not defined")
                Else
                    Dim Col As Integer
                    Col = InterpolatedColumn(3)
                    ListBox.Items.Add("X-Y Interpolated Data")
                    ListBox.Items.Add("kt (" & ThermalConductivityUnits & ") vs. " & Indep_T)
                    ListBox.Items.Add("Num" & vbTab & "X Data" & vbTab & "Y Data")
                    ColumnString = RawDataSet.DataList(Col, True, sepTypeEnum.sepTypeTab, True, False, False)
                    CommonControls.AddStringArrayToListBox_NotAFT(ListBox, ColumnString, True, False)
                End If
        End Select

        'Specific Heat
        ListBox.Items.Add(" ")
        ListBox.Items.Add("================================")
        ListBox.Items.Add("Specific Heat:")
        Select Case SpecificHeatCurveFitType
            Case -3
                If AllTextConstantsZero(fluidPropertyTypeEnum.fluidPropertySpecificHeat, 0, 4) Then
                    ListBox.Items.Add("No data")
                Else
                    ListBox.Items.Add("Polynomial")
                    ListBox.Items.Add("Cp (" & SpecificHeatUnits & ") vs. " & Indep_T)
                    ListBox.Items.Add("Cp(" & Px & ") = a + b" & Px & " + c" & Px & "^2 + d" & Px & "^3 + e" & Px & "^4")

                    For i = 0 To NumSpecificHeatCurveFitConstants - 1
                        ListBox.Items.Add(Convert.ToChar(97 + i) & "= " & vbTab & CommonStrings.ToSTR((SpecificHeatConstant(i))))
                    Next i

                End If
            Case 2
                If RawDataSet.NumDataPoints = 0 Then
                    ListBox.Items.Add("Not defined")
                Else
                    Dim Col As Integer
                    Col = InterpolatedColumn(2)
                    ListBox.Items.Add("X-Y Interpolated Data")
                    ListBox.Items.Add("Cp (" & SpecificHeatUnits & ") vs. " & Indep_T)
                    ListBox.Items.Add("Num" & vbTab & "X Data" & vbTab & "Y Data")
                    ColumnString = RawDataSet.DataList(Col, True, sepTypeEnum.sepTypeTab, True, False, False)
                    CommonControls.AddStringArrayToListBox_NotAFT(ListBox, ColumnString, True, False)
                End If


        End Select
        ListBox.Items.Add(" ")
        ListBox.Items.Add("================================")
        ListBox.Items.Add("Enthalpy:")
        If RefEnthalpy > -1.0E+30 Then
            ListBox.Items.Add("Reference Enthalpy " & CommonStrings.ToSTR((RefEnthalpy)) & " " & RefEnthalpyUnits)
            ListBox.Items.Add("at Reference Temperature " & CommonStrings.ToSTR((RefTemp)) & " " & TemperatureUnits)
        End If
        ListBox.Items.Add(" ")
        ListBox.Items.Add("h (" & EnthalpyUnits & ") vs. Temperature (" & TemperatureUnits & ")")
        Select Case EnthalpyCurveFitType
            Case -3
                ListBox.Items.Add("h(P,T) = a + bT + cT^2 + dT^3 + eT^4")

                'i is current pressure group's polynomial equation
                For i = 0 To NumPressure_EnthalpyCurves - 1
                    ' Each curve's pressure point is listed before its constants.
                    ListBox.Items.Add("at P= " & CommonStrings.ToSTR(EnthalpyTablePressurePoint(i)) & " " & Pressure_EnthalpyUnits)

                    For j = 0 To NumEnthalpyCurveFitConstants - 1
                        ListBox.Items.Add(Convert.ToChar(97 + j) & "= " & vbTab & CommonStrings.ToSTR((EnthalpyConstant(i, j))))
                    Next j
                Next i

            Case 2
                For i = 0 To NumPressure_EnthalpyCurves - 1
                    ListBox.Items.Add("at P= " & CommonStrings.ToSTR(EnthalpyTablePressurePoint(i)) & " " & Pressure_EnthalpyUnits)

                Next i

        End Select
        ListBox.Items.Add(" ")
        ListBox.Items.Add("================================")
        ListBox.Items.Add("Density Table:")
        ' The density table is listed only when its units exist and it has at least one curve.
        If CommonStrings.UnitsExist(DensityTableUnits) And NumPressure_DensityCurves > 0 Then
            ListBox.Items.Add(" ")
            ListBox.Items.Add("Rho (" & DensityTableUnits & ") vs. Temperature (" & TemperatureUnits & ")")


            Select Case DensityTableCurveFitType
                Case -3
                    ListBox.Items.Add("Rho(P,T) = a + bT + cT^2 + dT^3 + eT^4")

                    'i is current pressure group's polynomial equation
                    For i = 0 To NumPressure_DensityCurves - 1
                        ListBox.Items.Add("at P= " & CommonStrings.ToSTR(DensityPressurePoint(i)) & " " & Pressure_DensityUnits)

                        For j = 0 To NumDensityTableCurveFitConstants - 1
                            ListBox.Items.Add(Convert.ToChar(97 + j) & "= " & vbTab & CommonStrings.ToSTR((DensityTableConstant(i, j))))
                        Next j
                    Next i

                Case 2
                    For i = 0 To NumPressure_DensityCurves - 1
                        ListBox.Items.Add("at P= " & CommonStrings.ToSTR(DensityPressurePoint(i)) & " " & Pressure_DensityUnits)

                    Next i

            End Select
        Else
            ListBox.Items.Add("  No Density Data Defined")

        End If

    End Sub
    ''' <summary>
    ''' True when every constant from NFirst to NLast of the given property is 0. Only conductivity
    ''' and specific heat are mapped; for any other property ConstVal stays 0 and the result is
    ''' True.
    ''' </summary>
    Private Function AllTextConstantsZero(ByRef PropertyTypeFlag As fluidPropertyTypeEnum, ByVal NFirst As Integer, ByVal NLast As Integer) As Boolean

        'Check for a blank property

        Dim ConstVal As Single
        Dim i As Integer
        For i = NFirst To NLast  '0-4...
            Select Case PropertyTypeFlag
                Case fluidPropertyTypeEnum.fluidPropertyConductivity
                    ConstVal = ThermalConductivityConstant(i)
                Case fluidPropertyTypeEnum.fluidPropertySpecificHeat
                    ConstVal = SpecificHeatConstant(i)
                Case Else

            End Select

            If ConstVal <> 0 Then Return False
        Next i
        Return True
    End Function
#End Region
#Region " Density and Viscosity 'I' Type Fluids - AWK Properites Only "
    ''' <summary>
    ''' True for a standard fluid when any of the five single-curve fits has type 1; all other fluid
    ''' types return False.
    ''' </summary>
    Friend Function FluidHasAwkData() As Boolean

        If FluidType <> 1 And FluidType <> 1 Then 'sanity check only Not I type Or standard fluid database 
            Return False
        ElseIf DensityCurveFitType = 1 Then
            Return True
        ElseIf ViscosityCurveFitType = 1 Then
            Return True
        ElseIf VaporPressureCurveFitType = 1 Then
            Return True
        ElseIf SpecificHeatCurveFitType = 1 Then
            Return True
        ElseIf ThermalConductivityCurveFitType = 1 Then
            Return True
        End If

        Return False
    End Function
    Friend Sub DeleteAwkData()
        ' Each assignment of -3 runs its setter, which resets the count to 5, zeroes the constants
        ' and sets the equation to "None"; the following line then blanks the text, so swapping
        ' the two lines would leave "None".
        DensityCurveFitType = -3
        DensityEquation = ""
        ViscosityCurveFitType = -3
        ViscosityEquation = ""
        VaporPressureCurveFitType = -3
        VaporPressureEquation = ""
        SpecificHeatCurveFitType = -3
        SpecificHeatEquation = ""
        ThermalConductivityCurveFitType = -3
        ThermalConductivityEquation = ""

    End Sub
#End Region
End Class
