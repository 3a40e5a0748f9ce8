' Prepares the curve-fit form to edit a pump, compressor, fan, pump-as-turbine or compressor map
' junction, then loads that junction's stored performance data into it. ShowPumpData first defines
' four grid columns (count, flow, head/pressure, efficiency/power) and three chart definitions. It
' then picks the flow, pressure and power parameter variants and their units, reconciling the
' stored choices with what the current PumpCompType allows. Next it rearranges the
' reference-condition and compressor-map controls to suit the pressure variant and copies the
' junction's configurations in through AddPumpConfig. Finally it either loads the current
' configuration or shows empty constants, with LoadFlag held True until just before UpdateEqn
' recomputes the equations.
#Region "Imports"
Imports System.Drawing
Imports System.Security
Imports System.Windows.Forms
Imports System.Math
Imports System.Drawing.Imaging
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Wizard
Imports EGIS.ShapeFileLib
Imports C1.Win.C1Report
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.XtraSpreadsheet

#End Region

Partial Friend Class CurveFit_Form
    Inherits System.Windows.Forms.Form

#Region " Pump Specific Functions "

    '====================================================================
    '
    '   ShowPumpData - fills in the pump form data and shows it.
    '
    '   Inputs:
    '       FormJctObj - junction object
    '       LocalCallingForm - calling form
    '
    '====================================================================
    '
    Friend Sub ShowPumpData(ByRef FormJctObj As JunctionCommon,
                            ByVal LocalCallingForm As Pump_Form)

        ' The wait cursor covers the whole load; it is set again before UpdateEqn and returned to
        ' Default only on the last line.
        Cursor.Current = Cursors.WaitCursor

        ' LoadFlag stays True through every control change below and is cleared just before
        ' UpdateEqn, so all option and checkbox settings made in this routine happen while the
        ' flag is raised.
        LoadFlag = True
        '
        ' Set up help IDs for the form
        '
        Me.HelpContextID = HelpSource.HelpEnum.Compressor_Fan_Configuration

        '
        '   Load control data
        '
        LoadFormControls()

        '
        '   Clear graphs
        '
        ClearGraphs()

        '
        '   Formusage type is pump
        '
        Me.mvarFormUsageType = formusageEnum.formusagePump

        ' The caption follows PumpCompType; a value outside these five cases leaves the existing
        ' caption unchanged.
        Select Case PumpCompType
            Case pumpcomptypeEnum.pumpcomptypePump
                Me.Text = "Pump Configuration"
            Case pumpcomptypeEnum.pumpcomptypeCompressor
                Me.Text = "Compressor Configuration"
            Case pumpcomptypeEnum.pumpcomptypeFan
                Me.Text = "Fan Configuration"
            Case pumpcomptypeEnum.pumpcomptypePAT
                Me.Text = "Pump as Turbine Configuration"
            Case pumpcomptypeEnum.pumpcomptypeCompressorMap
                Me.Text = "Compressor Map"
        End Select

        mvarPumpName = FormJctObj.Name

        '   Load mvarPumpJctIndex
        mvarPumpJctIndex = FormJctObj.JctIndex

        '
        '   Set up The grid col structure
        '

        '   Set up data grid column properties for a pump
        NumDataCols = 3           '' One extra to set the size to include y3

        ' Every per-column array is indexed 0 to NumDataCols, giving four slots: column 0 for the
        ' row count and columns 1 to 3 for flow, head/pressure and efficiency/power.
        ReDim ColDataType(0 To NumDataCols)
        ReDim ColEditType(0 To NumDataCols)
        ReDim ColUnitFamily(0 To NumDataCols)
        ReDim ColUnits(0 To NumDataCols)

        ReDim ColCurveFitConstants(0 To NumDataCols)
        ReDim ColDependantType(0 To NumDataCols)
        ReDim ColYRawDataIndex(0 To NumDataCols)
        ReDim ColPropertyObjIndex(0 To NumDataCols)

        Dim FlowCol As Integer
        Dim HeadPressCol As Integer
        Dim NPSHCol As Integer
        Dim PowerCol As Integer
        Dim iCol As Integer
        ' Columns 1 to 3 start with no fitted constants and room for five (ConstVal 0 to 4);
        ' column 0 is skipped because it is never curve fit. A compressor map fits by XY
        ' interpolation and every other type by polynomial.
        For iCol = 1 To NumDataCols
            ColCurveFitConstants(iCol).NumConstants = 0
            If PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap Then
                ColCurveFitConstants(iCol).CurveFitType = GlobalDeclarations.curvefittypeEnums.curvefittypeXYInterpolation
            Else
                ColCurveFitConstants(iCol).CurveFitType = GlobalDeclarations.curvefittypeEnums.curvefittypePolynomial
            End If
            ReDim ColCurveFitConstants(iCol).ConstVal(0 To 4)
        Next iCol
        ' iCol is reset to 0 and then stepped by one, so each block below fills the next column in
        ' order; adding a column means shifting every later block and raising NumDataCols.
        iCol = 0

        ' X column is flow
        ColDataType(iCol) = colDataTypeEnum.colDataTypeCount
        ' Column 0 is a fixed count column, and its YRawDataIndex of -1 ties it to no raw-data
        ' series.
        ColEditType(iCol) = colEditTypeEnum.colEditFixed
        ColDependantType(iCol) = colDependantTypeEnum.colNotCurveFit
        ColYRawDataIndex(iCol) = -1

        ' X shared column is flow
        iCol = iCol + 1
        ColDataType(iCol) = colDataTypeEnum.colDataTypeVolMassFlow
        ColEditType(iCol) = colEditTypeEnum.colEditYes
        ColDependantType(iCol) = colDependantTypeEnum.colIndependantX
        ' Flow is the independent X column and reads raw-data series 0.
        ColYRawDataIndex(iCol) = 0

        ' Next column is head/pressure
        iCol = iCol + 1
        ColDataType(iCol) = colDataTypeEnum.colDataTypeHeadPressure
        ColEditType(iCol) = colEditTypeEnum.colEditYes
        ColDependantType(iCol) = colDependantTypeEnum.colDependantY
        ' Head/pressure is the first dependent Y column and reads raw-data series 1.
        ColYRawDataIndex(iCol) = 1

        ' Next column is Efficiency/Power
        iCol = iCol + 1
        ColDataType(iCol) = colDataTypeEnum.colDataTypeEffPower
        ' Efficiency/power is optional input; iCol - 1 evaluates to 2 here, making it raw-data
        ' series 2, one past head/pressure.
        ColEditType(iCol) = colEditTypeEnum.colEditOptional
        ColDependantType(iCol) = colDependantTypeEnum.colDependantY
        ColYRawDataIndex(iCol) = iCol - 1

        ' Set up column indexes
        FlowCol = GetGridColForDataType(colDataTypeEnum.colDataTypeVolMassFlow)
        ' These lookups come after the column types are assigned above and take their positions
        ' from GetGridColForDataType, so the chart and unit code below never hard-codes a column
        ' number.
        HeadPressCol = GetGridColForDataType(colDataTypeEnum.colDataTypeHeadPressure)
        NPSHCol = GetGridColForDataType(colDataTypeEnum.colDataTypeNPSH)
        PowerCol = GetGridColForDataType(colDataTypeEnum.colDataTypeEffPower)

        '   Set up supported charts and tabs for pumps.

        NumDataCharts = 3
        ' Three chart definitions, indexes 0 to 2; in each one the Y arrays run from 0 to
        ' NumYCols, and only slots 1 upward are filled.
        ReDim DataChartDefinition(0 To NumDataCharts - 1)

        ' The composite chart plots head/pressure on the left axis and efficiency/power on the
        ' right axis against flow. Its Title is set only for compressor, fan and compressor map;
        ' pump and pump-as-turbine keep whatever Title already holds.
        With DataChartDefinition(0)
            .ChartOrder = 0
            .NumYCols = 2
            ReDim .YCol(0 To .NumYCols)
            ReDim .YOnRight(0 To .NumYCols)
            ReDim .YDataOnly(0 To .NumYCols)
            ReDim .ShowYAxisText(0 To .NumYCols)
            .XCol = FlowCol
            .YCol(1) = HeadPressCol
            .YCol(2) = PowerCol
            .YOnRight(1) = False
            .YOnRight(2) = True
            .YDataOnly(1) = False
            .YDataOnly(2) = False
            .ShowYAxisText(1) = True
            .ShowYAxisText(2) = True
            .TabCaption = "Composite Graph"
            Select Case PumpCompType
                Case pumpcomptypeEnum.pumpcomptypeCompressor
                    .Title = "Compressor Performance"
                Case pumpcomptypeEnum.pumpcomptypeFan
                    .Title = "Fan Performance"
                Case pumpcomptypeEnum.pumpcomptypeCompressorMap
                    .Title = "Compressor Map"
            End Select
        End With

        ' The performance chart plots head/pressure alone against flow and sets a title for each
        ' of the five types.
        With DataChartDefinition(1)
            .ChartOrder = 1
            .NumYCols = 1
            ReDim .YCol(0 To .NumYCols)
            ReDim .YOnRight(0 To .NumYCols)
            ReDim .YDataOnly(0 To .NumYCols)
            ReDim .ShowYAxisText(0 To .NumYCols)
            .XCol = FlowCol
            .YCol(1) = HeadPressCol
            .YOnRight(1) = False
            .YDataOnly(1) = False
            .ShowYAxisText(1) = True
            .TabCaption = "Performance Graph"
            Select Case PumpCompType
                Case pumpcomptypeEnum.pumpcomptypePump
                    .Title = "Pump Performance"
                Case pumpcomptypeEnum.pumpcomptypeCompressor
                    .Title = "Compressor Performance"
                Case pumpcomptypeEnum.pumpcomptypeFan
                    .Title = "Fan Performance"
                Case pumpcomptypeEnum.pumpcomptypePAT
                    .Title = "Pump as Turbine Performance"

                Case pumpcomptypeEnum.pumpcomptypeCompressorMap
                    .Title = "Compressor Map Performance"
            End Select
        End With

        ' The third chart plots efficiency/power against flow. Its caption is fixed for
        ' pump-as-turbine (power) and compressor map (efficiency); for the other types it follows
        ' the junction's stored PowerType, because the form's own PowerType is not set until
        ' further down.
        With DataChartDefinition(2)
            .ChartOrder = 3
            .NumYCols = 1
            ReDim .YCol(0 To .NumYCols)
            ReDim .YOnRight(0 To .NumYCols)
            ReDim .YDataOnly(0 To .NumYCols)
            ReDim .ShowYAxisText(0 To .NumYCols)
            .XCol = FlowCol
            .YCol(1) = PowerCol
            .YOnRight(1) = False
            .YDataOnly(1) = False
            .ShowYAxisText(1) = True

            If PumpCompType = pumpcomptypeEnum.pumpcomptypePAT Then
                .TabCaption = "Power Graph"
                .Title = "Power"
            ElseIf PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap Then
                .TabCaption = "Efficiency Graph"
                .Title = "Efficiency"

            Else
                Select Case FormJctObj.JPump.PowerType
                    Case Pump.eDefinedBy.EfficiencyDefined
                        .TabCaption = "Efficiency Graph"
                        .Title = "Efficiency"
                    Case Pump.eDefinedBy.PowerDefined
                        .TabCaption = "Power Graph"
                        .Title = "Power"
                End Select
            End If

        End With
        Dim DataChartCounter As Integer
        ' All three charts start marked as having no data.
        For DataChartCounter = 0 To NumDataCharts - 1
            DataChartDefinition(DataChartCounter).DoesChartHaveData = False
        Next

        Me.Height = 650
        Me.Width = SinglePumpFormWidth
        ' Enforce safe sizes
        Me.MinimumSize = New Size(New Point(610, 430))
        ' Two frozen header rows: row 1 receives the parameter name and row 2 the unit text
        ' written below. FirstDataRowOffset copies that count for later row arithmetic.
        GRD_Data.FrozenRows = 2

        FirstDataRowOffset = GRD_Data.FrozenRows
        SizeGrid(True, True)
        ArrangeForm()
        '
        '   Initially set configdata for pump
        PumpConfigDataStatus = ConfigStatus.statusNONE

        With FormJctObj.JPump
            ' Simple or multiple configuration: with no configs the method is simple, and only
            ' then is the simple option enabled, except for a compressor map. A single config
            ' whose PumpConfig(1).RPM is zero or less is also simple. For example, one config at
            ' RPM 0 gives simple, while one config at RPM 1500, or any two configs, gives
            ' multiple. The RPM test is reached only when NumConfigs is not 0.
            If .NumConfigs = 0 Then
                Me.OPT_ConfigurationMethod_Simple.Checked = True
                '
                '   Only set simple curve fit checkbox to enabled under certain circumstances.
                '       1) This is a pump
                '       2) This is a compressor with user input specific speed, not fan laws
                '
                If PumpCompType <> pumpcomptypeEnum.pumpcomptypeCompressorMap Then
                    Me.OPT_ConfigurationMethod_Simple.Enabled = True
                End If
            ElseIf .NumConfigs <= 1 And .PumpConfig(1).RPM <= 0 Then
                Me.OPT_ConfigurationMethod_Simple.Checked = True
            Else
                Me.OPT_ConfigurationMethod_Multiple.Checked = True
            End If
        End With
        ' FlowType is reconciled with the component type. A compressor map accepts only corrected
        ' volume flow or non-dimensional speed and otherwise defaults to non-dimensional speed. A
        ' plain compressor cannot use either of those and falls back to volumetric/mass flow. So a
        ' map saved with plain flow reopens as non-dimensional speed.
        If PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap AndAlso FormJctObj.JPump.FlowType <> Pump.eParameterVariants.flowCorrectedVolumeFlow AndAlso FormJctObj.JPump.FlowType <> Pump.eParameterVariants.flowNonDimensionalSpeed Then
            Me.FlowType = Pump.eParameterVariants.flowNonDimensionalSpeed
        ElseIf PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressor AndAlso (FormJctObj.JPump.FlowType = Pump.eParameterVariants.flowCorrectedVolumeFlow OrElse FormJctObj.JPump.FlowType = Pump.eParameterVariants.flowNonDimensionalSpeed) Then
            Me.FlowType = Pump.eParameterVariants.flowVolMassFlow
        Else
            Me.FlowType = FormJctObj.JPump.FlowType
        End If
        ' The unit family and header text for the flow column both come from the reconciled
        ' FlowType, not the stored one.
        Me.ColUnitFamily(FlowCol) = FlowParameterUnitType(Me.FlowType)
        Me.GRD_Data.Cell(CellPropertySettings.flexcpText, 1, FlowCol) = FlowParameterText(Me.FlowType, 2)

        ' Both map-only flow variants widen the flow column to 150; the other variants keep their
        ' width.
        If Me.FlowType = Pump.eParameterVariants.flowCorrectedVolumeFlow Then
            Me.GRD_Data.ColWidth(FlowCol) = 150
        ElseIf Me.FlowType = Pump.eParameterVariants.flowNonDimensionalSpeed Then
            Me.GRD_Data.ColWidth(FlowCol) = 150
        End If

        ' Stored flow units are used when UnitsExist accepts them; otherwise the preferred units
        ' of the chosen flow family are used. The row 2 text and ColUnits are set together, so the
        ' displayed and recorded units match.
        If UnitsExist(FormJctObj.JPump.FlowUnits) Then
            GRD_Data.Cell(CellPropertySettings.flexcpText, 2, FlowCol) = GetCustomDisplayUnit(ColUnitFamily(FlowCol), FormJctObj.JPump.FlowUnits)
            ColUnits(FlowCol) = FormJctObj.JPump.FlowUnits
        Else
            GRD_Data.Cell(CellPropertySettings.flexcpText, 2, FlowCol) = GetCustomDisplayUnit(ColUnitFamily(FlowCol), ComponentData.ParameterData.PreferredUnits(FlowParameterUnitType(Me.FlowType)))
            ColUnits(FlowCol) = ComponentData.ParameterData.PreferredUnits(FlowParameterUnitType(Me.FlowType))
        End If

        ' The pressure variant follows the same pattern. A compressor map always uses outlet
        ' stagnation pressure ratio, and a plain compressor stored with that ratio falls back to
        ' DPGage. Every other case keeps the stored variant.
        If PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap Then
            Me.PressureType = Pump.ePressureParameterVariants.pressureOutletStagnationPressureRatio
        ElseIf PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressor AndAlso FormJctObj.JPump.PressureType = Pump.ePressureParameterVariants.pressureOutletStagnationPressureRatio Then
            Me.PressureType = Pump.ePressureParameterVariants.pressureDPGage
        Else
            Me.PressureType = FormJctObj.JPump.PressureType
        End If

        Me.ColUnitFamily(HeadPressCol) = PressureParameterUnitType(Me.PressureType)
        Me.ColUnitFamily(HeadPressCol + 1) = PressureParameterUnitType(Me.PressureType)
        Dim HeadPressText As String
        ' The second argument to PressureParameterText is 2 for a compressor map and 1 otherwise.
        ' The resulting text also drives the width choice below, where a plain "Head" is renamed
        ' "Polytropic Head".
        If PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap Then
            HeadPressText = PressureParameterText(Me.PressureType, 2, 2, False)
        Else
            HeadPressText = PressureParameterText(Me.PressureType, 1, 2, False)
        End If

        If HeadPressText = "Head" Then HeadPressText = "Polytropic Head"

        Me.GRD_Data.Cell(CellPropertySettings.flexcpText, 1, HeadPressCol) = HeadPressText

        ' Layout depends on the pressure variant. Inlet ratio shows the reference-conditions panel
        ' and uses a 120-wide column, polytropic head only widens the column, and outlet ratio
        ' (the compressor map case) rebuilds the right side of the form. Because the checks run in
        ' this order, an inlet ratio never reaches the Polytropic Head test.
        If Me.PressureType = Pump.ePressureParameterVariants.pressureInletStagnationPressureRatio Then
            Me.GRD_Data.ColWidth(HeadPressCol) = 120

            Me.PNL_CompressionRatioReference.Visible = True
            Me.FRM_ReferenceDensity.Text = "Reference Inlet Conditions"
            '
            '   Change the Variable copy Button to be Reference Inlet Button
            '
            Me.BTN_RefDesnityInfo.Left = 140
            Me.LBL_ReferenceFluid.Width = 164
        ElseIf HeadPressText = "Polytropic Head" Then
            Me.GRD_Data.ColWidth(HeadPressCol) = 120
        ElseIf Me.PressureType = Pump.ePressureParameterVariants.pressureOutletStagnationPressureRatio Then  ' Compressor Map BEP
            Me.GRD_Data.ColWidth(HeadPressCol) = 100

            Me.PNL_CompressionRatioReference.Visible = True
            Me.FRM_ReferenceDensity.Text = "Reference Inlet Conditions"
            ' Change the Variable copy Button to be Reference Inlet Button
            Me.BTN_RefDesnityInfo.Left = 140

            ' Overwrite position of Reference Fluid Label
            Me.LBL_ReferenceFluid.Height = Me.LBL_ReferenceFluid.Height * 2
            Me.LBL_ReferenceFluid.Top = Me.LBL_ReferenceFluid.Top + 15
            Me.LBL_ReferenceFluid.Left = 350
            Me.LBL_ReferenceFluid.Width = 100
            Me.OPT_UserSpecifiedInletConditions.Checked = True
            Me.OPT_UserSpecifiedInletConditions.Visible = False
            Me.OPT_ISOConditions.Visible = False
            Me.OPT_ConfigurationMethod_Simple.Enabled = False
            Me.FRM_CompressorMap_Configs.Top = Me.FRM_Optional.Top
            Me.FRM_CompressorMap_Configs.Visible = True
            Me.LBL_IGV_Angle.Visible = False
            Me.CMB_IGV_Angle.Visible = False
            Me.LBL_CompressorMap_ConfigName.Top = Me.LBL_IGV_Angle.Top
            Me.TXT_CompressorMap_ConfigName.Top = Me.CMB_IGV_Angle.Top
            Me.FRM_CompressorMap_Configs.Height = 110
            Me.FRM_Optional.Visible = False
            ' This placement comes after the frame height is set to 110, so Bottom reflects the
            ' new height.
            Me.LBL_ConfigurationStatus.Top = Me.FRM_CompressorMap_Configs.Bottom + 10
            Me.BTN_Accept.Top = Me.BTN_Accept.Top - 20
            Me.FRM_AOR.Visible = False
            Me.OPT_AORNone.Checked = True
            Me.FRM_POR.Visible = False
            Me.OPT_PORNone.Checked = True
            ' Move Runout to BEP position and turn off BEP Linear Offset
            Me.FRM_Runout.Top = Me.FRM_BEP.Top
            Me.FRM_BEP.Visible = False
        End If

        '   Disable AOR and POR linear offset options for pumps
        Me.FRM_AOR.Visible = False
        ' This runs for every type, whichever branch was taken above, so AOR and POR are always
        ' hidden and set to None when the form opens.
        Me.OPT_AORNone.Checked = True
        Me.FRM_POR.Visible = False
        Me.OPT_PORNone.Checked = True

        ' When stored pressure units exist, an outlet ratio whose units are not Percent or Decimal
        ' is switched to Decimal. A DPGage stored as Percent or Decimal, as after a compressor
        ' falls back from the ratio, gets the preferred pressure units, and anything else keeps
        ' its stored units. For example, a compressor saved as a ratio in Decimal reopens as
        ' DPGage in the preferred pressure unit.
        If UnitsExist(FormJctObj.JPump.PressureUnits) Then
            If Me.PressureType = Pump.ePressureParameterVariants.pressureOutletStagnationPressureRatio AndAlso FormJctObj.JPump.PressureUnits <> "Percent" AndAlso FormJctObj.JPump.PressureUnits <> "Decimal" Then
                '
                ' Change the Units to Decimal and set the PressureUnits property to decimal. So Compression Ratio is in dimensionless units
                '
                GRD_Data.Cell(CellPropertySettings.flexcpText, 2, HeadPressCol) = GetCustomDisplayUnit(22, "Decimal")
                ColUnits(HeadPressCol) = GetCustomDisplayUnit(22, "Decimal")
            ElseIf Me.PressureType = Pump.ePressureParameterVariants.pressureDPGage AndAlso (FormJctObj.JPump.PressureUnits = "Percent" OrElse FormJctObj.JPump.PressureUnits = "Decimal") Then
                GRD_Data.Cell(CellPropertySettings.flexcpText, 2, HeadPressCol) = GetCustomDisplayUnit(ColUnitFamily(HeadPressCol), ComponentData.ParameterData.PreferredUnits(PressureParameterUnitType(Me.PressureType)))
                ColUnits(HeadPressCol) = ComponentData.ParameterData.PreferredUnits(PressureParameterUnitType(Me.PressureType))
            Else
                GRD_Data.Cell(CellPropertySettings.flexcpText, 2, HeadPressCol) = GetCustomDisplayUnit(ColUnitFamily(HeadPressCol), FormJctObj.JPump.PressureUnits)
                ColUnits(HeadPressCol) = FormJctObj.JPump.PressureUnits
            End If
        Else
            ' Without stored units, either stagnation ratio is shown as Decimal, and any other
            ' variant uses the preferred units of its family.
            If Me.PressureType = Pump.ePressureParameterVariants.pressureOutletStagnationPressureRatio Or Me.PressureType = Pump.ePressureParameterVariants.pressureInletStagnationPressureRatio Then
                GRD_Data.Cell(CellPropertySettings.flexcpText, 2, HeadPressCol) = GetCustomDisplayUnit(22, "Decimal")
                ColUnits(HeadPressCol) = GetCustomDisplayUnit(22, "Decimal")

            Else
                GRD_Data.Cell(CellPropertySettings.flexcpText, 2, HeadPressCol) = GetCustomDisplayUnit(ColUnitFamily(HeadPressCol), ComponentData.ParameterData.PreferredUnits(PressureParameterUnitType(Me.PressureType)))
                ColUnits(HeadPressCol) = ComponentData.ParameterData.PreferredUnits(PressureParameterUnitType(Me.PressureType))
            End If
        End If
        ' The NPSH column mirrors the head/pressure units and builds its display text from the
        ' head/pressure unit family.
        ColUnits(NPSHCol) = ColUnits(HeadPressCol)
        GRD_Data.Cell(CellPropertySettings.flexcpText, 2, NPSHCol) = GetCustomDisplayUnit(ColUnitFamily(HeadPressCol), ColUnits(NPSHCol))

        ' Power variant: pump-as-turbine is always power-defined and compressor map always
        ' efficiency-defined; other types keep the stored PowerType.
        If PumpCompType = pumpcomptypeEnum.pumpcomptypePAT Then
            Me.PowerType = Pump.eDefinedBy.PowerDefined
        ElseIf PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap Then
            Me.PowerType = Pump.eDefinedBy.EfficiencyDefined
        Else
            Me.PowerType = FormJctObj.JPump.PowerType
        End If

        Me.ColUnitFamily(PowerCol) = EfficiencyParameterUnitType(Me.PowerType)
        Me.GRD_Data.Cell(CellPropertySettings.flexcpText, 1, PowerCol) = EfficiencyParameterText(Me.PowerType, 0)


        If UnitsExist(FormJctObj.JPump.PowerUnits) Then
            ' Since a pump-as-turbine is forced to power-defined above, stored Percent or Decimal
            ' units are replaced by the preferred units of the power family; any other stored
            ' units are kept.
            If PumpCompType = pumpcomptypeEnum.pumpcomptypePAT AndAlso (FormJctObj.JPump.PowerUnits = "Percent" Or FormJctObj.JPump.PowerUnits = "Decimal") Then
                GRD_Data.Cell(CellPropertySettings.flexcpText, 2, PowerCol) = GetPreferredUnitDisplayName(EfficiencyParameterUnitType(Me.PowerType))
                ColUnits(PowerCol) = ComponentData.ParameterData.PreferredUnits(EfficiencyParameterUnitType(Me.PowerType))
            Else
                GRD_Data.Cell(CellPropertySettings.flexcpText, 2, PowerCol) = GetCustomDisplayUnit(EfficiencyParameterUnitType(Me.PowerType), FormJctObj.JPump.PowerUnits)
                ColUnits(PowerCol) = FormJctObj.JPump.PowerUnits
            End If
        Else
            GRD_Data.Cell(CellPropertySettings.flexcpText, 2, PowerCol) = GetCustomDisplayUnit(EfficiencyParameterUnitType(Me.PowerType), ComponentData.ParameterData.PreferredUnits(EfficiencyParameterUnitType(Me.PowerType)))
            ColUnits(PowerCol) = ComponentData.ParameterData.PreferredUnits(EfficiencyParameterUnitType(Me.PowerType))
        End If

        ' Renames the efficiency/power graph tab once PowerType is final, which can differ from
        ' the chart caption chosen earlier from the junction's value. Graph tabs are addressed
        ' from page 3 plus the graph index, and the caption is padded with two spaces on each
        ' side.
        TAB_Data.TabPages.Item(3 + GetGraphIndexForType(colDataTypeEnum.colDataTypeEffPower)).Text = "  " & EfficiencyParameterText(Me.PowerType, 0) & " Graph  "
        '
        '   Initial selected column to flow
        '

        GRD_Data.Row = 1
        ' Selection starts on row 1 of the flow column.
        GRD_Data.Col = FlowCol

        OPT_BEP_Calculate.Checked = True

        ' Load pressure units
        If PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap Then
            ' Compressor maps use absolute pressure units and a hand-built temperature list. That
            ' list holds only entries 3 and 4 of Units_Mod.UnitFamily(7), each added only when its
            ' status is Active, between BindStart and BindEnd.
            Load_PressureAbsolute_Units(Me.CMB_RefInletPressureUnits)
            ' Load temperature units
            CMB_RefInletTemperatureUnits.BindStart()
            With Units_Mod.UnitFamily(7)
                Dim LoopCounter As Integer
                For LoopCounter = 3 To 4
                    If .UnitType(LoopCounter).Status = eUnitStatus.Active Then
                        CMB_RefInletTemperatureUnits.RENVEVIAListAdd(.UnitType(LoopCounter).AlternateUnit, .UnitType(LoopCounter).Name, LoopCounter)
                    End If
                Next LoopCounter
            End With
            CMB_RefInletTemperatureUnits.BindEnd()
            ' The default pick is made by list position: item 0 when metric default units are in
            ' use and item 1 otherwise, so it needs both entries to have been added.
            If IsMetricDefaultUnits() Then
                CMB_RefInletTemperatureUnits.SelectedItem = CMB_RefInletTemperatureUnits.RENVEVIAList(0)
            Else
                CMB_RefInletTemperatureUnits.SelectedItem = CMB_RefInletTemperatureUnits.RENVEVIAList(1)
            End If
        Else
            ' Other types get the general pressure and temperature unit lists.
            Load_Pressure_Units(Me.CMB_RefInletPressureUnits)
            ' Load temperature units
            Load_Temperature_Units(Me.CMB_RefInletTemperatureUnits)
        End If

        '   Load density units
        Load_Density_Units(CMB_UserRefDensityUnits)

        ' Reference values load according to the pressure variant. Inlet ratio reads the
        ' junction's SpecificJunctionType reference inlet settings. Outlet ratio relabels the
        ' fields as inlet stagnation values and reads JPump's values only when their units exist.
        ' Every other variant sets the reference density option, which is always no correction for
        ' pump-as-turbine.
        If Me.PressureType = Pump.ePressureParameterVariants.pressureInletStagnationPressureRatio Then
            With FormJctObj.SpecificJunctionType
                Select Case .RefInletConditionsType
                    Case refInletConditionsEnum.ISO
                        Me.OPT_ISOConditions.Checked = True
                    Case refInletConditionsEnum.UserSpecified
                        Me.OPT_UserSpecifiedInletConditions.Checked = True
                        ' Text fields and unit selections are filled only in the user-specified
                        ' case; ISO leaves them as they are.
                        Me.TXT_RefInletPressure.Text = .RefInletPressure
                        Me.TXT_RefInletTemperature.Text = .RefInletTemperature
                        Me.CMB_RefInletPressureUnits.RENVEVIAListSetSelectedItem(.RefInletPressureUnits, True)
                        Me.CMB_RefInletTemperatureUnits.RENVEVIAListSetSelectedItem(.RefInletTemperatureUnits, True)
                End Select
            End With
        ElseIf Me.PressureType = Pump.ePressureParameterVariants.pressureOutletStagnationPressureRatio Then
            LBL_RefInletPressure.Text = "Inlet Stagnation Pressure"
            LBL_RefInletPressure.Width = 125
            LBL_RefInletPressure.Left = 15
            TXT_RefInletPressure.Left = 175
            CMB_RefInletPressureUnits.Left = 240
            If UnitsExist(FormJctObj.JPump.RefInletPressureUnits) Then
                TXT_RefInletPressure.Text = FormJctObj.JPump.RefInletPressure
                CMB_RefInletPressureUnits.RENVEVIAListSetSelectedItem(FormJctObj.JPump.RefInletPressureUnits, True)
            End If
            LBL_RefInletTemperature.Text = "Inlet Stagnation Temperature"
            LBL_RefInletTemperature.Width = 145
            LBL_RefInletTemperature.Left = 15
            TXT_RefInletTemperature.Left = 175
            CMB_RefInletTemperatureUnits.Left = 240
            If UnitsExist(FormJctObj.JPump.RefInletTemperatureUnits) Then
                TXT_RefInletTemperature.Text = FormJctObj.JPump.RefInletTemperature
                CMB_RefInletTemperatureUnits.RENVEVIAListSetSelectedItem(FormJctObj.JPump.RefInletTemperatureUnits, True)
            End If
        Else
            If PumpCompType = pumpcomptypeEnum.pumpcomptypePAT Then
                OPT_NoDensityCorrection.Checked = True
            Else
                With FormJctObj.SpecificJunctionType
                    Select Case .RefDensityType
                        Case GlobalDeclarations.refdensityEnum.NoCorrection
                            OPT_NoDensityCorrection.Checked = True
                        Case GlobalDeclarations.refdensityEnum.WaterAtSTP
                            OPT_WaterSTP.Checked = True
                        Case GlobalDeclarations.refdensityEnum.UserSpecified
                            OPT_UserSpecified.Checked = True
                            TXT_UserRefDensity.Text = .RefDensityUserValue
                            CMB_UserRefDensityUnits.RENVEVIAListSetSelectedItem(.RefDensityUserUnits, True)
                    End Select
                End With
            End If
        End If
        '   Set to default pump configuration
        If mvarConfigType = pumpconfigtype.configSimple Then
            '
            '   Set up configs and RawDataObj
            '

            With FormJctObj.JPump
                ' In the simple method with no stored configs, an empty RawDataSet starts with two
                ' Y groups, one per dependent column (head/pressure and efficiency/power), with
                ' current config 0 and mvarMaxGraphX at -1. With stored configs, only the
                ' junction's current config is added.
                If .NumConfigs = 0 Then
                    '   Set to default pump configuration
                    RawDataObj = Nothing
                    ' Any earlier RawDataObj is dropped before the new set is created.
                    RawDataObj = New RawDataSet
                    RawDataObj.ResetNumYGroups(2)
                    mvarCurrentConfig = 0
                    mvarMaxGraphX = -1
                Else

                    '   Add current config
                    AddPumpConfig(FormJctObj, .CurrentConfig, LocalCallingForm)
                    mvarCurrentConfig = .CurrentConfig
                End If
                ' Status is reset to none in both cases; it becomes view further down only when a
                ' current config exists.
                PumpConfigDataStatus = ConfigStatus.statusNONE
            End With
        Else
            '
            '   Set up configs and RawDataObj
            '
            With FormJctObj.JPump
                Dim ConfigStep As Integer
                ' The multiple method adds every config from 1 to NumConfigs in order, builds the
                ' config tree from them, and then disables switching back to simple.
                For ConfigStep = 1 To .NumConfigs
                    AddPumpConfig(FormJctObj, ConfigStep, LocalCallingForm)
                Next ConfigStep
                mvarCurrentConfig = .CurrentConfig
                '
                '   Build tree
                '
                BuildConfigTree()
            End With

            Me.OPT_ConfigurationMethod_Simple.Enabled = False
        End If

        ' A current config above 0 loads its data into the form. The value 0, which arises in the
        ' empty simple case, shows blank constants and unit text instead.
        If mvarCurrentConfig > 0 Then
            LoadConfigData()
            PumpConfigDataStatus = ConfigStatus.statusView
        Else
            SetConstantGridHeaders()
            DisplayConstants()
            SetRunoutUnitText()
            SetAORUnitText()
            ' Instead of deleting POR data, just clear the display of the data
            PumpConfigDataStatus = ConfigStatus.statusNONE
            With Me
                .OPT_PORNone.Checked = True
                ' The None handlers are called directly because Checked was already set True
                ' above, and setting it True again raises no CheckedChanged. Without these calls,
                ' the POR and AOR display would not be cleared.
                OPT_PORNone_CheckedChanged(.OPT_PORNone, Nothing)
                .OPT_AORNone.Checked = True
                OPT_AORNone_CheckedChanged(.OPT_AORNone, Nothing)
            End With
        End If

        If PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap Then
            ' Compressor maps always show the multiple method, and the speed label names the
            ' chosen flow variant.
            OPT_ConfigurationMethod_Multiple.Checked = True
            Select Case FlowType
                Case Pump.eParameterVariants.flowNonDimensionalSpeed
                    LBL_CompressoreMap_Speed.Text = "Non-dimensional Speed:"
                Case Pump.eParameterVariants.flowCorrectedVolumeFlow
                    LBL_CompressoreMap_Speed.Text = "Corrected Speed:"
            End Select
        End If

        ' Color the optional data columns like the other modules
        ColorDataGridOptionalColumns()

        ' Hide columns in PAT Performance Data tab
        If PumpCompType = pumpcomptypeEnum.pumpcomptypePAT Then HideHiddenColumns()


        BTN_CreateQuadratic.Visible = False

        ' Enable starting curve fit form options
        LoadCurveFitComponents()
        Me.ItemSelectedToFitCurve(3) = True

        ' Update equations
        LoadFlag = False

        ' UpdateEqn runs only after LoadFlag is False, with the wait cursor reasserted.
        ' SetRefDensityFrame follows it, and the cursor returns to Default last.
        Cursor.Current = Cursors.WaitCursor
        UpdateEqn()
        '
        '   Set reference density frame visibility
        '
        SetRefDensityFrame()

        Cursor.Current = Cursors.Default
    End Sub

#End Region

End Class
