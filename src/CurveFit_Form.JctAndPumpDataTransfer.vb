' Copies the curve-fit form's edited data back into junction and pump objects. Both public
' transfer routines first call TransferUnitsToRawDataObj, which reads each column's unit text from
' grid row 2 and stores it on RawDataObj. They then write flow, pressure and power types and
' units, curve-fit constants or pump configurations, reference density or inlet conditions, and
' MaxGraphX onto the target object. The remaining routines are grid helpers: one clears the table
' after a prompt, one copies data rows to the clipboard, and one builds a three-point quadratic
' from a single entered point.
Option Strict Off
Option Explicit On

Imports System.Math
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class CurveFit_Form
    Inherits System.Windows.Forms.Form

	' ====================================================
	' Form Declarations
	' ====================================================
    ' ====================================================
    ' Form Properties
    ' ====================================================
    ' ====================================================
    ' Form controls
    ' ====================================================
    ' ====================================================
    ' Form methods
    ' ====================================================
	Friend Sub XferJctDataFromForm(ByRef SourceForm As Junction_Mod.iSpecWinCurveData)
           ' When EXE_Mode is on, a failing statement (for example CSingle on non-numeric text) is
           ' skipped and the transfer carries on with the next line rather than stopping.
           If EXE_Mode Then On Error Resume Next

           Cursor.Current = Cursors.WaitCursor

           ' Units must reach RawDataObj before the copy below, so the temporary raw data object
           ' on the source form gets the current units along with the data.
           TransferUnitsToRawDataObj()


           SourceForm.cTempRawDataObj.CopyMeFrom(RawDataObj)

           Dim ColNum As Integer
           Dim RowNum As Integer
           With SourceForm.cFormJctObj.SpecificJunctionType
               ' Grid column 1 is checked for flow or head, and column 2 for head. If column 1
               ' holds flow and column 2 holds head, both the flow and pressure settings are
               ' written.
               If ColDataType(1) = colDataTypeEnum.colDataTypeVolMassFlow Then
                   .FlowType = FlowType
                   .FlowUnits = GetRENVEVIAInternalUnit(FlowParameterUnitType(FlowType), GRD_Data.Cell(CellPropertySettings.flexcpText, 2, GetGridColForDataType(CurveFit_Form.colDataTypeEnum.colDataTypeVolMassFlow)))
               ElseIf ColDataType(1) = colDataTypeEnum.colDataTypeHeadPressure Then
                   .PressureType = PressureType
                   .PressureUnits = GetRENVEVIAInternalUnit(PressureParameterUnitType(PressureType), GRD_Data.Cell(CellPropertySettings.flexcpText, 2, GetGridColForDataType(CurveFit_Form.colDataTypeEnum.colDataTypeHeadPressure)))
               End If
               If ColDataType(2) = colDataTypeEnum.colDataTypeHeadPressure Then
                   .PressureType = PressureType
                   .PressureUnits = GetRENVEVIAInternalUnit(PressureParameterUnitType(PressureType), GRD_Data.Cell(CellPropertySettings.flexcpText, 2, GetGridColForDataType(CurveFit_Form.colDataTypeEnum.colDataTypeHeadPressure)))
               End If
               ' Constants are always taken from grid column 2, the dependent column whose fit is
               ' stored on the junction.
               ColNum = 2
               .CurveFitType = ColCurveFitConstants(ColNum).CurveFitType
               Select Case .CurveFitType
                   Case curvefittypeEnums.curvefittypePolynomial, curvefittypeEnums.curvefittypeVariableK, curvefittypeEnums.curvefittypeSpecialValve
                       .NumCurveFitConsts = ColCurveFitConstants(ColNum).NumConstants
                       ' Slots 0 to 4 are zeroed first so no stale constants remain from an
                       ' earlier fit. For example, a fit with 3 constants fills slots 0 to 2 and
                       ' leaves slots 3 and 4 at 0.
                       For RowNum = 0 To 4
                           .CurveFitConstant(RowNum) = 0
                       Next
                       For RowNum = 0 To ColCurveFitConstants(ColNum).NumConstants - 1
                           .CurveFitConstant(RowNum) = ColCurveFitConstants(ColNum).ConstVal(RowNum)
                       Next
                   ' An XY interpolation keeps no fit constants, so the count is set to 0 and the
                   ' old constant values are left untouched.
                   Case curvefittypeEnums.curvefittypeXYInterpolation
                       .NumCurveFitConsts = 0
               End Select

               ' The option buttons are tested in order and only the first checked one is used.
               ' The user value and units are stored only for the user-specified choice; a
               ' non-numeric entry raises an error on CSingle.
               If OPT_NoDensityCorrection.Checked Then
                   .RefDensityType = refdensityEnum.NoCorrection
               ElseIf OPT_WaterSTP.Checked Then
                   .RefDensityType = refdensityEnum.WaterAtSTP
               ElseIf OPT_UserSpecified.Checked Then
                   .RefDensityType = refdensityEnum.UserSpecified
                   .RefDensityUserValue = CSingle(TXT_UserRefDensity.Text)
                   .RefDensityUserUnits = CMB_UserRefDensityUnits.Text
               End If
               ' The graph's X-axis maximum is saved so the curve is drawn at the same scale next
               ' time.
               .MaxGraphX = mvarMaxGraphX
           End With

           Cursor.Current = Cursors.Default
       End Sub

       ''' <summary>
       ''' Maps each grid column's unit text (row 2) to an internal unit name on RawDataObj, where
       ''' ColYRawDataIndex gives the Y series a column feeds and values of 0 or less mean the
       ''' column is not a Y series. Every branch does nothing when RawDataObj is Nothing.
       ''' </summary>
       Private Sub TransferUnitsToRawDataObj()
           If EXE_Mode Then On Error Resume Next

           Dim Col As Integer
           With Me
               Select Case mvarFormUsageType
                   Case formusageEnum.formusageNonPumpJct, formusageEnum.formusageSpecialValve, formusageEnum.formusageHexHeatRate, formusageEnum.formusageHexOverallHeatTransferCoefficient
                       If RawDataObj IsNot Nothing Then
                           With RawDataObj
                               ' Here the X units always come from the flow column, whichever
                               ' column holds the independent data.
                               .XUnits = GetRENVEVIAInternalUnit(FlowParameterUnitType(FlowType), GRD_Data.Cell(CellPropertySettings.flexcpText, 2, GetGridColForDataType(CurveFit_Form.colDataTypeEnum.colDataTypeVolMassFlow)))
                               For Col = 1 To GRD_Data.Cols - 1
                                   ' Column 0 is skipped; Y series are numbered from 1, so an
                                   ' index of 0 or less means the column stores no Y data.
                                   If ColYRawDataIndex(Col) > 0 Then
                                       Select Case ColDataType(Col)
                                           ' Loss-coefficient columns get no units because they
                                           ' are treated as dimensionless here.
                                           Case colDataTypeEnum.colDataTypeKVariable 'ignore header loss coefficients
                                           Case Else
                                               .YUnits(ColYRawDataIndex(Col)) = GetRENVEVIAInternalUnit(ColUnitFamily(Col), GRD_Data.Cell(CellPropertySettings.flexcpText, 2, Col))
                                       End Select
                                   End If
                               Next Col
                           End With
                       End If
                   ' Pump data has a fixed layout: Y series 1 and 2 both take the head column's
                   ' units, and series 3 takes the efficiency or power column's units.
                   Case formusageEnum.formusagePump
                       If RawDataObj IsNot Nothing Then
                           With RawDataObj
                               .XUnits = GetRENVEVIAInternalUnit(FlowParameterUnitType(FlowType), GRD_Data.Cell(CellPropertySettings.flexcpText, 2, GetGridColForDataType(CurveFit_Form.colDataTypeEnum.colDataTypeVolMassFlow)))
                               .YUnits(1) = GetRENVEVIAInternalUnit(PressureParameterUnitType(PressureType), GRD_Data.Cell(CellPropertySettings.flexcpText, 2, GetGridColForDataType(CurveFit_Form.colDataTypeEnum.colDataTypeHeadPressure)))
                               .YUnits(2) = GetRENVEVIAInternalUnit(PressureParameterUnitType(PressureType), GRD_Data.Cell(CellPropertySettings.flexcpText, 2, GetGridColForDataType(CurveFit_Form.colDataTypeEnum.colDataTypeHeadPressure)))
                               .YUnits(3) = GetRENVEVIAInternalUnit(EfficiencyParameterUnitType(PowerType), GRD_Data.Cell(CellPropertySettings.flexcpText, 2, GetGridColForDataType(CurveFit_Form.colDataTypeEnum.colDataTypeEffPower)))
                           End With
                       End If
                   Case formusageEnum.formusageFluidProperties
                       If RawDataObj IsNot Nothing Then
                           With RawDataObj
                               For Col = 1 To GRD_Data.Cols - 1
                                   If ColYRawDataIndex(Col) > 0 Then
                                       .YUnits(ColYRawDataIndex(Col)) = GetRENVEVIAInternalUnit(ColUnitFamily(Col), GRD_Data.Cell(CellPropertySettings.flexcpText, 2, Col))
                                   ElseIf ColYRawDataIndex(Col) = 0 And ColDependantType(Col) = colDependantTypeEnum.colIndependantX Then
                                       Select Case CMB_FluidPropertyIndependentVariable.RENVEVIAListSelectedValue
                                           Case fluidPropertyIndependentVariableEnum.PropPressure, fluidPropertyIndependentVariableEnum.propDensity, fluidPropertyIndependentVariableEnum.propSpecificEnergy, fluidPropertyIndependentVariableEnum.propSonicVelocity
                                               .XUnits = GetRENVEVIAInternalUnit(UnitFamilyEnum.UnitFamilyPressure, GRD_Data.Cell(CellPropertySettings.flexcpText, 2, Col))
                                           Case fluidPropertyIndependentVariableEnum.PropConcentrationWt
                                               ' Concentration X data is stored as "Percent"
                                               ' whatever unit text the grid shows.
                                               .XUnits = "Percent"
                                           Case fluidPropertyIndependentVariableEnum.PropConcentrationVol
                                               .XUnits = "Percent"
                                       End Select
                                   End If
                               Next Col
                           End With
                       End If
                   Case formusageEnum.formusagePipeProperties, formusageEnum.formusageInsulationProperties, formusageEnum.formusageSolidProperties, formusageEnum.formusageNSLPowerLaw, formusageEnum.formusageNSLBinghamPlastic, formusageEnum.formusageNSLHerschelBulkley
                       If RawDataObj IsNot Nothing Then
                           With RawDataObj
                               For Col = 1 To GRD_Data.Cols - 1
                                   If ColYRawDataIndex(Col) > 0 Then
                                       .YUnits(ColYRawDataIndex(Col)) = GetRENVEVIAInternalUnit(ColUnitFamily(Col), GRD_Data.Cell(CellPropertySettings.flexcpText, 2, Col))
                                   ElseIf ColYRawDataIndex(Col) = 0 And ColDependantType(Col) = colDependantTypeEnum.colIndependantX Then
                                       ' For these usages the independent column's own unit family
                                       ' is used directly.
                                       .XUnits = GetRENVEVIAInternalUnit(ColUnitFamily(Col), GRD_Data.Cell(CellPropertySettings.flexcpText, 2, Col))
                                   End If
                               Next Col
                           End With
                       End If
                   Case formusageEnum.formusageReliefValve
                       If RawDataObj IsNot Nothing Then
                           With RawDataObj
                               ' Relief-valve X data is the pressure column, and the single Y
                               ' series is stored with units "None".
                               .XUnits = GetRENVEVIAInternalUnit(ColUnitFamily(GetGridColForDataType(CurveFit_Form.colDataTypeEnum.colDataTypeHeadPressure)), GRD_Data.Cell(CellPropertySettings.flexcpText, 2, GetGridColForDataType(CurveFit_Form.colDataTypeEnum.colDataTypeHeadPressure)))
                               .YUnits(1) = "None"
                           End With
                       End If
                   Case formusageEnum.formusageCheckValveDecelData
                       If RawDataObj IsNot Nothing Then
                           With RawDataObj
                               ' Unlike the other branches, this loop starts at column 0 and picks
                               ' columns by dependant type. Y units are set only when the column
                               ' also has a positive Y index.
                               For Col = 0 To GRD_Data.Cols - 1
                                   If ColDependantType(Col) = colDependantTypeEnum.colIndependantX Then
                                       .XUnits = GetRENVEVIAInternalUnit(ColUnitFamily(Col), GRD_Data.Cell(CellPropertySettings.flexcpText, 2, Col))
                                   ElseIf ColDependantType(Col) = colDependantTypeEnum.colDependantY Then
                                       If ColYRawDataIndex(Col) > 0 Then
                                           .YUnits(ColYRawDataIndex(Col)) = GetRENVEVIAInternalUnit(ColUnitFamily(Col), GRD_Data.Cell(CellPropertySettings.flexcpText, 2, Col))
                                       End If
                                   End If
                               Next Col
                           End With
                       End If
               End Select
           End With
       End Sub

	''' <summary>
	''' Writes units, pump configurations and reference conditions from the form into the junction's
	''' pump object. The form's own config list (mvarPumpConfig, mvarNumPumpConfigs,
	''' mvarCurrentConfig) replaces whatever configs the pump held.
	''' </summary>
	Friend Sub XferPumpDataFromForm(ByRef FormJctObj As JunctionCommon)
           If EXE_Mode Then On Error Resume Next

           With Me
               Cursor.Current = Cursors.WaitCursor

               TransferUnitsToRawDataObj()

               ' If the pump has a selected configuration but Y series 1 (head) is empty, that
               ' configuration is dropped from the form's list and the current index is reset to
               ' 0. This runs before the configs are rebuilt below.
               If FormJctObj.JPump.CurrentConfig > 0 Then
                   If RawDataObj IsNot Nothing Then
                       With RawDataObj
                           If Not .YDataExists(1) Then
                               RemovePumpConfig(mvarCurrentConfig)
                               mvarCurrentConfig = 0
                           End If
                       End With
                   End If
               End If

               With FormJctObj.JPump
                   .FlowType = FlowType
                   .FlowUnits = GetRENVEVIAInternalUnit(FlowParameterUnitType(FlowType), GRD_Data.Cell(CellPropertySettings.flexcpText, 2, GetGridColForDataType(CurveFit_Form.colDataTypeEnum.colDataTypeVolMassFlow)))
                   .PressureType = PressureType
                   .PressureUnits = GetRENVEVIAInternalUnit(PressureParameterUnitType(PressureType), GRD_Data.Cell(CellPropertySettings.flexcpText, 2, GetGridColForDataType(CurveFit_Form.colDataTypeEnum.colDataTypeHeadPressure)))
                   .PowerType = PowerType
                   .PowerUnits = GetRENVEVIAInternalUnit(EfficiencyParameterUnitType(PowerType), GRD_Data.Cell(CellPropertySettings.flexcpText, 2, GetGridColForDataType(CurveFit_Form.colDataTypeEnum.colDataTypeEffPower)))
                   ' For multiple configurations the old selection is remembered, because
                   ' ClearConfigs discards it and NewConfigNumber maps it to its position after
                   ' the form's edits.
                   Select Case mvarConfigType
                       Case pumpconfigtype.configMultiple
                           Dim Temp As Integer = .CurrentConfig
                           .ClearConfigs()
                           .CurrentConfig = NewConfigNumber(Temp)
                           ' A result of 0 when an earlier selection existed means the selected
                           ' configuration was deleted on the form. The message wording depends on
                           ' the component type.
                           If .CurrentConfig = 0 And Temp > 0 Then
                               Select Case PumpCompType
                                   Case pumpcomptypeEnum.pumpcomptypePump
                                       ShowMessage("The current configuration has been deleted. Please choose another pump configuration.", , MessageBoxIcon.Exclamation, Me)
                                   Case CurveFit_Form.pumpcomptypeEnum.pumpcomptypeCompressor
                                       ShowMessage("The current configuration has been deleted. Please choose another compressor configuration.", , MessageBoxIcon.Exclamation, Me)
                                   Case CurveFit_Form.pumpcomptypeEnum.pumpcomptypeCompressorMap
                                       ShowMessage("The current configuration has been deleted. Please choose another compressor map configuration.", , MessageBoxIcon.Exclamation, Me)
                                   Case pumpcomptypeEnum.pumpcomptypeFan
                                       ShowMessage("The current configuration has been deleted. Please choose another fan configuration.", , MessageBoxIcon.Exclamation, Me)
                                   Case pumpcomptypeEnum.pumpcomptypePAT
                                       ShowMessage("The current configuration has been deleted. Please choose another pump as turbine configuration.", , MessageBoxIcon.Exclamation, Me)
                               End Select
                           End If
                           ' Configurations are re-added in order 1 to mvarNumPumpConfigs, so the
                           ' pump's numbering matches the form's. With 3 form configs, pump
                           ' configs 1 to 3 are created and each is assigned from the matching
                           ' form slot.
                           For ConfigNum = 1 To mvarNumPumpConfigs
                               .AddPumpConfig()
                               .PumpConfig(ConfigNum) = mvarPumpConfig(ConfigNum)
                           Next
                       ' In single-configuration mode the form holds its one config in slot 1, and
                       ' it is stored under the current config number. Nothing is added when that
                       ' number is 0.
                       Case Else
                           .ClearConfigs()
                           If mvarCurrentConfig > 0 Then
                               .AddPumpConfig()
                               .PumpConfig(mvarCurrentConfig) = mvarPumpConfig(1)
                           End If
                   End Select

                   ' Grid row 1 holds the header text of the head column. A "Compression Ratio"
                   ' header selects inlet reference conditions instead of a density correction.
                   Select Case GRD_Data.TextMatrix(1, GetGridColForDataType(CurveFit_Form.colDataTypeEnum.colDataTypeHeadPressure))
                       Case "Compression Ratio"
                           ' ISO conditions need no values. User-specified conditions store both
                           ' the values and their units, and non-numeric text fails on CSingle.
                           If OPT_ISOConditions.Checked Then
                               .RefInletConditionsType = refInletConditionsEnum.ISO
                           ElseIf OPT_UserSpecifiedInletConditions.Checked Then
                               .RefInletConditionsType = refInletConditionsEnum.UserSpecified
                               .RefInletPressure = CSingle(TXT_RefInletPressure.Text)
                               .RefInletTemperature = CSingle(TXT_RefInletTemperature.Text)
                               .RefInletPressureUnits = CMB_RefInletPressureUnits.Text
                               .RefInletTemperatureUnits = CMB_RefInletTemperatureUnits.Text
                           End If
                       Case Else
                           ' Compressor maps always take the inlet pressure and temperature fields
                           ' and never set a density correction type.
                           If PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap Then
                               .RefInletPressure = CSingle(TXT_RefInletPressure.Text)
                               .RefInletTemperature = CSingle(TXT_RefInletTemperature.Text)
                               .RefInletPressureUnits = CMB_RefInletPressureUnits.Text
                               .RefInletTemperatureUnits = CMB_RefInletTemperatureUnits.Text
                           ElseIf OPT_NoDensityCorrection.Checked Then
                               .RefDensityType = refdensityEnum.NoCorrection
                           ElseIf OPT_WaterSTP.Checked Then
                               .RefDensityType = refdensityEnum.WaterAtSTP
                           ElseIf OPT_UserSpecified.Checked Then
                               .RefDensityType = refdensityEnum.UserSpecified
                               .RefDensityUserValue = CSingle(TXT_UserRefDensity.Text)
                               .RefDensityUserUnits = CMB_UserRefDensityUnits.Text
                           End If
                   End Select
                   ' MaxGraphX is kept per configuration, so it is stored only when a
                   ' configuration is selected; after the reset above, that is skipped.
                   If mvarCurrentConfig > 0 Then
                       .PumpConfig(mvarCurrentConfig).MaxGraphX = mvarMaxGraphX
                   End If
               End With

               Cursor.Current = Cursors.Default
           End With
       End Sub

       Private Sub ClearAllData_DEAD()
       End Sub

       ''' <summary>
       ''' Asks before clearing, with No as the default button, so pressing Enter does not wipe the
       ''' table.
       ''' </summary>
       Private Sub ClearRawData(ByVal LocalEditGrid As EditGridEnum)
           If EXE_Mode Then On Error Resume Next


           Dim Result As DialogResult = ShowMessage("Clear all data in table?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, , MessageBoxDefaultButton.Button2)

           If Result = DialogResult.Yes Then
               ClearGrid(LocalEditGrid)
           End If
       End Sub

       ''' <summary>
       ''' Selects from the row after the frozen rows through the last row and column 1 to the last
       ''' column, then puts the selection's tab-delimited Clip text on the clipboard. Any failure,
       ''' such as a clipboard access error, is shown in a message instead of being raised.
       ''' </summary>
       Private Sub CopyGridData(ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
           Try
               With Grid1
                   .Select(.FrozenRows + 1, 1, .Rows - 1, .Cols - 1)
                   My.Computer.Clipboard.Clear()
                   My.Computer.Clipboard.SetText(.Clip)
               End With
           Catch ex As Exception
               ShowMessage(ex, Me, "")
           End Try
       End Sub

    ''' <summary>
    ''' Grid row 3 is the first data row (row #1 to the user). The single entered point (X, Y) is
    ''' expanded into three points on the curve y = (Y/X²)x². For example, X = 10 and Y = 50 gives
    ''' rows (0, 0), (10, 50) and (20, 200), since doubling x quadruples y.
    ''' </summary>
    Private Sub BTN_CreateQuadratic_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_CreateQuadratic.Click
        Dim ErrorText As String
        If NumDataRows = 1 Then
            With GRD_Data
                ' The values are read before row 3 is overwritten with the origin; a non-numeric
                ' cell raises an error here because this routine has no error handling.
                Dim X As Single = CSingle(.TextMatrix(3, 1))
                Dim Y As Single = CSingle(.TextMatrix(3, 2))

                .TextMatrix(3, 1) = "0"
                .TextMatrix(3, 2) = "0"
                .TextMatrix(4, 1) = CStr(X)
                .TextMatrix(4, 2) = CStr(Y)
                .TextMatrix(5, 1) = CStr(2 * X)
                .TextMatrix(5, 2) = CStr(4 * Y)
                .Refresh()
            End With
        Else
            ' A quadratic needs the single point to derive from, so any other number of data rows
            ' is rejected with a message and the grid is left unchanged.
            ErrorText = "To use a quadratic fill there must be data only in row #1."
            ShowMessage(ErrorText, , MessageBoxIcon.Exclamation, Me)
        End If
    End Sub

End Class
