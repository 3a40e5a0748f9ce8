' Serves the curve fit form's configuration and parameter handling: it exposes per-configuration
' raw data by 1-based index, shows the configuration status in a label and enables the Accept
' button to match, and checks pump efficiency and pressure ratio data before they are accepted.
' Combo texts for flow, pressure and power types are turned into integer codes. Those codes, with
' each grid column's data type, select the unit type that fills the grid's unit drop-down. The
' grid must already hold data before EfficiencyDataOK or PressureRatioDataOK is called, since both
' read values and the unit text in row 2 from GRD_Data.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb

Imports EGIS.ShapeFileLib
Imports Microsoft.VisualBasic.FileIO

Partial Friend Class CurveFit_Form
    Inherits System.Windows.Forms.Form

    ' An array to keep track of the data strucure for each grid column.

    Default Friend ReadOnly Property ConfigRawData(ByVal Index As Integer) As RawDataSet
        Get
            ' When EXE_Mode is true, any error raised in this getter is skipped instead of being
            ' thrown to the caller.
            If EXE_Mode Then On Error Resume Next
            ' Indexes are 1-based; for an index outside 1 to mvarNumPumpConfigs nothing is
            ' assigned, so the property returns the default value of RawDataSet.
            If Index > 0 And Index <= mvarNumPumpConfigs Then
                ConfigRawData = mvarConfigRawData(Index)
            End If
        End Get
    End Property

    ''' <summary>
    ''' This count is the upper bound that both ConfigRawData and OrigainalConfigIndex check indexes
    ''' against.
    ''' </summary>
    Friend ReadOnly Property NumConfigs() As Integer
        Get
            NumConfigs = mvarNumPumpConfigs
        End Get
    End Property

    ''' <summary>
    ''' Uses the same 1-based bounds as ConfigRawData; an index out of range returns 0.
    ''' </summary>
    Friend ReadOnly Property OrigainalConfigIndex(ByVal Index As Integer) As Integer
        Get
            If EXE_Mode Then On Error Resume Next
            If Index > 0 And Index <= mvarNumPumpConfigs Then
                OrigainalConfigIndex = mvarOriginalConfigIndex(Index)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The setter always stores the new status first, so the getter reflects it even when the
    ''' display update below is skipped.
    ''' </summary>
    Private Property PumpConfigDataStatus() As ConfigStatus
        Get
            PumpConfigDataStatus = mvarPumpConfigDataStatus
        End Get
        Set(ByVal Value As ConfigStatus)
            mvarPumpConfigDataStatus = Value

            ' For non-pump junction, relief valve and special valve usages, and for a simple
            ' configuration type, the status is kept but the label and Accept button are left as
            ' they are.
            If mvarFormUsageType = formusageEnum.formusageNonPumpJct Then   ' The status text is not displayed on the non-pump junction form.
                Exit Property
            ElseIf mvarFormUsageType = formusageEnum.formusageReliefValve Then
                Exit Property
            ElseIf mvarFormUsageType = formusageEnum.formusageSpecialValve Then
                Exit Property
            ElseIf mvarConfigType = pumpconfigtype.configSimple Then
                Exit Property
            End If

            ' Only statusCurveDone and statusOtherData enable BTN_Accept; every other listed
            ' status disables it, and a status not listed here changes neither the label nor the
            ' button.
            Select Case mvarPumpConfigDataStatus
                Case ConfigStatus.statusNONE
                    ' With no configurations yet, the user is prompted to create the first one;
                    ' otherwise they are asked to select or create one.
                    If mvarNumPumpConfigs = 0 Then
                        With LBL_ConfigurationStatus
                            .Text = "Click the Create button to define the first configuration."
                            .BackColor = Color.Lime
                            .ForeColor = Color.Black
                        End With
                        With BTN_Accept
                            .Enabled = False
                        End With
                    Else
                        With LBL_ConfigurationStatus
                            .Text = "No configuration selected. Select an existing configuration or click the Create button to create a new one."
                            .BackColor = Color.Lime
                            .ForeColor = Color.Black
                        End With
                        With BTN_Accept
                            .Enabled = False
                        End With
                    End If

                Case ConfigStatus.statusView
                    With LBL_ConfigurationStatus
                        .Text = "Configuration selected but no changes made. If desired, you can now modify the data for this configuration."
                        .BackColor = Color.Black
                        .ForeColor = Color.White
                    End With
                    With BTN_Accept
                        .Enabled = False
                    End With

                Case ConfigStatus.statusEditing
                    With LBL_ConfigurationStatus
                        .Text = "Editing configuration. Curve fit not completed yet."
                        .BackColor = Color.Red
                        .ForeColor = Color.White
                    End With
                    With BTN_Accept
                        .Enabled = False
                    End With

                ' Both completed states share one message and are the only ones that let the user
                ' commit the configuration.
                Case ConfigStatus.statusCurveDone, ConfigStatus.statusOtherData
                    With LBL_ConfigurationStatus
                        .Text = "Configuration completed but not yet updated. Click the 'Update Configuration Now' button to keep this data."
                        .BackColor = Color.Yellow
                        .ForeColor = Color.Black
                    End With
                    With BTN_Accept
                        .Enabled = True
                    End With

            End Select

        End Set
    End Property

    ''' <summary>
    ''' ParameterIndex is cast to colDataTypeEnum and mapped by GetCurveFitIndexForType to a
    ''' position in the LST_CurveFitComponents checked list.
    ''' </summary>
    Private Property ItemSelectedToFitCurve(ByVal ParameterIndex As Integer) As Boolean

        Get
            Dim CurveFitIndex As Integer

            With LST_CurveFitComponents
                CurveFitIndex = GetCurveFitIndexForType(CType(ParameterIndex, colDataTypeEnum))
                ' The code -3 reads list item 1, as the setter links head and pressure there. Any
                ' other negative index means the parameter has no entry in the list, so it reads as
                ' not selected.
                If CurveFitIndex >= 0 Then
                    ItemSelectedToFitCurve = .GetItemChecked(CurveFitIndex)
                ElseIf CurveFitIndex = -3 Then
                    ItemSelectedToFitCurve = .GetItemChecked(1)
                Else
                    ItemSelectedToFitCurve = False
                End If
            End With

        End Get

        Set(ByVal Value As Boolean)
            ' In the setter, the code -3 writes list item 1, so head and pressure share one check
            ' box; any other code is used directly as the list position.
            If GetCurveFitIndexForType(CType(ParameterIndex, colDataTypeEnum)) = -3 Then
                LST_CurveFitComponents.SetItemChecked(1, Value)  ' Link pressure and head
            Else
                LST_CurveFitComponents.SetItemChecked(GetCurveFitIndexForType(CType(ParameterIndex, colDataTypeEnum)), Value)
            End If
        End Set

    End Property

    ''' <summary>
    ''' Returns True unless the maximum efficiency looks out of range and the user (or silent mode)
    ''' rejects it; it may also switch the efficiency unit cell to "Decimal".
    ''' </summary>
    Private Function EfficiencyDataOK(Optional ByRef DisplayMessage As Boolean = True) As Boolean

        Dim MaxEfficiency As Single
        Dim MaxEffPercent As Single
        Dim EfficiencyColumn As Integer
        Dim DataPointCount As Integer
        Dim MaxEffString As String
        Dim EffValues() As Single
        Dim FlowValues() As Single
        Dim OriginalCursor As System.Windows.Forms.Cursor
        Dim MessageResult As System.Windows.Forms.DialogResult
        Dim MessageText As String

        ' The input grid must be filled with data when this function is called.

        ' Copied from pumpsbox code.
        ' See Fill_Pump_Curves sub.
        ' First, if the efficiencies are over 100 %, ask the user to confirm this
        ' before allowing the code to continue.
        ' Also check the units for decimal to see if they want to use decimal
        ' efficiency, but have not specified that.  Ask the user to change the
        ' units if the max efficiency is 1% or less.
        ' these logic is different than what's used in Fill_Pump_Curves, eventually 
        ' these should be unified.

        OriginalCursor = System.Windows.Forms.Cursor.Current

        ' Defaulting to True means each early exit below reports that no problem was found.
        EfficiencyDataOK = True

        ' The check applies only to the pump usage of the form.
        If mvarFormUsageType <> formusageEnum.formusagePump Then
            Exit Function
        End If

        ' Runs only when PowerType is 0, the code for "Efficiency", and the efficiency/power
        ' column is checked for curve fitting.
        If Not (PowerType = 0 AndAlso ItemSelectedToFitCurve(colDataTypeEnum.colDataTypeEffPower)) Then
            Exit Function
        End If

        EfficiencyColumn = GetGridColForDataType(colDataTypeEnum.colDataTypeEffPower)

        ' Called with column 1 and the efficiency column; it returns the point count and the flow
        ' and efficiency arrays used below.
        LoadDataFromGrid(1, EfficiencyColumn, DataPointCount, FlowValues, EffValues, False)

        ' With no data points there is nothing to check, so the result stays True.
        If DataPointCount = 0 Then
            Exit Function
        End If

        MaxEfficiency = MaxMinSet(EffValues, MaxMinEnum.MaxFlag)
        ' The largest efficiency is scaled to a percent by 100 and the decimal factor of the unit
        ' named in row 2 of the efficiency column; with a factor of 1, a maximum of 0.9 gives 90
        ' and passes, while 1.2 gives 120 and triggers the prompt.
        MaxEffPercent = MaxEfficiency * 100 * Units_Mod.Convert_To_Decimal(Units_Mod.GetRENVEVIAInternalUnit(UnitTypesEnum.CompressorEfficiency_RENVEVIA, CStr(GRD_Data.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, 2, EfficiencyColumn))))

        If MaxEffPercent > 100 Then
            If DisplayMessage Then
                System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                ' The format depends on size: 250.4 shows as "250", 100.5 as "100.50", and 100.004
                ' as "100.004", so a value just over 100 never prints as "100.00".
                If MaxEffPercent >= 101 Then
                    MaxEffString = Format(MaxEffPercent, "##########000")              'Modified to support whole numbers larger than 999
                ElseIf MaxEffPercent >= 100.01 Then
                    MaxEffString = Format(MaxEffPercent, "000.00")
                Else
                    MaxEffString = Format(MaxEffPercent, "000.00###")                   'Modified to support numbers less than 100 with more than 5 digits
                End If
                MessageText = "The maximum pump efficiency entered is " & MaxEffString & "%." & _
                    " The largest possible value is 100%. Do you want to continue?"
                ' No is the default button, so pressing Enter rejects the out-of-range data.
                MessageResult = ShowMessage(MessageText, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button2, Nothing, 0)
                ' Yes accepts the data despite the value; No makes the function return False.
                If MessageResult = Windows.Forms.DialogResult.Yes Then
                    EfficiencyDataOK = True
                ElseIf MessageResult = Windows.Forms.DialogResult.No Then
                    EfficiencyDataOK = False
                End If
            Else
                ' Without a message the user cannot confirm, so a maximum over 100% is treated as
                ' a failure.
                EfficiencyDataOK = False
            End If

            ' Restores the cursor that was current before the message box set it to the default
            ' arrow.
            System.Windows.Forms.Cursor.Current = OriginalCursor
        ElseIf MaxEffPercent <= 1 Then
            If DisplayMessage Then
                System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                MessageText = "The maximum compressor efficiency entered of " & FormatStandard(MaxEffPercent, True) & "% is less than 1%." & _
                    " Do you want to change the unit type from percent to decimal?"
                MessageResult = ShowMessage(MessageText, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button2, Nothing, 0)

                If MessageResult = System.Windows.Forms.DialogResult.Yes Then
                    ' On Yes the unit cell in row 2 is switched to "Decimal" and False is
                    ' returned, so this pass does not accept the data as it was read.
                    EfficiencyDataOK = False
                    GRD_Data.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, 2, EfficiencyColumn, 2, EfficiencyColumn) = "Decimal"

                Else
                    ' Any answer other than Yes keeps the current unit and accepts the data.
                    EfficiencyDataOK = True
                End If

            Else
                ' In silent mode a maximum at or below 1% is a failure.
                EfficiencyDataOK = False
            End If

            System.Windows.Forms.Cursor.Current = OriginalCursor

        End If

    End Function

    ''' <summary>
    ''' Returns True unless the smallest pressure ratio is below 1 and the user (or silent mode)
    ''' rejects it; checked only for pump usage with ratio-type pressure data.
    ''' </summary>
    Private Function PressureRatioDataOK(Optional ByVal DisplayMessage As Boolean = True) As Boolean

        Dim MinPressureRatio As Single
        Dim PressureColumn As Integer
        Dim DataPointCount As Integer
        Dim PressureValues() As Single
        Dim FlowValues() As Single
        Dim OriginalCursor As System.Windows.Forms.Cursor
        Dim MessageResult As System.Windows.Forms.DialogResult
        Dim MessageText As String

        OriginalCursor = System.Windows.Forms.Cursor.Current

        PressureRatioDataOK = True

        If mvarFormUsageType <> formusageEnum.formusagePump Then
            Exit Function
        End If

        ' Codes 8 and 9 are "Compression Ratio" and "Stagnation PR" as returned by
        ' GetPressureTypeFromComboText; other pressure types skip the check.
        If PressureType <> 8 And PressureType <> 9 Then
            Exit Function
        End If

        PressureColumn = GetGridColForDataType(colDataTypeEnum.colDataTypeHeadPressure)

        LoadDataFromGrid(1, PressureColumn, DataPointCount, FlowValues, PressureValues, False)

        If DataPointCount = 0 Then
            Exit Function
        End If

        ' The smallest ratio is scaled by the decimal factor of the unit in row 2 of the pressure
        ' column, read with the same unit type that PressureParameterUnitType gives codes 8 and 9.
        MinPressureRatio = MaxMinSet(PressureValues, MaxMinEnum.MinFlag) * Units_Mod.Convert_To_Decimal(Units_Mod.GetRENVEVIAInternalUnit(UnitTypesEnum.CompressorEfficiency_RENVEVIA, CStr(GRD_Data.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, 2, PressureColumn))))

        ' A ratio below 1 means discharge pressure is lower than suction pressure, e.g. 0.95
        ' triggers the prompt while 1.0 does not.
        If MinPressureRatio < 1.0 Then
            If DisplayMessage Then
                System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                ' Only the opening word differs between the two ratio types; both messages end
                ' with the same question.
                Select Case PressureType
                    Case 8
                        MessageText = "Compression ratio is dropping below 1, representing a discharge pressure that is less than the suction pressure."
                    Case 9  ' only dimensionless compressible flow ratios.
                        MessageText = "Pressure ratio is dropping below 1, representing a discharge pressure that is less than the suction pressure."
                End Select
                MessageText = MessageText & " Do you want to continue?"
                ' No is the default button, so pressing Enter rejects the data.
                MessageResult = ShowMessage(MessageText, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button2, Nothing, 0)
                If MessageResult = System.Windows.Forms.DialogResult.Yes Then
                    PressureRatioDataOK = True
                ElseIf MessageResult = System.Windows.Forms.DialogResult.No Then
                    PressureRatioDataOK = False
                End If
            Else    ' no need to display message.
                ' In silent mode a ratio below 1 is a failure.
                PressureRatioDataOK = False
            End If
        End If

        ' Reached on every path after the early exits, so the cursor is restored whether or not a
        ' message was shown.
        System.Windows.Forms.Cursor.Current = OriginalCursor

    End Function

    ''' <summary>
    ''' Codes 1, 5 and 6 all use mass flow units; code 3 (Reynolds) returns -1, which makes
    ''' SetGridParameterUnitsComboBoxLists cancel the unit list.
    ''' </summary>
    Private Function FlowParameterUnitType(ByRef FlowType As Integer)

        Select Case FlowType
            Case 0
                FlowParameterUnitType = UnitTypesEnum.VolFlowRate_RENVEVIA
            Case 1, 5, 6
                FlowParameterUnitType = UnitTypesEnum.MassFlowRate_RENVEVIA
            Case 2
                FlowParameterUnitType = UnitTypesEnum.Velocity_RENVEVIA
            Case 3
                FlowParameterUnitType = -1

        End Select

    End Function

    ''' <summary>
    ''' Matching is exact and case-sensitive; text that matches none of these returns 0, the same
    ''' code as "Volumetric".
    ''' </summary>
    Private Function GetFlowTypeFromComboText(ByRef FlowTypeText As String) As Integer

        If FlowTypeText = "Volumetric" Then
            GetFlowTypeFromComboText = 0
        ElseIf FlowTypeText = "Mass" Then
            GetFlowTypeFromComboText = 1
        ElseIf FlowTypeText = "Velocity" Then
            GetFlowTypeFromComboText = 2
        ElseIf FlowTypeText = "Reynolds" Then
            GetFlowTypeFromComboText = 3
        ElseIf FlowTypeText = "Mass - Corrected" Then
            GetFlowTypeFromComboText = 5
        ElseIf FlowTypeText = "Mass - Non-dimensional" Then
            GetFlowTypeFromComboText = 6
        End If

    End Function

    ''' <summary>
    ''' "Head" maps to 0 and "Pressure" to 1; unmatched text returns 0, the same code as "Head".
    ''' </summary>
    Private Function GetPressureTypeFromComboText(ByRef PressureTypeText As String) As Integer

        If PressureTypeText = "Pressure" Then
            GetPressureTypeFromComboText = 1
        ElseIf PressureTypeText = "Head" Then
            GetPressureTypeFromComboText = 0
        ElseIf PressureTypeText = "Compression Ratio" Then
            GetPressureTypeFromComboText = 8
        ElseIf PressureTypeText = "Stagnation PR" Then
            GetPressureTypeFromComboText = 9
        End If

    End Function

    ''' <summary>
    ''' Codes match EfficiencyParameterUnitType and the PowerType test in EfficiencyDataOK;
    ''' unmatched text returns 0, the same code as "Efficiency".
    ''' </summary>
    Private Function GetPowerTypeFromComboText(ByRef PowerTypeText As String) As Integer

        If PowerTypeText = "Efficiency" Then
            GetPowerTypeFromComboText = 0
        ElseIf PowerTypeText = "Power" Then
            GetPowerTypeFromComboText = 1
        End If

    End Function

    ''' <summary>
    ''' Code 1 uses absolute pressure units only for a relief valve with UsePressureNotDeltaP set;
    ''' every other pressure case uses differential pressure units.
    ''' </summary>
    Private Function PressureParameterUnitType(ByRef PressureType As Integer)

        Select Case PressureType
            Case 0
                PressureParameterUnitType = UnitTypesEnum.AbsoluteOrDeltaHead_RENVEVIA
            Case 1
                If mvarFormUsageType = formusageEnum.formusageReliefValve And UsePressureNotDeltaP Then
                    PressureParameterUnitType = UnitTypesEnum.Absolute_Pressure_RENVEVIA
                Else
                    PressureParameterUnitType = UnitTypesEnum.Differential_Pressure_RENVEVIA
                End If
            ' Both ratio codes use the same unit type as efficiency code 0, which is also the type
            ' PressureRatioDataOK uses to scale its values.
            Case 8
                PressureParameterUnitType = UnitTypesEnum.CompressorEfficiency_RENVEVIA
            Case 9
                PressureParameterUnitType = UnitTypesEnum.CompressorEfficiency_RENVEVIA

        End Select

    End Function

    ''' <summary>
    ''' Code 0 is efficiency and code 1 is power, matching GetPowerTypeFromComboText.
    ''' </summary>
    Private Function EfficiencyParameterUnitType(ByRef EfficiencyType As Integer)

        Select Case EfficiencyType
            Case 0
                EfficiencyParameterUnitType = UnitTypesEnum.CompressorEfficiency_RENVEVIA
            Case 1
                EfficiencyParameterUnitType = UnitTypesEnum.CorrectedPower_RENVEVIA
        End Select

    End Function

    ''' <summary>
    ''' Picks a unit type from the column's data type and loads its unit list into the grid's
    ''' ComboList; Cancel is set for NPSH columns and for any type that maps to -1.
    ''' </summary>
    Private Sub SetGridParameterUnitsComboBoxLists(ByRef Col As Integer, ByRef Cancel As Boolean)

        Dim UnitType As Integer

        Select Case ColDataType(Col)
            Case colDataTypeEnum.colDataTypeTemperature
                UnitType = UnitTypesEnum.Temperature_RENVEVIA
            Case colDataTypeEnum.colDataTypeVolMassFlow
                ' Flow, pressure and power columns depend on the current FlowType, PressureType
                ' and PowerType, so their unit list follows the type chosen in the parameter
                ' combo.
                UnitType = FlowParameterUnitType(FlowType)
            Case colDataTypeEnum.colDataTypeHeadPressure
                UnitType = PressureParameterUnitType(PressureType)
            Case colDataTypeEnum.colDataTypeNPSH
                Cancel = True
            Case colDataTypeEnum.colDataTypeEffPower
                UnitType = EfficiencyParameterUnitType(PowerType)
            Case colDataTypeEnum.colDataTypeKVariable
                ' K, Poisson ratio and power-law n columns get -1, so no unit list is shown for
                ' them.
                UnitType = -1
            Case colDataTypeEnum.colDataTypeCvVariable
                UnitType = UnitTypesEnum.VolumetricFlowRateFlowFactor_RENVEVIA
            Case colDataTypeEnum.colDataTypeKvVariable
                UnitType = UnitTypesEnum.KvLossFactor_RENVEVIA
            Case colDataTypeEnum.colDataTypeHeatRate
                UnitType = UnitTypesEnum.HeatTransferRate_RENVEVIA
            Case colDataTypeEnum.colDataTypeOverallHeatTransferCoefficient
                UnitType = UnitTypesEnum.OverallHeatTranferCoefficient_RENVEVIA
            Case colDataTypeEnum.colDataTypeDensity, colDataTypeEnum.colDataTypeDensityTable
                UnitType = UnitTypesEnum.Density_RENVEVIA
            Case colDataTypeEnum.colDataTypeEnthalpyTable
                UnitType = UnitTypesEnum.Enthalpy_RENVEVIA
            Case colDataTypeEnum.colDataTypeRidityCoeff
                UnitType = UnitTypesEnum.Absolute_or_Kinematic_Viscosity_RENVEVIA
            Case colDataTypeEnum.colDataTypeSpecificHeat
                UnitType = UnitTypesEnum.SpecificHeat_RENVEVIA
            Case colDataTypeEnum.colDataTypeThermalConductivity
                UnitType = UnitTypesEnum.ThermalConductivity_RENVEVIA
            Case colDataTypeEnum.colDataTypeVaporPressure
                UnitType = UnitTypesEnum.Absolute_Pressure_RENVEVIA
            Case colDataTypeEnum.colDataTypeViscosity
                UnitType = UnitTypesEnum.Absolute_or_Kinematic_Viscosity_RENVEVIA
            Case colDataTypeEnum.colDataTypeYieldStress
                UnitType = UnitTypesEnum.Stress_RENVEVIA
            Case colDataTypeEnum.colDataTypeShearRate
                UnitType = UnitTypesEnum.ShearRate_RENVEVIA
            Case colDataTypeEnum.colDataTypeShearStress
                UnitType = UnitTypesEnum.Stress_RENVEVIA
            Case colDataTypeEnum.colDataTypeBulkModulus
                UnitType = UnitTypesEnum.Stress_RENVEVIA
            Case colDataTypeEnum.colDataTypePoissonRatio
                UnitType = -1
            Case colDataTypeEnum.colDataTypeAcceleration
                UnitType = UnitTypesEnum.Acceleration_RENVEVIA
            Case colDataTypeEnum.colDataTypeVelocity
                UnitType = UnitTypesEnum.Velocity_RENVEVIA
            Case colDataTypeEnum.colDataTypePowerLawN
                UnitType = -1
            Case colDataTypeEnum.colDataTypePowerLawK
                UnitType = UnitTypesEnum.Absolute_or_Kinematic_Viscosity_RENVEVIA
        End Select

        With GRD_Data
            Select Case mvarFormUsageType
                ' Only Case Else is present, so every form usage takes the same path.
                Case Else
                    ' A negative unit type cancels the edit; any other value builds the list with
                    ' GetGridComboUnitString.
                    If UnitType < 0 Then
                        Cancel = True
                    Else
                        .ComboList = Units_Mod.GetGridComboUnitString(UnitType, True)
                    End If
            End Select
        End With

    End Sub


    ''' <summary>
    ''' Fills the parameter-type drop-down for a grid column based on form usage and column data
    ''' type; the texts offered must match the Get...FromComboText functions to produce type codes.
    ''' </summary>
    Private Sub SetGridParameterComboBoxLists(ByRef Col As Integer, ByRef Cancel As Boolean)
        With GRD_Data
            Select Case mvarFormUsageType
                Case formusageEnum.formusagePump
                    Select Case ColDataType(Col)
                        Case colDataTypeEnum.colDataTypeVolMassFlow
                            ' Compressor maps offer only the corrected and non-dimensional mass
                            ' flow types, codes 5 and 6.
                            If PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap Then
                                .ComboList = "Mass - Corrected|Mass - Non-dimensional"
                            Else
                                .ComboList = "Volumetric|Mass"
                            End If
                        Case colDataTypeEnum.colDataTypeHeadPressure
                            If PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap Then
                                ' A compressor map offers only "Stagnation PR", code 9 in
                                ' GetPressureTypeFromComboText.
                                .ComboList = "Stagnation PR"
                            Else
                                .ComboList = "Polytropic Head|Pressure|Compression Ratio"
                            End If
                        Case colDataTypeEnum.colDataTypeNPSH
                            Cancel = True
                        Case colDataTypeEnum.colDataTypeEffPower
                            ' A PAT offers only power, a compressor map only efficiency, and other
                            ' pump types offer both.
                            If PumpCompType = pumpcomptypeEnum.pumpcomptypePAT Then
                                .ComboList = "Power"
                            ElseIf PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap Then
                                .ComboList = "Efficiency"
                            Else
                                .ComboList = "Efficiency|Power"
                            End If
                    End Select

                ' Non-pump junctions and relief valves share one list, and their pressure, NPSH
                ' and efficiency/power columns get no parameter list here.
                Case formusageEnum.formusageNonPumpJct, formusageEnum.formusageReliefValve
                    Select Case ColDataType(Col)
                        Case colDataTypeEnum.colDataTypeVolMassFlow
                            ' Spray junctions offer only volumetric and mass flow, leaving out
                            ' velocity and Reynolds.
                            If JctIsSpray Then
                                .ComboList = "Volumetric|Mass"
                            Else
                                .ComboList = "Volumetric|Mass|Velocity|Reynolds"
                            End If
                        Case colDataTypeEnum.colDataTypeHeadPressure
                            'nothing
                        Case colDataTypeEnum.colDataTypeKVariable, colDataTypeEnum.colDataTypeCvVariable, colDataTypeEnum.colDataTypeKvVariable
                            ' K, Cv and Kv columns share the single "Loss Factor" choice.
                            .ComboList = "Loss Factor"
                        Case colDataTypeEnum.colDataTypeNPSH
                            'nothing
                        Case colDataTypeEnum.colDataTypeEffPower
                            'nothing
                    End Select

                ' These usages leave ComboList untouched and do not set Cancel.
                Case formusageEnum.formusageSpecialValve
                    'nothing

                Case formusageEnum.formusageFluidProperties, formusageEnum.formusagePipeProperties, formusageEnum.formusageInsulationProperties, formusageEnum.formusageSolidProperties, formusageEnum.formusageCheckValveDecelData
                    'nothing

                Case formusageEnum.formusageHexHeatRate
                    ' Heat exchanger heat rate data offers volumetric or mass flow and a single
                    ' heat rate choice.
                    Select Case ColDataType(Col)
                        Case colDataTypeEnum.colDataTypeVolMassFlow
                            .ComboList = "Volumetric|Mass"
                        Case colDataTypeEnum.colDataTypeHeatRate
                            .ComboList = "Heat Rate"
                    End Select

                Case formusageEnum.formusageHexOverallHeatTransferCoefficient
                    ' Overall heat transfer coefficient data offers volumetric or mass flow and a
                    ' single "Overall U" choice.
                    Select Case ColDataType(Col)
                        Case colDataTypeEnum.colDataTypeVolMassFlow
                            .ComboList = "Volumetric|Mass"
                        Case colDataTypeEnum.colDataTypeOverallHeatTransferCoefficient
                            .ComboList = "Overall U"
                    End Select

            End Select
        End With

    End Sub


    ''' <summary>
    ''' A unit change recomputes D50 and D85 from the grid only while the mesh data check box is
    ''' checked; otherwise the values are left alone.
    ''' </summary>
    Private Sub CMB_D50_Units_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_D50_Units.SelectedIndexChanged
        If CHK_UseMeshData.Checked Then
            UpdateD50D85FromGrid()
        End If
    End Sub

End Class
