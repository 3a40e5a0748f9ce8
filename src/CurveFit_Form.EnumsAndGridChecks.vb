Partial Friend Class CurveFit_Form
    Inherits System.Windows.Forms.Form

#Region "Declarations"
#Region "Enums"
    Private Enum ActionEnum
        ActionPaste = 1
        ActionClearTable = 2
        ActionClearAll = 3
        ActionImport = 4
        ActionCopy = 5
    End Enum
    Private Enum ConfigStatus
        statusNONE                      'Unknown status
        statusEditing                   'Adding new curves, editing existing ones
        statusCurveDone                 'Completed curves store as string
        statusOtherData                 'Pump-defined data (meshes, fluid constants, etc...)
        statusView                      'Just viewing the contents, not adding anything
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        statusDataLoaded = 5
    End Enum

    Private Enum ConfigDataRows
        rowFixed = 0      'Fixed Column Variables
        rowParameter = 1    'Editable column variables
        rowParameterUnits = 2   'Unit definitions
    End Enum

    Private Enum pumpconfigtype
        configSimple
        configMultiple
        configOther
    End Enum
    ''' <summary>
    ''' Values start at 1, so an unset mvarFormUsageType (0) matches no member and falls to the Case
    ''' Else branches in the checks.
    ''' </summary>
    Private Enum formusageEnum
        formusagePump = 1
        formusageNonPumpJct = 2
        formusageFluidProperties = 3
        formusagePipeProperties = 4
        formusageInsulationProperties = 5
        formusageSpecialValve = 6
        formusageHexHeatRate = 7
        formusageReliefValve = 8
        formusageSolidProperties = 9
        formusageNSLPowerLaw = 10
        formusageNSLBinghamPlastic = 11
        formusageCheckValveDecelData = 12
        formusageNSLHerschelBulkley = 13
        formusageHexOverallHeatTransferCoefficient = 14
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        formusageDerivativeOutletPressure = 15
        formusageDerivativeInletPressure = 16
    End Enum
    Friend Enum pumpcomptypeEnum
        pumpcomptypePump
        pumpcomptypeCompressor
        pumpcomptypeFan
        pumpcomptypePAT
        pumpcomptypeCompressorMap
    End Enum
    Friend Enum colDependantTypeEnum
        colNotCurveFit = 0
        colIndependantX = 1
        colDependantY = 2
    End Enum
    Private Enum colEditTypeEnum
        colEditFixed = 0
        colEditNo = 1
        colEditYes = 2
        colEditOptional = 3
        colEditHidden = 4
    End Enum
    Private Enum FluidConstantsColEnum
        FluidConstantsColDescription = 0
        FluidConstantsColValue = 1
        FluidConstantsColUnits = 2
    End Enum
    Private Enum FluidConstantsRowEnum
        FluidConstantsRowHeader = 0
        FluidConstantsRowMw = 1
        FluidConstantsRowZ = 2
        FluidConstantsRowPc = 3
        FluidConstantsRowTc = 4
        FluidConstantsRowAcentricfactor = 5
        ''' <summary>
        ''' This shares the value 5 with the acentric factor row and marks the final row; a row
        ''' added after it needs this value raised too.
        ''' </summary>
        FluidConstantsRowLast = 5
    End Enum
#End Region
    ''' <summary>
    ''' Only the first value is explicit; the rest count up from 0 in declaration order.
    ''' </summary>
    Private Enum EditGridEnum
        editgridData = 0
        editgridPressDensity
        editgridPressEnthalpy
        editgridMeshData
    End Enum
    ''' <summary>
    ''' Values are implicit and counted from 0, so inserting an entry anywhere but the end renumbers
    ''' every entry after it.
    ''' </summary>
    Private Enum colDataTypeEnum
        colDataTypeCount = 0        'Numbers
        colDataTypeTime             'Time
        colDataTypeVolMassFlow      'Volume or mass flow
        colDataTypeHeadPressure     'Head or pressure drop
        colDataTypeNPSH             'NPSH
        colDataTypeEffPower         'Effective power
        colDataTypeKVariable        'Used for pump fitting
        colDataTypeCvVariable       'Used for pump fitting

        colDataTypeHeatRate            'Used for HEX data
        colDataTypeTemperature         'Temperature
        colDataTypeDensity             'Density
        colDataTypeDensityTable     'Used for density table fitting
        colDataTypeEnthalpyTable    'Used for enthalpy table fitting
        colDataTypeRidityCoeff         'Rigidity Coefficient
        colDataTypeSolidRatio          'Solid Ratio
        colDataTypeSpecificHeat        'Specific heat
        colDataTypeThermalConductivity 'Thermal conductivity
        colDataTypeVaporPressure       'Vapor pressure
        colDataTypeViscosity           'Viscosity

        colDataTypeYieldStress        'Yield stress
        colDataTypeBulkModulus         'Bulk modulus
        colDataTypePoissonRatio        'Poisson ratio

        colDataTypeShearRate    'Strain rate
        colDataTypeShearStress  'Stress

        colDataTypeLogShearRate    'Log Strain rate
        colDataTypeLogShearStress  'Log Stress

        colDataTypeKvVariable        'Used for valve loss vs Reynolds fitting
        colDataTypeVelocity         'Velocity
        colDataTypeAcceleration     'Acceleration

        colDataTypeOverallHeatTransferCoefficient

        colDataTypePowerLawN
        colDataTypePowerLawK
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        colDataTypePump_DynamicHead = 32
        colDataTypeTempSat = 33
        colDataTypeEnthalpyfSat = 34
        colDataTypePressureVapor = 35
    End Enum

    Friend Structure CurveFitConstStruct
        Public NumConstants As Integer
        Public CurveFitType As curvefittypeEnums
        Public ConstVal() As Single
    End Structure
    Private Structure DataChartStruct
        Public ChartOrder As Integer '1, 2, 3, 4, ...
        Public DoesChartHaveData As Boolean
        Public TabCaption As String

        Public Title As String
        Public XCol As Integer
        Public NumYCols As Integer
        Public YCol() As Integer
        Public YOnRight() As Boolean
        Public YDataOnly() As Boolean
        Public ShowYAxisText() As Boolean
    End Structure

#End Region



    ''' <summary>
    ''' Fires on mouse hover over a cell, not on selection, so the hint follows the pointer; the
    ''' matching hide is in GRD_Constants_LeaveCell.
    ''' </summary>
    Private Sub GRD_Data_EnterCell(ByVal sender As C1.Win.C1FlexGrid.C1FlexGrid, ByVal E As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Data.MouseEnterCell
        Dim TStr As String = ""
        ' The cell value is read before the row test; an empty or unset cell gives an empty or
        ' Nothing string and no hint.
        Dim TextStr As String = CType(sender.GetData(E.Row, E.Col), String)

        'Make sure selected cell is not a fixed row
        If E.Row <= GRD_Data.FrozenRows Then Exit Sub

        'OK, must be able to edit this cell. First see if it's text - the data should be a number
        If Not String.IsNullOrEmpty(TextStr) Then
            ' The parsed value is discarded; the parse only decides whether the text is a number.
            Dim TSng As Single
            ' Parsing follows the current culture, so the accepted decimal and group separators
            ' depend on the user's locale. On .NET Framework a value beyond the Single range also
            ' fails here.
            If Single.TryParse(TextStr, TSng) = False Then
                ' These hint texts pair with the messages in CheckGRD_Data, which add a request
                ' for a new value; keep both lists in step when a usage type is added.
                Select Case mvarFormUsageType
                    Case formusageEnum.formusagePump
                        Select Case PumpCompType
                            Case pumpcomptypeEnum.pumpcomptypePump, pumpcomptypeEnum.pumpcomptypePAT
                                TStr = "Only real numbers are allowed for pump data."
                            Case pumpcomptypeEnum.pumpcomptypeCompressor, pumpcomptypeEnum.pumpcomptypeCompressorMap
                                TStr = "Only real numbers are allowed for compressor data."
                            Case pumpcomptypeEnum.pumpcomptypeFan
                                TStr = "Only real numbers are allowed for fan data."
                        End Select
                    Case formusageEnum.formusageNonPumpJct
                        TStr = "Only real numbers are allowed for loss factors."
                    Case formusageEnum.formusageFluidProperties, formusageEnum.formusagePipeProperties, formusageEnum.formusageInsulationProperties, formusageEnum.formusageSolidProperties, formusageEnum.formusageCheckValveDecelData
                        TStr = "Only real numbers are allowed."
                    Case formusageEnum.formusageSpecialValve
                        TStr = "Only real numbers are allowed."
                    Case formusageEnum.formusageHexHeatRate
                        TStr = "Only real numbers are allowed."
                    Case formusageEnum.formusageHexOverallHeatTransferCoefficient
                        TStr = "Only real numbers are allowed."
                    Case formusageEnum.formusageNSLPowerLaw, formusageEnum.formusageNSLBinghamPlastic, formusageEnum.formusageNSLHerschelBulkley
                        TStr = "Only real numbers are allowed."
                    Case formusageEnum.formusageReliefValve
                        TStr = "Only real numbers are allowed."
                    Case Else
                        TStr = "Only real numbers are allowed."
                End Select
                ShowTooltip("", TStr, Nothing)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Stops at the first bad cell, so only one error is reported per call. ErrorsExist is only
    ''' ever set to True, never cleared, so the caller must reset it before calling.
    ''' </summary>
    Private Sub CheckGRD_Data(ByRef ErrorsExist As Boolean)
        Dim TStr As String = ""
        Dim rw, cl As Integer

        ' The scan starts one past FrozenRows, the same rows the hover hint skips. It starts at
        ' column 1, so column 0 is never validated.
        For rw = GRD_Data.FrozenRows + 1 To GRD_Data.Rows - 1
            For cl = 1 To GRD_Data.Cols - 1
                Dim TextStr As String = CType(GRD_Data.GetData(rw, cl), String)

                'Check that cell is blank or text. Blank is OK, text must be convertible to single
                If Not String.IsNullOrEmpty(TextStr) Then
                    Dim TSng As Single
                    ' This uses the same culture-dependent parse as the hover hint, so a value
                    ' that shows no hint also passes here.
                    If Single.TryParse(TextStr, TSng) = False Then
                        Select Case mvarFormUsageType
                            Case formusageEnum.formusagePump
                                Select Case PumpCompType
                                    Case pumpcomptypeEnum.pumpcomptypePump, pumpcomptypeEnum.pumpcomptypePAT
                                        TStr = "Only real numbers are allowed for pump data. Please enter a new value."
                                    Case pumpcomptypeEnum.pumpcomptypeCompressor, pumpcomptypeEnum.pumpcomptypeCompressorMap
                                        TStr = "Only real numbers are allowed for compressor data. Please enter a new value."
                                    Case pumpcomptypeEnum.pumpcomptypeFan
                                        TStr = "Only real numbers are allowed for fan data. Please enter a new value."
                                End Select
                            Case formusageEnum.formusageNonPumpJct
                                TStr = "Only real numbers are allowed for loss factors. Please enter a new loss factor."
                            Case formusageEnum.formusageFluidProperties, formusageEnum.formusagePipeProperties, formusageEnum.formusageInsulationProperties, formusageEnum.formusageSolidProperties, formusageEnum.formusageCheckValveDecelData
                                TStr = "Only real numbers are allowed. Please enter a new value."
                            Case formusageEnum.formusageSpecialValve
                                TStr = "Only real numbers are allowed. Please enter a new value."
                            Case formusageEnum.formusageHexHeatRate
                                TStr = "Only real numbers are allowed. Please enter a new value."
                            Case formusageEnum.formusageHexOverallHeatTransferCoefficient
                                TStr = "Only real numbers are allowed. Please enter a new value."
                            Case formusageEnum.formusageNSLPowerLaw, formusageEnum.formusageNSLBinghamPlastic, formusageEnum.formusageNSLHerschelBulkley
                                TStr = "Only real numbers are allowed. Please enter a new value."
                            Case formusageEnum.formusageReliefValve
                                TStr = "Only real numbers are allowed. Please enter a new value."
                            Case Else
                                TStr = "Only real numbers are allowed. Please enter a new value."
                        End Select
                        'setting the selection ensures the user will see the cell in error
                        GRD_Data.Select(rw, cl)
                        ' The cell is selected before the modal message opens, so it is already
                        ' highlighted while the message is shown.
                        ShowMessage(TStr, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                        ErrorsExist = True
                        ' The scan returns here so that only one message is shown, even when
                        ' several cells are bad.
                        Exit Sub
                    End If
                End If
            Next
        Next
    End Sub
    Private Sub GRD_Constants_LeaveCell(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.MouseLeaveCell, GRD_Data.MouseLeaveCell
        ' This one handler serves both grids because they share TTController, so leaving a cell in
        ' either grid hides whichever hint is showing.
        TTController.HideHint()
    End Sub

End Class
