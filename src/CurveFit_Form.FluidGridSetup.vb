' Builds the column layout and chart list for the fluid data grid from the fluid object's
' independent-variable type and the properties it has switched on. SetupFluidGrid first counts the
' columns for the chosen type. It then sizes the shared per-column arrays and fills one entry per
' column, keeping index 0 for a fixed count column. Each dependent column records its unit family,
' its slot in the raw data and its property ID, and each table adds ten columns. The method then
' makes one chart per single-property column, plus one ten-series chart per table, and finishes by
' sizing the grid, loading units and headers, and coloring the optional columns. The counting
' Select and the filling Select must add the same columns for each type, because the arrays are
' sized from the count alone.
Partial Friend Class CurveFit_Form
    Inherits System.Windows.Forms.Form




#Region " Setup Col Info "
    ''' <summary>
    ''' Must run before the grid is sized or loaded, because it sets NumDataCols, every Col* array,
    ''' FirstEnthalpyCol, FirstDensityCol and DataChartDefinition. It ends by calling the grid
    ''' sizing, unit loading, header and coloring routines itself. The fluid object's default
    ''' indexed property is tested as a flag for whether each property is included.
    ''' </summary>
    Private Sub SetupFluidGrid()

        'MIMIMUM COLUMN SIZE FOR OPTIONAL ROWS IS 1
        Select Case mvarFluidObj.IndependentVariableType
            ' NumDataCols starts at 1 for the independent-variable column, each included property
            ' adds 1, and each table adds 10. For example, Temperature with Density, Viscosity and
            ' EnthalpyTable gives 1 + 1 + 1 + 10 = 13 data columns. If none of the five Case
            ' branches matches, NumDataCols keeps its previous value.
            Case Is = ePropID.Temperature, ePropID.SolidRatio
                NumDataCols = 1
                If mvarFluidObj(ePropID.Density) Then NumDataCols = NumDataCols + 1                  'SG
                If mvarFluidObj(ePropID.Viscosity) Then NumDataCols = NumDataCols + 1                'Viscosity
                If mvarFluidObj(ePropID.SpecificHeat) Then NumDataCols = NumDataCols + 1             'SpecificHeat
                If mvarFluidObj(ePropID.ThermalConductivity) Then NumDataCols = NumDataCols + 1      'Thermal
                If mvarFluidObj(ePropID.VaporPressure) Then NumDataCols = NumDataCols + 1            'VAPOR PRESSURE
                If mvarFluidObj(ePropID.BulkModulus) Then NumDataCols = NumDataCols + 1              'BULK MODULUS
                If mvarFluidObj(ePropID.EnthalpyTable) Then NumDataCols = NumDataCols + 10           'ENTHALPY TABLE
                If mvarFluidObj(ePropID.DensityTable) Then NumDataCols = NumDataCols + 10            'DENSITY TABLE

            ' Counts the solid-ratio grid. It has rigidity and yield-stress columns but no
            ' specific heat, thermal conductivity or tables, which matches the columns the second
            ' Select adds for this type.
            Case Is = ePropID.Temperature_SolidRatio
                NumDataCols = 1
                If mvarFluidObj(ePropID.Density) Then NumDataCols = NumDataCols + 1                  'SG
                If mvarFluidObj(ePropID.Viscosity) Then NumDataCols = NumDataCols + 1                'Viscosity
                If mvarFluidObj(ePropID.RigidityModulus) Then NumDataCols = NumDataCols + 1          'Ridity Coeff
                If mvarFluidObj(ePropID.YieldStress) Then NumDataCols = NumDataCols + 1              'YieldStress
                If mvarFluidObj(ePropID.VaporPressure) Then NumDataCols = NumDataCols + 1            'VAPOR PRESSURE
                If mvarFluidObj(ePropID.BulkModulus) Then NumDataCols = NumDataCols + 1              'BULK MODULUS

            ' Counts PowerLawK and PowerLawN in place of viscosity. Yield stress is not counted
            ' here, so the fill step below must add yield stress only for PowerLaw_Temperature.
            Case Is = ePropID.PowerLawFluid
                NumDataCols = 1
                If mvarFluidObj(ePropID.Density) Then NumDataCols = NumDataCols + 1                  'SG
                If mvarFluidObj(ePropID.PowerLawK) Then NumDataCols = NumDataCols + 1                'PowerLawPowerLawKUnits_ID
                If mvarFluidObj(ePropID.PowerLawN) Then NumDataCols = NumDataCols + 1                'PowerLawNUnits_ID
                If mvarFluidObj(ePropID.SpecificHeat) Then NumDataCols = NumDataCols + 1             'SpecificHeat
                If mvarFluidObj(ePropID.ThermalConductivity) Then NumDataCols = NumDataCols + 1      'Thermal
                If mvarFluidObj(ePropID.VaporPressure) Then NumDataCols = NumDataCols + 1            'VAPOR PRESSURE
                If mvarFluidObj(ePropID.BulkModulus) Then NumDataCols = NumDataCols + 1              'BULK MODULUS

            ' Counts rigidity and yield stress in place of the power-law K and N. These take raw
            ' slots 2 and 3 in the fill step below.
            Case Is = ePropID.HerschelBulkley_Temperature
                NumDataCols = 1
                If mvarFluidObj(ePropID.Density) Then NumDataCols = NumDataCols + 1                  'SG
                If mvarFluidObj(ePropID.RigidityModulus) Then NumDataCols = NumDataCols + 1          'Ridity Coeff
                If mvarFluidObj(ePropID.YieldStress) Then NumDataCols = NumDataCols + 1              'YieldStress
                If mvarFluidObj(ePropID.SpecificHeat) Then NumDataCols = NumDataCols + 1             'SpecificHeat
                If mvarFluidObj(ePropID.ThermalConductivity) Then NumDataCols = NumDataCols + 1      'Thermal
                If mvarFluidObj(ePropID.VaporPressure) Then NumDataCols = NumDataCols + 1            'VAPOR PRESSURE
                If mvarFluidObj(ePropID.BulkModulus) Then NumDataCols = NumDataCols + 1              'BULK MODULUS

            ' Counts the same columns as PowerLawFluid plus yield stress. That extra column is why
            ' TPYieldBase shifts the later raw-data slots by one for this type.
            Case Is = ePropID.PowerLaw_Temperature
                NumDataCols = 1
                If mvarFluidObj(ePropID.Density) Then NumDataCols = NumDataCols + 1                  'SG
                If mvarFluidObj(ePropID.PowerLawK) Then NumDataCols = NumDataCols + 1                'PowerLawPowerLawKUnits_ID
                If mvarFluidObj(ePropID.PowerLawN) Then NumDataCols = NumDataCols + 1                'PowerLawNUnits_ID
                If mvarFluidObj(ePropID.YieldStress) Then NumDataCols = NumDataCols + 1              'YieldStress
                If mvarFluidObj(ePropID.SpecificHeat) Then NumDataCols = NumDataCols + 1             'SpecificHeat
                If mvarFluidObj(ePropID.ThermalConductivity) Then NumDataCols = NumDataCols + 1      'Thermal
                If mvarFluidObj(ePropID.VaporPressure) Then NumDataCols = NumDataCols + 1            'VAPOR PRESSURE
                If mvarFluidObj(ePropID.BulkModulus) Then NumDataCols = NumDataCols + 1              'BULK MODULUS

        End Select


        'SIZE COMMON ARRAYS
        ReDim ColDataType(NumDataCols)
        ' ReDim with NumDataCols as the upper bound gives indices 0 through NumDataCols. Index 0
        ' is the count column, and 1 through NumDataCols are the data columns. ReDim without
        ' Preserve clears any layout left from an earlier call.
        ReDim ColEditType(NumDataCols)
        ReDim ColUnitFamily(NumDataCols)
        ReDim ColUnits(NumDataCols)
        ReDim ColCurveFitConstants(NumDataCols)
        ReDim ColDependantType(NumDataCols)
        ReDim ColYRawDataIndex(NumDataCols)
        ReDim ColPropertyObjIndex(NumDataCols)
        ReDim ColFastChart(NumDataCols)

        Dim c, i, j As Integer

        'INITIALIZE CURVE FIT CONSTANTS
        For c = 1 To NumDataCols
            ' Only data columns 1 through NumDataCols get curve-fit defaults, and the count column
            ' at index 0 is skipped. Each column starts as a polynomial fit with no constants in
            ' use.
            ColCurveFitConstants(c).NumConstants = 0
            ColCurveFitConstants(c).CurveFitType = GlobalDeclarations.curvefittypeEnums.curvefittypePolynomial
            ' An upper bound of 4 gives five coefficient slots, 0 through 4, on every column.
            ReDim ColCurveFitConstants(c).ConstVal(4)
        Next c


        'FILL IN COMMON INFORMATION 
        c = 0

        ' Column 0 is the fixed, non-editable count column. It has no raw data and no property
        ' object, which the -1 indices mark. Its unit family and chart flag are not set here.
        ColDataType(c) = colDataTypeEnum.colDataTypeCount
        ColEditType(c) = colEditTypeEnum.colEditFixed
        ColDependantType(c) = colDependantTypeEnum.colNotCurveFit
        ColYRawDataIndex(c) = -1
        ColPropertyObjIndex(c) = -1

        Select Case mvarFluidObj.IndependentVariableType
            ' Temperature and SolidRatio share the same dependent-column layout and differ only in
            ' the independent X column picked by the inner If.
            Case Is = ePropID.Temperature, ePropID.SolidRatio

                '-- INDEPENDANT VARIABLE
                If mvarFluidObj.IndependentVariableType = ePropID.Temperature Then
                    c = c + 1

                    ColDataType(c) = colDataTypeEnum.colDataTypeTemperature
                    ColEditType(c) = colEditTypeEnum.colEditYes
                    ColUnitFamily(c) = UnitFamiliesEnum.UnitFamilyTemperature
                    ColDependantType(c) = colDependantTypeEnum.colIndependantX
                    ' The independent variable always reads raw slot 0. The dependent properties
                    ' below use fixed raw slots 1 through 6 whether or not the earlier properties
                    ' are included. So the grid column and the raw slot can differ: with Density
                    ' and Viscosity off, SpecificHeat lands in grid column 2 but reads raw slot 3.
                    ColYRawDataIndex(c) = 0
                    ColPropertyObjIndex(c) = -1
                    ' The X column is not charted on its own. It serves as the X axis of every
                    ' chart, through XCol = 1 below.
                    ColFastChart(c) = False     'DO WE CHART ?

                ElseIf mvarFluidObj.IndependentVariableType = ePropID.SolidRatio Then
                    c = c + 1

                    ColDataType(c) = colDataTypeEnum.colDataTypeSolidRatio
                    ColEditType(c) = colEditTypeEnum.colEditYes
                    ColUnitFamily(c) = UnitFamiliesEnum.UnitFamilySolidRatio
                    ColDependantType(c) = colDependantTypeEnum.colIndependantX
                    ColYRawDataIndex(c) = 0
                    ColPropertyObjIndex(c) = -1
                    ColFastChart(c) = False     'DO WE CHART ?

                End If


                '-- DENSITY
                If mvarFluidObj(ePropID.Density) Then
                    c = c + 1

                    ColDataType(c) = colDataTypeEnum.colDataTypeDensity
                    ColEditType(c) = colEditTypeEnum.colEditYes
                    ColUnitFamily(c) = UnitFamiliesEnum.UnitFamilyDensity
                    ColDependantType(c) = colDependantTypeEnum.colDependantY
                    ColYRawDataIndex(c) = 1
                    ' The property ID is stored so that each grid column can be traced back to its
                    ' property on the fluid object. The X and count columns have no property and
                    ' hold -1 instead.
                    ColPropertyObjIndex(c) = ePropID.Density
                    ' Every single-property dependent column is flagged for its own chart. The
                    ' chart count below is taken from these flags.
                    ColFastChart(c) = True     'DO WE CHART ?
                End If


                '-- VISCOSITY
                If mvarFluidObj(ePropID.Viscosity) Then
                    c = c + 1

                    ColDataType(c) = colDataTypeEnum.colDataTypeViscosity
                    ColEditType(c) = colEditTypeEnum.colEditYes
                    ColUnitFamily(c) = UnitFamiliesEnum.UnitFamilyViscosity
                    ColDependantType(c) = colDependantTypeEnum.colDependantY
                    ColYRawDataIndex(c) = 2
                    ColPropertyObjIndex(c) = ePropID.Viscosity
                    ColFastChart(c) = True     'DO WE CHART ?
                End If

                '-- SPECIFIC HEATS
                If mvarFluidObj(ePropID.SpecificHeat) Then
                    c = c + 1
                    ColDataType(c) = colDataTypeEnum.colDataTypeSpecificHeat
                    ColEditType(c) = colEditTypeEnum.colEditYes
                    ColUnitFamily(c) = UnitFamiliesEnum.UnitFamilySpecificHeat
                    ColDependantType(c) = colDependantTypeEnum.colDependantY
                    ColYRawDataIndex(c) = 3
                    ColPropertyObjIndex(c) = ePropID.SpecificHeat
                    ColFastChart(c) = True     'DO WE CHART ?
                End If


                '-- THERMAL CONDUCTIVITY
                If mvarFluidObj(ePropID.ThermalConductivity) Then
                    c = c + 1
                    ColDataType(c) = colDataTypeEnum.colDataTypeThermalConductivity
                    ' Thermal conductivity, vapor pressure and the table columns are marked
                    ' optional rather than required. ColorDataGridOptionalColumns at the end of
                    ' this method handles optional columns separately.
                    ColEditType(c) = colEditTypeEnum.colEditOptional
                    ColUnitFamily(c) = UnitFamiliesEnum.UnitFamilyThermalConductivity
                    ColDependantType(c) = colDependantTypeEnum.colDependantY
                    ColYRawDataIndex(c) = 4
                    ColPropertyObjIndex(c) = ePropID.ThermalConductivity
                    ColFastChart(c) = True     'DO WE CHART ?
                End If

                '-- VAPOR PRESSURE
                If mvarFluidObj(ePropID.VaporPressure) Then
                    c = c + 1
                    ColDataType(c) = colDataTypeEnum.colDataTypeVaporPressure
                    ColEditType(c) = colEditTypeEnum.colEditOptional
                    ColUnitFamily(c) = UnitFamiliesEnum.UnitFamilyPressure
                    ColDependantType(c) = colDependantTypeEnum.colDependantY
                    ColYRawDataIndex(c) = 5
                    ColPropertyObjIndex(c) = ePropID.VaporPressure
                    ColFastChart(c) = True     'DO WE CHART ?
                End If

                '-- BULK MODULUS
                If mvarFluidObj(ePropID.BulkModulus) Then
                    c = c + 1
                    ColDataType(c) = colDataTypeEnum.colDataTypeBulkModulus
                    ColEditType(c) = colEditTypeEnum.colEditYes
                    ColUnitFamily(c) = UnitFamiliesEnum.UnitFamilyBulkModulus
                    ColDependantType(c) = colDependantTypeEnum.colDependantY
                    ColYRawDataIndex(c) = 6
                    ColPropertyObjIndex(c) = ePropID.BulkModulus
                    ColFastChart(c) = True     'DO WE CHART ?
                End If


                '-- ENTHALPY TABLE
                FirstEnthalpyCol = 0

                If mvarFluidObj(ePropID.EnthalpyTable) Then
                    ' Adds ten consecutive enthalpy columns. FirstEnthalpyCol keeps the grid index
                    ' of the first one, and the enthalpy chart later rebuilds the whole run from
                    ' that one value.
                    For i = 1 To 10
                        c = c + 1
                        If i = 1 Then
                            FirstEnthalpyCol = c
                        End If
                        ColDataType(c) = colDataTypeEnum.colDataTypeEnthalpyTable
                        ColEditType(c) = colEditTypeEnum.colEditOptional
                        ColUnitFamily(c) = UnitFamiliesEnum.UnitFamilyEnthalpy
                        ColDependantType(c) = colDependantTypeEnum.colDependantY
                        ' The raw slots are consecutive from the fluid object's first enthalpy raw
                        ' column. If that first column is K, grid columns FirstEnthalpyCol through
                        ' FirstEnthalpyCol + 9 read raw slots K through K + 9.
                        ColYRawDataIndex(c) = mvarFluidObj.GetEnthalpyTableRawDataFirstCol + i - 1
                        ColPropertyObjIndex(c) = ePropID.EnthalpyTable
                        ' Table columns are left out of the per-column charts and are instead
                        ' drawn together on one combined chart.
                        ColFastChart(c) = False     'DO WE CHART ?
                    Next i
                End If

                '-- DENSITY TABLE
                FirstDensityCol = 0

                ' Works the same way as the enthalpy block. It adds ten density-table columns with
                ' consecutive raw slots from the density table's first raw column and records the
                ' first grid column in FirstDensityCol.
                If mvarFluidObj(ePropID.DensityTable) Then
                    For i = 1 To 10
                        c = c + 1
                        If i = 1 Then
                            FirstDensityCol = c
                        End If
                        ColDataType(c) = colDataTypeEnum.colDataTypeDensityTable
                        ColEditType(c) = colEditTypeEnum.colEditOptional
                        ColUnitFamily(c) = UnitFamiliesEnum.UnitFamilyDensity
                        ColDependantType(c) = colDependantTypeEnum.colDependantY
                        ColYRawDataIndex(c) = mvarFluidObj.GetDensityTableRawDataFirstCol + i - 1
                        ColPropertyObjIndex(c) = ePropID.DensityTable
                        ColFastChart(c) = False     'DO WE CHART ?
                    Next i
                End If


            ' In the combined temperature and solid-ratio case, solid ratio is the independent X
            ' column. The dependent raw slots run 1 through 6 as Density, Viscosity, rigidity,
            ' yield stress, vapor pressure and bulk modulus.
            Case Is = ePropID.Temperature_SolidRatio
                '--- SOLID GAS GRID

                '-- INDEP SolidRatios
                c = c + 1
                ColDataType(c) = colDataTypeEnum.colDataTypeSolidRatio
                ColEditType(c) = colEditTypeEnum.colEditYes
                ColUnitFamily(c) = UnitFamiliesEnum.UnitFamilySolidRatio
                ColDependantType(c) = colDependantTypeEnum.colIndependantX
                ColYRawDataIndex(c) = 0
                ColPropertyObjIndex(c) = -1
                ColFastChart(c) = False     'DO WE CHART ?


                '-- DENSITY
                If mvarFluidObj(ePropID.Density) Then
                    c = c + 1
                    ColDataType(c) = colDataTypeEnum.colDataTypeDensity
                    ColEditType(c) = colEditTypeEnum.colEditYes
                    ColUnitFamily(c) = UnitFamiliesEnum.UnitFamilyDensity
                    ColDependantType(c) = colDependantTypeEnum.colDependantY
                    ColYRawDataIndex(c) = 1
                    ColPropertyObjIndex(c) = ePropID.Density
                    ColFastChart(c) = True     'DO WE CHART ?
                End If


                '-- VISCOSITY
                If mvarFluidObj(ePropID.Viscosity) Then
                    c = c + 1
                    ColDataType(c) = colDataTypeEnum.colDataTypeViscosity
                    ColEditType(c) = colEditTypeEnum.colEditYes
                    ColUnitFamily(c) = UnitFamiliesEnum.UnitFamilyViscosity
                    ColDependantType(c) = colDependantTypeEnum.colDependantY
                    ColYRawDataIndex(c) = 2
                    ColPropertyObjIndex(c) = ePropID.Viscosity
                    ColFastChart(c) = True     'DO WE CHART ?
                End If

                '-- RidityCoeff
                If mvarFluidObj(ePropID.RigidityModulus) Then
                    c = c + 1
                    ColDataType(c) = colDataTypeEnum.colDataTypeRidityCoeff
                    ColEditType(c) = colEditTypeEnum.colEditYes
                    ' The rigidity column uses the viscosity unit family.
                    ColUnitFamily(c) = UnitFamiliesEnum.UnitFamilyViscosity
                    ColDependantType(c) = colDependantTypeEnum.colDependantY
                    ColYRawDataIndex(c) = 3
                    ColPropertyObjIndex(c) = ePropID.RigidityModulus
                    ColFastChart(c) = True     'DO WE CHART ?
                End If

                '-- YieldStress
                If mvarFluidObj(ePropID.YieldStress) Then
                    c = c + 1
                    ColDataType(c) = colDataTypeEnum.colDataTypeYieldStress
                    ColEditType(c) = colEditTypeEnum.colEditYes
                    ' Yield stress is converted with the bulk-modulus unit family, here and in the
                    ' power-law branches.
                    ColUnitFamily(c) = UnitFamiliesEnum.UnitFamilyBulkModulus
                    ColDependantType(c) = colDependantTypeEnum.colDependantY
                    ColYRawDataIndex(c) = 4
                    ColPropertyObjIndex(c) = ePropID.YieldStress
                    ColFastChart(c) = True     'DO WE CHART ?
                End If

                '-- VAPOR PRESSURE
                If mvarFluidObj(ePropID.VaporPressure) Then
                    c = c + 1
                    ColDataType(c) = colDataTypeEnum.colDataTypeVaporPressure
                    ColEditType(c) = colEditTypeEnum.colEditOptional
                    ColUnitFamily(c) = UnitFamiliesEnum.UnitFamilyPressure
                    ColDependantType(c) = colDependantTypeEnum.colDependantY
                    ColYRawDataIndex(c) = 5
                    ColPropertyObjIndex(c) = ePropID.VaporPressure
                    ColFastChart(c) = True
                End If

                '-- BULK MODULUS
                If mvarFluidObj(ePropID.BulkModulus) Then
                    c = c + 1
                    ColDataType(c) = colDataTypeEnum.colDataTypeBulkModulus
                    ColEditType(c) = colEditTypeEnum.colEditYes
                    ColUnitFamily(c) = UnitFamiliesEnum.UnitFamilyBulkModulus
                    ColDependantType(c) = colDependantTypeEnum.colDependantY
                    ColYRawDataIndex(c) = 6
                    ColPropertyObjIndex(c) = ePropID.BulkModulus
                    ColFastChart(c) = True     'DO WE CHART ?
                End If

                '------------------------------
            Case Is = ePropID.PowerLawFluid, ePropID.PowerLaw_Temperature, ePropID.HerschelBulkley_Temperature

                ' TPYieldBase is 1 only for PowerLaw_Temperature, where yield stress takes raw
                ' slot 4. Every property after it then moves up one slot. For example,
                ' SpecificHeat reads raw slot 4 for PowerLawFluid and HerschelBulkley_Temperature
                ' but slot 5 for PowerLaw_Temperature.
                Dim TPYieldBase As Integer
                If mvarFluidObj.IndependentVariableType = ePropID.PowerLaw_Temperature Then
                    TPYieldBase = 1
                Else
                    TPYieldBase = 0
                End If

                ' All three power-law-style types use temperature as the independent X column at
                ' raw slot 0.
                c = c + 1

                ColDataType(c) = colDataTypeEnum.colDataTypeTemperature
                ColEditType(c) = colEditTypeEnum.colEditYes
                ColUnitFamily(c) = UnitFamiliesEnum.UnitFamilyTemperature
                ColDependantType(c) = colDependantTypeEnum.colIndependantX
                ColYRawDataIndex(c) = 0
                ColPropertyObjIndex(c) = -1
                ColFastChart(c) = False     'DO WE CHART ?


                '-- DENSITY
                If mvarFluidObj(ePropID.Density) Then
                    c = c + 1
                    ColDataType(c) = colDataTypeEnum.colDataTypeDensity
                    ColEditType(c) = colEditTypeEnum.colEditYes
                    ColUnitFamily(c) = UnitFamiliesEnum.UnitFamilyDensity
                    ColDependantType(c) = colDependantTypeEnum.colDependantY
                    ColYRawDataIndex(c) = 1
                    ColPropertyObjIndex(c) = ePropID.Density
                    ColFastChart(c) = True     'DO WE CHART ?
                End If

                ' Only one of the two inner blocks runs. The power-law types put K and N in raw
                ' slots 2 and 3, while Herschel-Bulkley puts rigidity and yield stress in the same
                ' two slots.
                If mvarFluidObj.IndependentVariableType = ePropID.PowerLawFluid Or mvarFluidObj.IndependentVariableType = ePropID.PowerLaw_Temperature Then

                    '-- PowerLawK
                    If mvarFluidObj(ePropID.PowerLawK) Then
                        c = c + 1
                        ColDataType(c) = colDataTypeEnum.colDataTypePowerLawK
                        ColEditType(c) = colEditTypeEnum.colEditYes
                        ColUnitFamily(c) = UnitFamiliesEnum.UnitFamilyViscosity
                        ColDependantType(c) = colDependantTypeEnum.colDependantY
                        ColYRawDataIndex(c) = 2
                        ColPropertyObjIndex(c) = ePropID.PowerLawK
                        ColFastChart(c) = True     'DO WE CHART ?
                    End If

                    '-- PowerLawN
                    If mvarFluidObj(ePropID.PowerLawN) Then
                        c = c + 1
                        ColDataType(c) = colDataTypeEnum.colDataTypePowerLawN
                        ColEditType(c) = colEditTypeEnum.colEditYes
                        ' The power-law N column is the only column here with the unitless family.
                        ColUnitFamily(c) = UnitFamiliesEnum.Unitless
                        ColDependantType(c) = colDependantTypeEnum.colDependantY
                        ColYRawDataIndex(c) = 3
                        ColPropertyObjIndex(c) = ePropID.PowerLawN
                        ColFastChart(c) = True     'DO WE CHART ?
                    End If

                ElseIf mvarFluidObj.IndependentVariableType = ePropID.HerschelBulkley_Temperature Then
                    '-- RidityCoeff
                    If mvarFluidObj(ePropID.RigidityModulus) Then
                        c = c + 1
                        ColDataType(c) = colDataTypeEnum.colDataTypeRidityCoeff
                        ColEditType(c) = colEditTypeEnum.colEditYes
                        ColUnitFamily(c) = UnitFamiliesEnum.UnitFamilyViscosity
                        ColDependantType(c) = colDependantTypeEnum.colDependantY
                        ColYRawDataIndex(c) = 2
                        ColPropertyObjIndex(c) = ePropID.RigidityModulus
                        ColFastChart(c) = True     'DO WE CHART ?
                    End If

                    '-- YieldStress
                    If mvarFluidObj(ePropID.YieldStress) Then
                        c = c + 1
                        ColDataType(c) = colDataTypeEnum.colDataTypeYieldStress
                        ColEditType(c) = colEditTypeEnum.colEditYes
                        ColUnitFamily(c) = UnitFamiliesEnum.UnitFamilyBulkModulus
                        ColDependantType(c) = colDependantTypeEnum.colDependantY
                        ColYRawDataIndex(c) = 3
                        ColPropertyObjIndex(c) = ePropID.YieldStress
                        ColFastChart(c) = True     'DO WE CHART ?
                    End If
                End If


                '-- YieldStress
                If mvarFluidObj.IndependentVariableType = ePropID.PowerLaw_Temperature Then
                    ' Yield stress is added here only for PowerLaw_Temperature, after K and N, at
                    ' raw slot 4. This matches the extra column counted for that type and the
                    ' TPYieldBase shift applied below.
                    If mvarFluidObj(ePropID.YieldStress) Then
                        c = c + 1
                        ColDataType(c) = colDataTypeEnum.colDataTypeYieldStress
                        ColEditType(c) = colEditTypeEnum.colEditYes
                        ColUnitFamily(c) = UnitFamiliesEnum.UnitFamilyBulkModulus
                        ColDependantType(c) = colDependantTypeEnum.colDependantY
                        ColYRawDataIndex(c) = 4
                        ColPropertyObjIndex(c) = ePropID.YieldStress
                        ColFastChart(c) = True     'DO WE CHART ?
                    End If
                End If

                '-- SPECIFIC HEATS
                If mvarFluidObj(ePropID.SpecificHeat) Then
                    c = c + 1
                    ColDataType(c) = colDataTypeEnum.colDataTypeSpecificHeat
                    ColEditType(c) = colEditTypeEnum.colEditYes
                    ColUnitFamily(c) = UnitFamiliesEnum.UnitFamilySpecificHeat
                    ColDependantType(c) = colDependantTypeEnum.colDependantY
                    ' For example, SpecificHeat reads raw slot 4 + 0 = 4, or 4 + 1 = 5 when
                    ' PowerLaw_Temperature has added yield stress. Thermal conductivity, vapor
                    ' pressure and bulk modulus follow at 5, 6 and 7, each plus the same shift.
                    ColYRawDataIndex(c) = 4 + TPYieldBase
                    ColPropertyObjIndex(c) = ePropID.SpecificHeat
                    ColFastChart(c) = True     'DO WE CHART ?
                End If


                '-- THERMAL CONDUCTIVITY
                If mvarFluidObj(ePropID.ThermalConductivity) Then
                    c = c + 1
                    ColDataType(c) = colDataTypeEnum.colDataTypeThermalConductivity
                    ColEditType(c) = colEditTypeEnum.colEditOptional
                    ColUnitFamily(c) = UnitFamiliesEnum.UnitFamilyThermalConductivity
                    ColDependantType(c) = colDependantTypeEnum.colDependantY
                    ColYRawDataIndex(c) = 5 + TPYieldBase
                    ColPropertyObjIndex(c) = ePropID.ThermalConductivity
                    ColFastChart(c) = True     'DO WE CHART ?
                End If

                '-- VAPOR PRESSURE
                If mvarFluidObj(ePropID.VaporPressure) Then
                    c = c + 1
                    ColDataType(c) = colDataTypeEnum.colDataTypeVaporPressure
                    ColEditType(c) = colEditTypeEnum.colEditOptional
                    ColUnitFamily(c) = UnitFamiliesEnum.UnitFamilyPressure
                    ColDependantType(c) = colDependantTypeEnum.colDependantY
                    ColYRawDataIndex(c) = 6 + TPYieldBase
                    ColPropertyObjIndex(c) = ePropID.VaporPressure
                    ColFastChart(c) = True
                End If

                '-- BULK MODULUS
                If mvarFluidObj(ePropID.BulkModulus) Then
                    c = c + 1
                    ColDataType(c) = colDataTypeEnum.colDataTypeBulkModulus
                    ColEditType(c) = colEditTypeEnum.colEditYes
                    ColUnitFamily(c) = UnitFamiliesEnum.UnitFamilyBulkModulus
                    ColDependantType(c) = colDependantTypeEnum.colDependantY
                    ColYRawDataIndex(c) = 7 + TPYieldBase
                    ColPropertyObjIndex(c) = ePropID.BulkModulus
                    ColFastChart(c) = True     'DO WE CHART ?
                End If


        End Select


        'DEFINE DATA CHARTS
        NumDataCharts = 0
        ' Counts only the columns flagged for fast charting, so the X column, the count column and
        ' the table columns are not counted.
        For c = 1 To NumDataCols
            If ColFastChart(c) Then NumDataCharts = NumDataCharts + 1
        Next

        ' An upper bound of NumDataCharts - 1 gives exactly one zero-based definition per flagged
        ' column. The table charts are appended after these with ReDim Preserve.
        ReDim DataChartDefinition(NumDataCharts - 1)
        j = 0
        For c = 1 To NumDataCols
            If ColFastChart(c) Then
                ' j counts the charts made so far. Chart j - 1 is filled next, and its ChartOrder
                ' equals its array index.
                j = j + 1
                DataChartDefinition(j - 1).ChartOrder = j - 1
                With DataChartDefinition(j - 1)
                    .NumYCols = 1

                    ' With NumYCols = 1, each array gets slots 0 and 1. The Y-series arrays are
                    ' used from index 1, so slot 0 stays unused.
                    ReDim .YCol(.NumYCols)
                    ReDim .YOnRight(.NumYCols)
                    ReDim .YDataOnly(.NumYCols)
                    ReDim .ShowYAxisText(.NumYCols)

                    ' Grid column 1 is the independent variable in every branch above, so every
                    ' chart uses it as its X axis.
                    .XCol = 1

                    .YCol(1) = c
                    .YOnRight(1) = False
                    .YDataOnly(1) = False
                    .ShowYAxisText(1) = True

                    ' The tab caption comes from the charted column's data type. The title is left
                    ' empty for single-property charts.
                    .TabCaption = GetColDataTypeStringForCol(.YCol(1), False)
                    .Title = ""
                End With
            End If
        Next


        'ENTHALPY TABLE CHART
        If FirstEnthalpyCol > 0 Then
            NumDataCharts = NumDataCharts + 1
            ' Preserve keeps the definitions already built while the array grows by one slot for
            ' this chart.
            ReDim Preserve DataChartDefinition(NumDataCharts - 1)


            With DataChartDefinition(NumDataCharts - 1)
                .ChartOrder = NumDataCharts - 1

                .NumYCols = 10

                ReDim .YCol(.NumYCols)
                ReDim .YOnRight(.NumYCols)
                ReDim .YDataOnly(.NumYCols)
                ReDim .ShowYAxisText(.NumYCols)

                .XCol = 1


                For i = 1 To .NumYCols
                    ' Series i plots grid column FirstEnthalpyCol + i - 1. For example, with
                    ' FirstEnthalpyCol = 5 the ten series are columns 5 through 14, the block
                    ' filled by the enthalpy loop.
                    .YCol(i) = i + FirstEnthalpyCol - 1
                    .YOnRight(i) = False
                    .YDataOnly(i) = False
                    .ShowYAxisText(i) = True
                Next

                .TabCaption = "Enthalpy Graph"
                .Title = "Enthalpy"
            End With
        End If

        'DENSITY TABLE CHART
        If FirstDensityCol > 0 Then
            ' The density table chart is appended after the enthalpy chart. When both tables are
            ' present, it takes the last index and the enthalpy chart the one before it.
            NumDataCharts = NumDataCharts + 1
            ReDim Preserve DataChartDefinition(NumDataCharts - 1)


            With DataChartDefinition(NumDataCharts - 1)
                .ChartOrder = NumDataCharts - 1

                .NumYCols = 10

                ReDim .YCol(.NumYCols)
                ReDim .YOnRight(.NumYCols)
                ReDim .YDataOnly(.NumYCols)
                ReDim .ShowYAxisText(.NumYCols)

                .XCol = 1


                For i = 1 To .NumYCols
                    ' The ten series cover the consecutive density-table columns starting at
                    ' FirstDensityCol, in the same way as the enthalpy series.
                    .YCol(i) = i + FirstDensityCol - 1
                    .YOnRight(i) = False
                    .YDataOnly(i) = False
                    .ShowYAxisText(i) = True
                Next

                .TabCaption = "Density Graph"
                .Title = "Density"
            End With
        End If


        'SIZE GRID
        SizeGrid(True, True)

        'LOAD UNITS
        LoadFluidPropertyUnits()
        ' The header setup runs after the grid has been sized and the units loaded, and before the
        ' optional columns are colored.
        SetConstantGridHeaders()

        'COLOR OPTONAL COLUMNS
        ColorDataGridOptionalColumns()

        ' This is the last step, so the generic grid sizing runs after all columns, units, headers
        ' and colors are in place.
        CommonControls.SizeGridGeneric(GRD_Data, 20, 0, False, False)
    End Sub

#End Region

End Class
