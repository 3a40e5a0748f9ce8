' Loads a stored pump, fan or compressor configuration into the curve-fit form and reads grid data
' back out for fitting. LoadConfigData takes the configuration selected by mvarCurrentConfig from
' mvarPumpConfig and mvarConfigRawData. It fills the option and text controls, writes the raw
' points into GRD_Data, seeds ColCurveFitConstants, and then redraws the graph. LoadDataFromGrid
' reads the grid back into 1-based X/Y arrays for fitting. The unit-label helpers share one
' fallback chain: the configuration's own units, then the flow column's units, then the preferred
' units.
Option Strict Off
Option Explicit On

Imports RENVEVIA
#Region "Imports"
Imports C1.Win.C1FlexGrid.Classic
Imports RENVEVIA.GlobalDeclarations
#End Region

Partial Friend Class CurveFit_Form
    Inherits System.Windows.Forms.Form

#Region "Form Variables"
#End Region

    ''' <summary>
    ''' Fills X and Y from 1 upward with only the rows whose X and Y cells are both non-empty, so
    ''' blank rows leave no gaps; NumberOfDataPoints ends as the last filled index. When
    ''' ConvertXYToLog is set, a pair with X or Y not above zero is undone by stepping the count
    ''' back, so the next valid pair overwrites its slot. For example, with valid rows holding X
    ''' values 2, 0 and 5, the stored X values are log10(2) and log10(5), and the count is 2.
    ''' </summary>
    Private Sub LoadDataFromGrid(ByRef Xcol As Integer, ByRef Ycol As Integer, ByRef NumberOfDataPoints As Integer, ByRef X() As Single, ByRef Y() As Single, Optional ByVal ConvertXYToLog As Boolean = False)
        If EXE_Mode Then On Error Resume Next
        Dim Row As Integer
        With GRD_Data
            ' Sized by the grid's row count, which is always at least the number of data rows, so
            ' the 1-based fill cannot run past the end.
            ReDim X(.Rows)
            ReDim Y(.Rows)
            NumberOfDataPoints = 0
            For Row = FirstDataRowOffset + 1 To .Rows - 1
                If Len(.TextMatrix(Row, Xcol)) Then
                    If Len(.TextMatrix(Row, Ycol)) Then
                        NumberOfDataPoints = NumberOfDataPoints + 1
                        Y(NumberOfDataPoints) = CSingle(.TextMatrix(Row, Ycol), False, False)
                        X(NumberOfDataPoints) = CSingle(.TextMatrix(Row, Xcol), False, False)
                        If ConvertXYToLog Then
                            If (X(NumberOfDataPoints) > 0 And Y(NumberOfDataPoints) > 0) Then
                                Y(NumberOfDataPoints) = log10(Y(NumberOfDataPoints))
                                X(NumberOfDataPoints) = log10(X(NumberOfDataPoints))
                            Else
                                NumberOfDataPoints = NumberOfDataPoints - 1
                            End If
                        End If
                    End If
                End If
            Next
        End With
        ' Trims the arrays to exactly NumberOfDataPoints entries after slot 0; when no point
        ' qualifies, the arrays keep their full grid-sized length and the count is 0.
        If NumberOfDataPoints > 0 And NumberOfDataPoints < GRD_Data.Rows Then
            ReDim Preserve X(NumberOfDataPoints)
            ReDim Preserve Y(NumberOfDataPoints)
        End If
    End Sub
    ''' <summary>
    ''' Linear search through mvarOriginalConfigIndex(1..mvarNumPumpConfigs) that returns the first
    ''' position holding ConfigNum, or 0 when none does. For example, if positions 1..3 hold 4, 7
    ''' and 2, ConfigNum 7 gives 2.
    ''' </summary>
    Friend Function NewConfigNumber(ByRef ConfigNum As Integer) As Integer
        If EXE_Mode Then On Error Resume Next
        Dim I As Integer
        NewConfigNumber = 0
        For I = 1 To mvarNumPumpConfigs
            If mvarOriginalConfigIndex(I) = ConfigNum Then
                NewConfigNumber = I
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Rebuilds the whole form from configuration mvarCurrentConfig. The controls are cleared
    ''' first, so a value left blank here shows as empty rather than as the previous configuration's
    ''' value. A current configuration of 0 means nothing is selected and stops the load after
    ''' clearing.
    ''' </summary>
    Private Sub LoadConfigData()
        Dim TheColIndex As Integer
        If EXE_Mode Then On Error Resume Next
        Dim Row As Integer
        Dim PumpOrFanCode As Integer
        Dim CurrentGridNumberOfRows As Integer

        Cursor.Current = Cursors.WaitCursor
        EnableTabs(True)
        ClearPumpConfig()
        If mvarCurrentConfig = 0 Then Exit Sub

        Dim VolMassFlowGridCol As Integer = GetGridColForDataType(colDataTypeEnum.colDataTypeVolMassFlow)
        Dim HeadPressureGridCol As Integer = GetGridColForDataType(colDataTypeEnum.colDataTypeHeadPressure)
        Dim NPSHGridCol As Integer = GetGridColForDataType(colDataTypeEnum.colDataTypeNPSH)
        Dim EffPowerGridCol As Integer = GetGridColForDataType(colDataTypeEnum.colDataTypeEffPower)

        Dim Index As Integer
        Dim OK As Boolean
        With mvarPumpConfig(mvarCurrentConfig)
            ' Compressor maps show only a configuration name, a corrected-speed combo and an IGV
            ' angle; every other component type goes through the pump/fan branch with impeller,
            ' runout, BEP, power-limit and operating-region settings.
            If PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap Then
                FillComboCorrectedSpeed()
                CMB_IGV_Angle.Visible = False
                LBL_IGV_Angle.Visible = False
                TXT_CompressorMap_ConfigName.Text = .ConfigName
                ' A negative RPM marks the speed as unspecified; in both branches the speed label
                ' text depends only on FlowType, and a FlowType other than 5 or 6 leaves the label
                ' as it was.
                If .RPM < 0 Then
                    CMB_CorrectedSpeed.Text = "Unspecified"
                    Select Case FlowType
                        Case 6
                            LBL_CompressoreMap_Speed.Text = "Non-dimensional Speed:"
                        Case 5
                            LBL_CompressoreMap_Speed.Text = "Corrected Speed:"
                    End Select
                Else
                    CMB_CorrectedSpeed.Text = .RPM
                    Select Case FlowType
                        Case 6
                            LBL_CompressoreMap_Speed.Text = "Non-dimensional Speed:"
                        Case 5
                            LBL_CompressoreMap_Speed.Text = "Corrected Speed:"
                    End Select
                End If

                If .IGV_Angle < 0 Then
                    CMB_IGV_Angle.Text = "Unspecified"
                Else
                    CMB_IGV_Angle.Text = .IGV_Angle
                End If
            Else
                'Config Name
                FillComboImpellerDia()
                FillComboRPM()
                TXT_ConfigName.Text = .ConfigName

                'RPM
                If .RPM < 0 Then
                    CMB_RPM.Text = "Unspecified"
                Else
                    CMB_RPM.Text = .RPM
                End If

                'ImpellerDia
                If .ImpellerDia < 0 Or Not UnitsExist(.ImpellerDiaUnits) Then
                    CMB_ImpellerDia.Text = "Unspecified"
                Else
                    CMB_ImpellerDia.Text = .ImpellerDia
                    OK = Change_ComboBox_ListIndex(CMB_ImpellerDiaUnits, .ImpellerDiaUnits, False, False, False)
                    If Not OK Then
                        OK = LoadMissingUnitIntoCombo(CMB_ImpellerDiaUnits, 10, .ImpellerDiaUnits, True)
                        If Not OK Then CMB_ImpellerDia.Text = "Unspecified"
                    End If
                End If

                'RunoutFlowRate
                If .RunoutFlow > 0 Then
                    TXT_RunoutFlowRate.Text = .RunoutFlow
                Else
                    TXT_RunoutFlowRate.Text = ""
                End If
                SetRunoutUnitText()

                ' A negative exponent means none was stored, and the text box then shows 2.
                If .NPSHAffinityExponent >= 0 Then
                    TXT_NPSHVarSpeed.Text = .NPSHAffinityExponent
                Else
                    TXT_NPSHVarSpeed.Text = "2"
                End If

                'BEP
                ClearOptions(FRM_BEP)
                ' The presence of BEP units decides the mode: a user-entered BEP value is kept
                ' only when it has units; otherwise the BEP is calculated.
                If UnitsExist(.BEPUserUnits) Then
                    OPT_BEP_UserSpecified.Checked = True
                    TXT_BEP.Text = .BEPUser
                Else
                    OPT_BEP_Calculate.Checked = True
                End If

                'Power Limit
                If .PORSourceType = -1 Or PumpCompType = pumpcomptypeEnum.pumpcomptypeFan Then
                    OPT_PORNone.Checked = True
                    TXT_PORHigh.Text = ""
                    TXT_PORLow.Text = ""
                ElseIf .PORSourceType = 0 Or PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressor Then
                    OPT_PORUserSpec.Checked = True
                    If .PORUpper > 0 Then
                        TXT_PORHigh.Text = .PORUpper
                    Else
                        TXT_PORHigh.Text = ""
                    End If
                    If .PORLower > 0 Then
                        TXT_PORLow.Text = .PORLower
                    Else
                        TXT_PORLow.Text = ""
                    End If
                ElseIf .PORSourceType = 610 Then
                    OPT_PORAPI610.Checked = True
                    If .PORUpper > 0 Then
                        TXT_PORHigh.Text = .PORUpper
                    Else
                        TXT_PORHigh.Text = ""
                    End If
                    If .PORLower > 0 Then
                        TXT_PORLow.Text = .PORLower
                    Else
                        TXT_PORLow.Text = ""
                    End If
                Else
                    OPT_PORHIStandard.Checked = True
                    CMB_HIStandard.RENVEVIAListSetSelectedItem(.PORSourceType, True)
                End If

                'Allowable Operating Region
                If .AORLowFlowFullSpeed <= 0 And .AORHighFlowFullSpeed <= 0 Then
                    OPT_AORNone.Checked = True
                    TXT_AORLowFlowFullSpeed.Text = ""
                    TXT_AORLowFlowMinSpeed.Text = ""
                    TXT_AORHighFlowFullSpeed.Text = ""
                    TXT_AORHighFlowMinSpeed.Text = ""
                Else
                    OPT_AORUserSpec.Checked = True
                    If .AORLowFlowFullSpeed > 0 Then
                        TXT_AORLowFlowFullSpeed.Text = .AORLowFlowFullSpeed
                    Else
                        TXT_AORLowFlowFullSpeed.Text = ""
                    End If
                    If .AORLowFlowMinSpeed > 0 Then
                        TXT_AORLowFlowMinSpeed.Text = .AORLowFlowMinSpeed
                    Else
                        TXT_AORLowFlowMinSpeed.Text = ""
                    End If
                    If .AORHighFlowFullSpeed > 0 Then
                        TXT_AORHighFlowFullSpeed.Text = .AORHighFlowFullSpeed
                    Else
                        TXT_AORHighFlowFullSpeed.Text = ""
                    End If
                    If .AORHighFlowMinSpeed > 0 Then
                        TXT_AORHighFlowMinSpeed.Text = .AORHighFlowMinSpeed
                    Else
                        TXT_AORHighFlowMinSpeed.Text = ""
                    End If
                End If

                ' The feature flag chooses between a single "Flow Units:" label and the paired
                ' lower/upper labels; both layouts use the same unit fallback as SetAORUnitText.
                If EnableMisaVoFeatures Then
                    If UnitsExist(.AORFlowUnits) = True Then
                        LBL_AORFlowUnits.Text = "Flow Units: " & GetCustomDisplayUnit(CInt(FlowParameterUnitType(FlowType)), .AORFlowUnits)
                    Else
                        If UnitsExist(ColUnits(GetGridColForDataType(colDataTypeEnum.colDataTypeVolMassFlow))) = True Then
                            LBL_AORFlowUnits.Text = "Flow Units: " & GetCustomDisplayUnit(CInt(FlowParameterUnitType(FlowType)), ColUnits(GetGridColForDataType(colDataTypeEnum.colDataTypeVolMassFlow)))
                        Else
                            LBL_AORFlowUnits.Text = "Flow Units: " & GetCustomDisplayUnit(CInt(FlowParameterUnitType(FlowType)), ParameterData.PreferredUnits(CInt(FlowParameterUnitType(FlowType))))
                        End If
                    End If
                Else
                    If UnitsExist(.AORFlowUnits) = True Then
                        LBL_AORFlowUnitsLower.Text = GetCustomDisplayUnit(CInt(FlowParameterUnitType(FlowType)), .AORFlowUnits)
                    Else
                        If UnitsExist(ColUnits(GetGridColForDataType(colDataTypeEnum.colDataTypeVolMassFlow))) = True Then
                            LBL_AORFlowUnitsLower.Text = GetCustomDisplayUnit(CInt(FlowParameterUnitType(FlowType)), ColUnits(GetGridColForDataType(colDataTypeEnum.colDataTypeVolMassFlow)))
                        Else
                            LBL_AORFlowUnitsLower.Text = GetCustomDisplayUnit(CInt(FlowParameterUnitType(FlowType)), ParameterData.PreferredUnits(CInt(FlowParameterUnitType(FlowType))))
                        End If
                    End If
                    LBL_AORFlowUnitsUpper.Text = LBL_AORFlowUnitsLower.Text
                End If

            End If

            'Preload the RawDataObj
            RawDataObj = Nothing
            ' The raw-data object for this configuration becomes the form's current RawDataObj,
            ' and later grid and graph code reads it from there.
            RawDataObj = mvarConfigRawData(mvarCurrentConfig)

            'Preload the Grid
            With GRD_Data
                ' Grows the grid only when the points would not fit, and numbers the added rows in
                ' column 0. For example, with 11 rows, an offset of 1 and 12 points: 12 >= 10, so
                ' the grid grows to 14 rows and rows 11 to 13 are labelled 10, 11 and 12.
                If RawDataObj.NumDataPoints >= .Rows - FirstDataRowOffset Then
                    CurrentGridNumberOfRows = .Rows
                    .Rows = RawDataObj.NumDataPoints + FirstDataRowOffset + 1
                    For Index = CurrentGridNumberOfRows - FirstDataRowOffset To .Rows - FirstDataRowOffset - 1
                        .TextMatrix(Index + FirstDataRowOffset, 0) = CStr(Index)
                    Next
                End If
                For Row = 1 To RawDataObj.NumDataPoints
                    .TextMatrix(Row + FirstDataRowOffset, 1) = RawDataObj.XValue(Row) 'Col 1 is the X Value
                    ' The Y groups map to grid columns by their count: 2 groups are head/pressure
                    ' and efficiency/power, and 3 groups put NPSH between them.
                    For PumpOrFanCode = 1 To RawDataObj.NumYGroups
                        If RawDataObj.NumYGroups = 2 Then
                            Select Case PumpOrFanCode
                                Case 1
                                    TheColIndex = GetGridColForDataType(colDataTypeEnum.colDataTypeHeadPressure)
                                Case 2
                                    TheColIndex = GetGridColForDataType(colDataTypeEnum.colDataTypeEffPower)
                            End Select
                        ElseIf RawDataObj.NumYGroups = 3 Then
                            Select Case PumpOrFanCode
                                Case 1
                                    TheColIndex = GetGridColForDataType(colDataTypeEnum.colDataTypeHeadPressure)
                                Case 2
                                    TheColIndex = GetGridColForDataType(colDataTypeEnum.colDataTypeNPSH)
                                Case 3
                                    TheColIndex = GetGridColForDataType(colDataTypeEnum.colDataTypeEffPower)
                            End Select
                        End If
                        If TheColIndex > 0 Then
                            ' Values at or below the threshold returned by GetSpecialOutputFlags
                            ' are written as blank cells instead of numbers.
                            If RawDataObj.YValue(Row, PumpOrFanCode) > GetSpecialOutputFlags(0, True) Then
                                .TextMatrix(Row + FirstDataRowOffset, TheColIndex) = RawDataObj.YValue(Row, PumpOrFanCode)
                            Else
                                .TextMatrix(Row + FirstDataRowOffset, TheColIndex) = ""
                            End If
                            ' Records which raw-data Y group feeds this grid column, so later code
                            ' can map a column back to its group.
                            ColYRawDataIndex(TheColIndex) = PumpOrFanCode
                        End If
                    Next
                Next
            End With

            ColCurveFitConstants(HeadPressureGridCol).CurveFitType = .CurveFitType
            ColCurveFitConstants(EffPowerGridCol).CurveFitType = .EffCurveFitType
            LST_CurveFitType.SelectedIndex = LST_CurveFitType.RENVEVIAListGetIndex(.CurveFitType)

            ' All five constant slots are zeroed before copying, so a fit with fewer constants
            ' does not keep trailing constants from the previously loaded configuration.
            For Index = 0 To 4
                ColCurveFitConstants(HeadPressureGridCol).ConstVal(Index) = 0
            Next
            ColCurveFitConstants(HeadPressureGridCol).NumConstants = .NumCurveFitConsts
            For Index = 0 To .NumCurveFitConsts - 1
                ColCurveFitConstants(HeadPressureGridCol).ConstVal(Index) = .CurveFitConstant(Index)
            Next

            For Index = 0 To 4
                ColCurveFitConstants(EffPowerGridCol).ConstVal(Index) = 0
            Next
            ColCurveFitConstants(EffPowerGridCol).NumConstants = .NumEffCurveFitConsts
            For Index = 0 To .NumEffCurveFitConsts - 1
                ColCurveFitConstants(EffPowerGridCol).ConstVal(Index) = .EffCurveFitConstant(Index)
            Next

            DisplayConstants()

            mvarMaxGraphX = .MaxGraphX
            ' A negative stored maximum X with an existing head fit means no axis limit was saved,
            ' so the limit is derived from the head/pressure fit constants and the minimum is
            ' reset to 0.
            If mvarMaxGraphX < 0 And .NumCurveFitConsts > 0 Then
                mvarMaxGraphX = GetMaxXAxisValue(ColCurveFitConstants(HeadPressureGridCol).ConstVal, .NumCurveFitConsts, False)
                mvarMinGraphX = 0
            End If
            If mvarMaxGraphX > 0 Then
                SetAllMaxXTextTo(mvarMaxGraphX)
            Else
                ' -99999 is passed when there is still no positive maximum.
                SetAllMaxXTextTo(-99999)
            End If
            ' Calls the runout text box's leave handler directly, so the processing it does on
            ' user edits also runs on the loaded value.
            TXT_RunoutFlowRate_Leave(TXT_RunoutFlowRate, New System.EventArgs())

            UpdateGraph(-1)
        End With
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub SetRunoutUnitText()
        ' AndAlso keeps index 0 from being read when no configuration is selected; the fallback
        ' goes from the configuration's runout units, to the flow column's units, to the preferred
        ' flow units.
        If mvarCurrentConfig > 0 AndAlso UnitsExist(mvarPumpConfig(mvarCurrentConfig).RunoutFlowUnits) = True Then
            LBL_RunOutUnits.Text = GetCustomDisplayUnit(CInt(FlowParameterUnitType(FlowType)), mvarPumpConfig(mvarCurrentConfig).RunoutFlowUnits)
        ElseIf UnitsExist(ColUnits(GetGridColForDataType(colDataTypeEnum.colDataTypeVolMassFlow))) Then
            LBL_RunOutUnits.Text = GetCustomDisplayUnit(CInt(FlowParameterUnitType(FlowType)), ColUnits(GetGridColForDataType(colDataTypeEnum.colDataTypeVolMassFlow)))
        Else
            LBL_RunOutUnits.Text = GetCustomDisplayUnit(CInt(FlowParameterUnitType(FlowType)), ParameterData.PreferredUnits(CInt(FlowParameterUnitType(FlowType))))
        End If
    End Sub
    ''' <summary>
    ''' Uses the same three-step unit fallback as the runout label. The single label and the
    ''' lower/upper pair are all set to the same text, so whichever layout is visible stays correct.
    ''' </summary>
    Private Sub SetAORUnitText()
        Dim newText As String
        If mvarCurrentConfig > 0 AndAlso UnitsExist(mvarPumpConfig(mvarCurrentConfig).AORFlowUnits) = True Then
            newText = GetCustomDisplayUnit(CInt(FlowParameterUnitType(FlowType)), mvarPumpConfig(mvarCurrentConfig).AORFlowUnits)
        ElseIf UnitsExist(ColUnits(GetGridColForDataType(colDataTypeEnum.colDataTypeVolMassFlow))) Then
            newText = GetCustomDisplayUnit(CInt(FlowParameterUnitType(FlowType)), ColUnits(GetGridColForDataType(colDataTypeEnum.colDataTypeVolMassFlow)))
        Else
            newText = GetCustomDisplayUnit(CInt(FlowParameterUnitType(FlowType)), ParameterData.PreferredUnits(CInt(FlowParameterUnitType(FlowType))))
        End If
        LBL_AORFlowUnits.Text = newText
        LBL_AORFlowUnitsUpper.Text = newText
        LBL_AORFlowUnitsLower.Text = newText
    End Sub

End Class
