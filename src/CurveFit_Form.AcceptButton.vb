Option Strict Off
Option Explicit On

Partial Friend Class CurveFit_Form
	Inherits System.Windows.Forms.Form

	Private Sub BTN_Accept_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Accept.Click
        Dim startr As Integer
        Dim i As Integer
        Dim col As Integer
        Dim RowNum As Integer
        Dim TempRowNum As Integer
        Dim IDStr As String
        Dim ImpellerDia As Single
        Dim CompressorMapType As CompressorMapTypeEnum
        Dim RPM As Single
        Dim igvAngle As Single
        Dim msgText As String
        Dim Ans As System.Windows.Forms.DialogResult
        Dim verticalLine As Boolean
        Dim TempDepCol As Integer

        Dim RawDataSetObj As RawDataSet

        Dim NumCurves As Integer
        Dim NumEnthalpyCurves As Integer
        Dim NumDensityCurves As Integer
        Dim n As Integer
        Dim IndVar As Single
        Dim DepVar As Single
        Dim gCol As Integer

        ' Run-time errors are skipped only in EXE_Mode. A failed conversion then leaves the
        ' variable holding its previous value and processing carries on. Outside EXE_Mode the same
        ' error ends the handler.
        If EXE_Mode Then
            On Error Resume Next
        End If

        ' Nothing is being entered or edited, so there is nothing to accept. Every path that
        ' reaches the end resets the status to statusNONE, so a second click does nothing until
        ' new data is entered.
        If PumpConfigDataStatus = ConfigStatus.statusNONE Then
            Exit Sub
        End If

        'for each form usagetype we need to set appropriate delta P values for each configuration
        Select Case mvarFormUsageType
            Case formusageEnum.formusageNonPumpJct, formusageEnum.formusageSpecialValve, formusageEnum.formusageCheckValveDecelData, formusageEnum.formusageHexHeatRate, formusageEnum.formusageHexOverallHeatTransferCoefficient

                ' A curve fit is forced while the grid is still being edited, so the stored
                ' constants always match the points being accepted. mvarDontShowGraph is raised
                ' only for the length of that call, so the implicit fit does not open a graph.
                If PumpConfigDataStatus = ConfigStatus.statusEditing Then
                    '            'set flag to not show the graph
                    mvarDontShowGraph = True
                    '
                    '            'now perform the curve calculation just in case the user didn't hit until done
                    Call BTN_PerformCurveFit_Click(BTN_PerformCurveFit, New System.EventArgs())
                    mvarDontShowGraph = False
                    ' BTN_PerformCurveFit_Click is expected to move the status off statusEditing
                    ' when the fit succeeds. If the status is still statusEditing afterwards, the
                    ' fit did not complete, so accept stops here and leaves the grid and stored
                    ' data as they were for the user to correct.
                    If PumpConfigDataStatus = ConfigStatus.statusEditing Then Exit Sub
                End If

                If RawDataObj IsNot Nothing Then
                    RawDataSetObj = RawDataObj
                    With RawDataSetObj
                        'clear original raw data, since we are now going to fill it with the
                        'grid values that were possibly modified
                        .ClearAllXYData()
                        .ResetNumYGroups(1)
                    End With
                    Call TransferUnitsToRawDataObj()
                    With GRD_Data
                        ' Rows up to FirstDataRowOffset are headings and data starts on the next
                        ' row. A row with a blank X cell is skipped entirely.
                        For startr = FirstDataRowOffset + 1 To .Rows - 1
                            'check for x data column
                            If Not String.IsNullOrEmpty(.TextMatrix(startr, 1)) Then
                                DepVar = CSingle(.TextMatrix(startr, 1))

                                'now go thru each col of the grid looking for dependent columns
                                verticalLine = True
                                For col = 0 To .Cols - 1
                                    If ColDependantType(col) = colDependantTypeEnum.colDependantY Then
                                        If String.IsNullOrEmpty(.TextMatrix(startr, col)) Then
                                            ' A blank cell is stored as the special output flag 3
                                            ' value instead of being skipped. Each row then keeps
                                            ' one entry per Y column, and a missing value can
                                            ' break the plotted line.
                                            IndVar = CSng(GetSpecialOutputFlags(3))
                                        Else
                                            IndVar = CSingle(.TextMatrix(startr, col))
                                        End If
                                        If verticalLine Then
                                            ' The first Y value of a row is added with group 1 and
                                            ' row argument -2.
                                            RowNum = RawDataObj.AddXYData(DepVar, IndVar, 1, -2)
                                            verticalLine = False

                                        Else
                                            TempRowNum = RawDataObj.AddXYData(DepVar, IndVar, col - 1, RowNum)
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End With
                End If

            Case formusageEnum.formusagePump
                'first make sure there is not already a configuration with the same params

                'if mvarFlowType is corrected or non-dimensional - there is no rpm or impeller dia
                'if it is compressor map - there is rpm and IGV angle
                If PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap Then
                    If String.IsNullOrWhiteSpace(CMB_CorrectedSpeed.Text) Then
                        ' -1 marks an unspecified speed, whether the box is blank or reads exactly
                        ' "Unspecified". The prompt and the duplicate check test for this value.
                        RPM = -1
                    Else
                        If Me.CMB_CorrectedSpeed.Text.Trim = "Unspecified" Then
                            RPM = -1
                        Else
                            Dim sRPM = CMB_CorrectedSpeed.Text
                            RPM = CSingle(sRPM)

                            ' The map type is set only when a speed is entered. With no speed it
                            ' keeps the enum's default (zero) value, and that is the value the
                            ' duplicate check below compares.
                            Select Case FlowType
                                Case NonRadialCompFlowTypeEnum.FLOWTYPE_CorrectedFlow
                                    CompressorMapType = CompressorMapTypeEnum.TYPE_CORRECTED
                                Case NonRadialCompFlowTypeEnum.FLOWTYPE_NonDimensionalFlow
                                    CompressorMapType = CompressorMapTypeEnum.TYPE_NONDIMENSIONAL
                            End Select
                        End If
                    End If
                    If String.IsNullOrWhiteSpace(CMB_IGV_Angle.Text) Then
                        ' -1 likewise marks an unspecified IGV angle.
                        igvAngle = -1
                    Else
                        If Me.CMB_IGV_Angle.Text.Trim = "Unspecified" Then
                            igvAngle = -1
                        Else
                            Dim sIGVAngle = CMB_IGV_Angle.Text
                            igvAngle = CSingle(sIGVAngle)
                        End If
                    End If

                    ' Only multiple-configuration mode asks about a missing speed. In simple mode
                    ' it is accepted without a prompt.
                    If RPM = -1 And mvarConfigType = pumpconfigtype.configMultiple Then
                        msgText = "No speed was specified. Do you want to accept this configuration?"
                        Ans = ShowMessage(msgText, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)
                        If Ans = System.Windows.Forms.DialogResult.No Then Exit Sub
                    End If

                    'make sure there is no configuration already with the same rpm/igv angle
                    For i = 1 To mvarNumPumpConfigs
                        ' The configuration being edited is skipped so that accepting it again
                        ' unchanged does not clash with itself. For a new entry mvarCurrentConfig
                        ' is 0, which no stored configuration uses.
                        If i <> mvarCurrentConfig Then
                            With mvarPumpConfig(i)
                                If .RPM = RPM And .IGV_Angle = igvAngle AndAlso .CompressorMapType = CompressorMapType Then
                                    'exactly the same - are we looking a a multi config (RPM would not be -1)? - if we are then give the message
                                    If RPM <> -1 And igvAngle <> -1 Then
                                        ' A match blocks acceptance only when both speed and IGV
                                        ' angle were given. Matches on unspecified (-1) values are
                                        ' let through.
                                        msgText = "The speed specified is already configured"
                                        ShowMessage(msgText, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                                        Exit Sub 'cancel - they need to change the data
                                    End If
                                End If
                            End With
                        End If
                    Next i

                    If PumpConfigDataStatus = ConfigStatus.statusEditing Then
                        'set flag to not show the graph
                        mvarDontShowGraph = True

                        'now perform the curve calculation just in case the user didn't hit until done
                        Call BTN_PerformCurveFit_Click(BTN_PerformCurveFit, New System.EventArgs())
                        mvarDontShowGraph = False
                        ' This is the same forced-fit rule as above. It runs after the duplicate
                        ' check, so a rejected duplicate never triggers a fit.
                        If PumpConfigDataStatus = ConfigStatus.statusEditing Then Exit Sub
                    End If

                    'at this point, if pump config is NOT currently editing an existing config, then
                    'we need to add a new config
                    If mvarCurrentConfig = 0 Then
                        ' A new slot is added only after validation and the curve fit have both
                        ' passed, so a cancelled or failed accept leaves these arrays unchanged.
                        ' mvarOriginalConfigIndex, mvarPumpConfig and mvarConfigRawData are grown
                        ' together and must stay the same length. Configurations live at 1 to
                        ' mvarNumPumpConfigs and index 0 is not used.
                        mvarNumPumpConfigs = mvarNumPumpConfigs + 1
                        ReDim Preserve mvarOriginalConfigIndex(mvarNumPumpConfigs)
                        ReDim Preserve mvarPumpConfig(mvarNumPumpConfigs)
                        mvarPumpConfig(mvarNumPumpConfigs) = New PumpConfig
                        mvarOriginalConfigIndex(mvarNumPumpConfigs) = 0 'default value
                        ReDim Preserve mvarConfigRawData(mvarNumPumpConfigs)
                        mvarConfigRawData(mvarNumPumpConfigs) = RawDataObj
                        mvarCurrentConfig = mvarNumPumpConfigs
                    End If

                    'set the data - this object will then be added to the tree
                    With mvarPumpConfig(mvarCurrentConfig)
                        ' Compressor maps take their name from their own text box, while pumps
                        ' read TXT_ConfigName.
                        .ConfigName = Me.TXT_CompressorMap_ConfigName.Text.Trim()
                        .RPM = RPM
                        .CompressorMapType = CompressorMapType
                        .IGV_Angle = igvAngle
                        .MaxGraphX = mvarMaxGraphX

                        'for a pump - we only have to interpolate for the head curve values
                        'and dont have to interpolate for all the other parameters
                        col = GetGridColForDataType(colDataTypeEnum.colDataTypeHeadPressure)
                        ' The fit type and constant count come from the head/pressure column.
                        .CurveFitType = ColCurveFitConstants(col).CurveFitType
                        .NumCurveFitConsts = ColCurveFitConstants(col).NumConstants

                        'initialize starting constant values
                        For i = 0 To 4
                            .CurveFitConstant(i) = 0
                        Next

                        'set the pump curve head constants
                        For i = 0 To ColCurveFitConstants(col).NumConstants - 1
                            .CurveFitConstant(i) = ColCurveFitConstants(col).ConstVal(i)
                        Next

                        ' Efficiency/power constants are stored separately and follow the same
                        ' zero-then-copy rule as the head constants.
                        col = GetGridColForDataType(colDataTypeEnum.colDataTypeEffPower)
                        .EffCurveFitType = ColCurveFitConstants(col).CurveFitType
                        .NumEffCurveFitConsts = ColCurveFitConstants(col).NumConstants

                        For i = 0 To 4
                            .EffCurveFitConstant(i) = 0
                        Next
                        For i = 0 To ColCurveFitConstants(col).NumConstants - 1
                            .EffCurveFitConstant(i) = ColCurveFitConstants(col).ConstVal(i)
                        Next
                    End With

                Else
                    If String.IsNullOrWhiteSpace(CMB_RPM.Text) Then
                        RPM = -1
                    Else
                        If Me.CMB_RPM.Text.Trim = "Unspecified" Then
                            RPM = -1
                        Else
                            Dim sRPM = Me.CMB_RPM.Text
                            RPM = CSingle(sRPM)
                        End If
                    End If
                    If String.IsNullOrWhiteSpace(CMB_ImpellerDia.Text) Then
                        ' An unspecified diameter is stored as -1 with units "None", and "None" is
                        ' what the prompt below tests.
                        ImpellerDia = -1
                        IDStr = "None"
                    Else
                        If Me.CMB_ImpellerDia.Text.Trim = "Unspecified" Then
                            ImpellerDia = -1
                            IDStr = "None"
                        Else
                            Dim sImpellerDia = CMB_ImpellerDia.Text
                            ImpellerDia = CSingle(sImpellerDia)
                            ' The units text is kept with the diameter and becomes part of the
                            ' duplicate key.
                            IDStr = CMB_ImpellerDiaUnits.Text
                        End If
                    End If


                    ' The message depends on what is missing. With neither value it reads "No RPM
                    ' or Impeller Diameter were specified." followed by the question. Simple mode
                    ' never prompts.
                    If (RPM = -1 Or IDStr = "None") And mvarConfigType = pumpconfigtype.configMultiple Then
                        If RPM = -1 And IDStr = "None" Then
                            msgText = "No RPM or Impeller Diameter were specified."

                        ElseIf RPM = -1 Then
                            msgText = "No RPM was specified."
                        ElseIf IDStr = "None" Then
                            msgText = "No Impeller Diameter was specified."
                        End If
                        msgText += " Do you want to accept this configuration?"
                        Ans = ShowMessage(msgText, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)
                        If Ans = System.Windows.Forms.DialogResult.No Then Exit Sub
                    End If

                    'make sure there is no configuration already with the same rpm/impeller dia/impeller dia units
                    For i = 1 To mvarNumPumpConfigs
                        If i <> mvarCurrentConfig Then
                            With mvarPumpConfig(i)
                                ' The units text is part of the key, so the same diameter in
                                ' different units counts as a separate configuration. An
                                ' unspecified diameter compares as -1 with units "None".
                                If .RPM = RPM And .ImpellerDia = ImpellerDia And .ImpellerDiaUnits = IDStr Then
                                    'exactly the same - are we looking a a multi config (RPM would not be -1)? - if we are then give the message
                                    If RPM <> -1 And UnitsExist(IDStr) Then
                                        ' A match blocks acceptance only when an RPM is given and
                                        ' UnitsExist accepts the units string.
                                        msgText = "The RPM and Impeller Diameter specified is already configured"
                                        ShowMessage(msgText, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                                        Exit Sub 'cancel - they need to change the data
                                    End If
                                End If
                            End With
                        End If
                    Next i

                    If PumpConfigDataStatus = ConfigStatus.statusEditing Then
                        'set flag to not show the graph
                        mvarDontShowGraph = True

                        'now perform the curve calculation just in case the user didn't hit until done
                        Call BTN_PerformCurveFit_Click(BTN_PerformCurveFit, New System.EventArgs())
                        mvarDontShowGraph = False
                        ' This forced fit also comes after the prompts and the duplicate check,
                        ' and still-editing means the fit failed.
                        If PumpConfigDataStatus = ConfigStatus.statusEditing Then Exit Sub
                    End If

                    'at this point, if pump config is NOT currently editing an existing config, then
                    'we need to add a new config
                    If mvarCurrentConfig = 0 Then
                        ' This is the same append as in the compressor branch, and the two must be
                        ' kept in step.
                        mvarNumPumpConfigs = mvarNumPumpConfigs + 1
                        ReDim Preserve mvarOriginalConfigIndex(mvarNumPumpConfigs)
                        ReDim Preserve mvarPumpConfig(mvarNumPumpConfigs)
                        mvarPumpConfig(mvarNumPumpConfigs) = New PumpConfig
                        mvarOriginalConfigIndex(mvarNumPumpConfigs) = 0 'default value
                        ReDim Preserve mvarConfigRawData(mvarNumPumpConfigs)
                        mvarConfigRawData(mvarNumPumpConfigs) = RawDataObj
                        mvarCurrentConfig = mvarNumPumpConfigs
                    End If

                    'set the data - this object will then be added to the tree
                    With mvarPumpConfig(mvarCurrentConfig)
                        .ConfigName = Me.TXT_ConfigName.Text.Trim()
                        .RPM = RPM
                        .ImpellerDia = ImpellerDia
                        .ImpellerDiaUnits = IDStr
                        .MaxGraphX = mvarMaxGraphX

                        'update the other variables from the screen
                        Call TransferOtherPumpData()

                        'for a pump - we only have to interpolate for the head curve values
                        'and dont have to interpolate for all the other parameters
                        col = GetGridColForDataType(colDataTypeEnum.colDataTypeHeadPressure)
                        .CurveFitType = ColCurveFitConstants(col).CurveFitType
                        .NumCurveFitConsts = ColCurveFitConstants(col).NumConstants

                        'initialize starting constant values
                        For i = 0 To 4
                            .CurveFitConstant(i) = 0
                        Next
                        'set the pump curve head constants
                        For i = 0 To ColCurveFitConstants(col).NumConstants - 1
                            .CurveFitConstant(i) = ColCurveFitConstants(col).ConstVal(i)
                        Next

                        col = GetGridColForDataType(colDataTypeEnum.colDataTypeEffPower)
                        .EffCurveFitType = ColCurveFitConstants(col).CurveFitType
                        .NumEffCurveFitConsts = ColCurveFitConstants(col).NumConstants
                        For i = 0 To 4
                            .EffCurveFitConstant(i) = 0
                        Next
                        For i = 0 To ColCurveFitConstants(col).NumConstants - 1
                            .EffCurveFitConstant(i) = ColCurveFitConstants(col).ConstVal(i)
                        Next
                    End With
                End If

                If RawDataObj IsNot Nothing Then
                    RawDataSetObj = RawDataObj
                    'clear original raw data, since we are now going to fill it with the
                    'grid values that were possibly modified
                    With RawDataSetObj
                        .ClearAllXYData()
                        .ResetNumYGroups(2)
                    End With
                    Call TransferUnitsToRawDataObj()

                    With GRD_Data
                        'for each row in the grid,
                        '   - if we have an X value in the grid
                        '       put the X and all Y values (use shell value for curve fit group number for the Y value)
                        '       After copying X and Y values to raw data object,
                        '           one by one, put x and y values of each column
                        '           (keep track of which would be the last populated y column,
                        '               this is needed so we can properly call
                        '               AddXYData to allow a line to be broken for missing
                        '               values (when column counter is currently on a column
                        '               that has missing value))
                        gCol = -1
                        'get the dependant column
                        For gCol = 0 To .Cols - 1
                            ' Pump grids find the X column by its flag rather than assuming column
                            ' 1. If no column is flagged, TempDepCol stays 0, which is the row
                            ' header column.
                            If ColDependantType(gCol) = colDependantTypeEnum.colIndependantX Then
                                TempDepCol = gCol
                                Exit For
                            End If
                        Next gCol

                        For startr = FirstDataRowOffset + 1 To .Rows - 1
                            'check for x data column
                            If Not String.IsNullOrEmpty(.TextMatrix(startr, TempDepCol)) Then
                                DepVar = CSingle(.TextMatrix(startr, TempDepCol))


                                'now go thru each col of the grid looking for dependent columns
                                verticalLine = True
                                For col = 0 To .Cols - 1
                                    If ColDependantType(col) = colDependantTypeEnum.colDependantY Then
                                        If String.IsNullOrEmpty(.TextMatrix(startr, col)) Then
                                            IndVar = CSng(GetSpecialOutputFlags(3))
                                        Else
                                            IndVar = CSingle(.TextMatrix(startr, col))
                                        End If
                                        If verticalLine Then
                                            ' The first Y column of a row opens it with group 1
                                            ' and row argument -2. Later Y columns in that row
                                            ' attach to the returned RowNum, so they share the
                                            ' same X.
                                            RowNum = RawDataObj.AddXYData(DepVar, IndVar, 1, -2)

                                            'set flag to false since we are no longer doing a vertical line
                                            verticalLine = False
                                        Else
                                            ' The group is the grid column minus one. For example,
                                            ' grid column 3 goes to group 2.
                                            TempRowNum = RawDataObj.AddXYData(DepVar, IndVar, col - 1, RowNum)
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End With


                End If
                'the curve is being fitted - update the current configuration with the flag
                'showing whether a data file exists
                With mvarPumpConfig(mvarCurrentConfig)
                    ' This runs after the raw data has been refilled, so the flag reflects the
                    ' points just accepted.
                    .UpdateCheckForDataExist()
                End With

            Case formusageEnum.formusageFluidProperties
                If PumpConfigDataStatus = ConfigStatus.statusEditing Then
                    'set flag to not show the graph
                    mvarDontShowGraph = True
                    '
                    '            'now perform the curve calculation just in case the user didn't hit until done
                    Call BTN_PerformCurveFit_Click(BTN_PerformCurveFit, New System.EventArgs())
                    mvarDontShowGraph = False
                    ' A failed forced fit leaves the enthalpy and density tables exactly as they
                    ' were.
                    If PumpConfigDataStatus = ConfigStatus.statusEditing Then Exit Sub
                End If

                'set up translation from the shell col value to the "og" raw data curve index number
                NumEnthalpyCurves = GetNumTableCurves(colDataTypeEnum.colDataTypeEnthalpyTable)
                For n = 0 To 9
                    If n < NumEnthalpyCurves Then
                        ' Enthalpy grid columns map to consecutive raw-data curve indices,
                        ' starting at the fluid object's first enthalpy index. For example, a
                        ' first index of 1 with 3 enthalpy curves gives 1, 2, 3. Ten columns are
                        ' reserved, and unused ones get 0, which the fill loop below treats as no
                        ' curve.
                        ColYRawDataIndex(FirstEnthalpyCol + n) = mvarFluidObj.GetEnthalpyTableRawDataFirstCol + n
                    Else
                        ColYRawDataIndex(FirstEnthalpyCol + n) = 0
                    End If
                Next
                NumDensityCurves = GetNumTableCurves(colDataTypeEnum.colDataTypeDensityTable)
                For n = 0 To 9
                    If n < NumDensityCurves Then
                        ' Density indices carry on straight after the last enthalpy index. With
                        ' enthalpy at 1 to 3, two density curves get 4 and 5.
                        ColYRawDataIndex(FirstDensityCol + n) = ColYRawDataIndex(FirstEnthalpyCol + NumEnthalpyCurves - 1) + n + 1
                    Else
                        ColYRawDataIndex(FirstDensityCol + n) = 0
                    End If
                Next


                'first examine the grid values and populate ColYRawDataIndex for each column
                If RawDataObj IsNot Nothing Then
                    RawDataSetObj = RawDataObj

                    With RawDataSetObj
                        'clear original raw data, since we are now going to fill it with the
                        'grid values that were possibly modified
                        .ClearAllXYData()

                        NumCurves = 0
                        ' Only columns with a positive raw-data index count as curves, and column
                        ' 0, the row header, is never examined.
                        For col = 1 To GRD_Data.Cols - 1
                            If ColYRawDataIndex(col) > 0 Then NumCurves = NumCurves + 1
                        Next

                        'change the number of y groups to NumCurves + NumParameters.
                        'These are used for the raw data curve probe dialog
                        .ResetNumYGroups(CInt(NumCurves + NumEnthalpyCurves + NumDensityCurves))
                    End With
                    Call TransferUnitsToRawDataObj()

                    With GRD_Data
                        ' This array is indexed by raw-data curve index, not by grid column, so it
                        ' holds one Y value per group for the current row. Index 0 is never
                        ' written, because only positive indices are stored.
                        Dim NumXGroupsArray(.Cols) As Single

                        'column 0 is the row header, skip it.
                        'column 1 is first independant variable
                        'and rest of columns (2+) are dependant variables
                        For startr = FirstDataRowOffset + 1 To .Rows - 1
                            'only add if IV value does not exist in the first column
                            If Not String.IsNullOrEmpty(.TextMatrix(startr, 1)) Then
                                DepVar = CSingle(.TextMatrix(startr, 1))
                                For col = 2 To .Cols - 1
                                    If String.IsNullOrEmpty(.TextMatrix(startr, col)) Then
                                        IndVar = CSng(GetSpecialOutputFlags(3))
                                    Else
                                        IndVar = CSingle(.TextMatrix(startr, col))
                                    End If

                                    n = ColYRawDataIndex(col)

                                    If n > 0 Then
                                        NumXGroupsArray(n) = IndVar
                                    End If

                                Next col

                                'go thru each group until we have populated the column
                                For col = 1 To RawDataObj.NumYGroups
                                    If col = 1 Then
                                        'first column populated - pass shell NumYGroups (-2)
                                        RowNum = RawDataObj.AddXYData(DepVar, NumXGroupsArray(col), 1, -2)
                                    Else
                                        TempRowNum = RawDataObj.AddXYData(DepVar, NumXGroupsArray(col), col, RowNum)
                                    End If
                                Next

                            End If
                        Next
                    End With
                End If


            Case formusageEnum.formusageNSLPowerLaw, formusageEnum.formusagePipeProperties, formusageEnum.formusageInsulationProperties, formusageEnum.formusageNSLBinghamPlastic, formusageEnum.formusageNSLHerschelBulkley
                If PumpConfigDataStatus = ConfigStatus.statusEditing Then
                    'set flag to not show the graph
                    mvarDontShowGraph = True
                    '
                    '            'now perform the curve calculation just in case the user didn't hit until done
                    Call BTN_PerformCurveFit_Click(BTN_PerformCurveFit, New System.EventArgs())
                    mvarDontShowGraph = False
                    If PumpConfigDataStatus = ConfigStatus.statusEditing Then Exit Sub
                End If

                'first examine the grid values to determine how many curves we have
                'colYRawDataIndex to determine how many y groups we need

                If RawDataObj IsNot Nothing Then
                    NumCurves = 0
                    ' The Y group count equals the number of columns with a positive index, so the
                    ' X column (index 0) adds no group.
                    For col = 1 To GRD_Data.Cols - 1
                        If ColYRawDataIndex(col) > 0 Then NumCurves = NumCurves + 1
                    Next
                    RawDataSetObj = RawDataObj
                    With RawDataSetObj

                        'clear original raw data, since we are now going to fill it with the
                        'grid values that were possibly modified
                        .ClearAllXYData()

                        'change the number of y groups to NumCurves
                        .ResetNumYGroups(NumCurves)
                    End With
                    Call TransferUnitsToRawDataObj()

                    With GRD_Data
                        ' This array is indexed by raw-data group, not by grid column, and is
                        ' overwritten for each row.
                        Dim DepValues(GRD_Data.Cols) As Single

                        For startr = FirstDataRowOffset + 1 To .Rows - 1
                            'only add if the row is not empty
                            'column 0 is the row header, skip it.
                            'column 1 is first independant variable (a Mu factor) 
                            'and rest of columns (2+) are dependant variables
                            'of which not all are a Mu factor
                            If Not String.IsNullOrEmpty(.TextMatrix(startr, 1)) Then
                                For col = 1 To .Cols - 1
                                    ' In these usages an index of 0 marks the X column and a
                                    ' positive index gives the Y group. If several columns have
                                    ' index 0, the last one read becomes X. Negative indices are
                                    ' skipped.
                                    n = ColYRawDataIndex(col)
                                    If n = 0 Then
                                        DepVar = CSingle(.TextMatrix(startr, col))
                                    ElseIf n > 0 Then
                                        If String.IsNullOrEmpty(.TextMatrix(startr, col)) Then
                                            IndVar = CSng(GetSpecialOutputFlags(3))
                                        Else
                                            IndVar = CSingle(.TextMatrix(startr, col))
                                        End If
                                        DepValues(n) = IndVar
                                    End If
                                Next col

                                'go thru each group until we have populated the column
                                For col = 1 To RawDataObj.NumYGroups
                                    If col = 1 Then
                                        'first column populated - pass shell NumYGroups (-2)
                                        RowNum = RawDataObj.AddXYData(DepVar, DepValues(col), 1, -2)
                                    Else
                                        TempRowNum = RawDataObj.AddXYData(DepVar, DepValues(col), col, RowNum)
                                    End If
                                Next
                            End If
                        Next
                    End With
                End If

            Case formusageEnum.formusageReliefValve
                If PumpConfigDataStatus = ConfigStatus.statusEditing Then
                    'set flag to not show the graph
                    mvarDontShowGraph = True
                    '
                    '            'now perform the curve calculation just in case the user didn't hit until done
                    Call BTN_PerformCurveFit_Click(BTN_PerformCurveFit, New System.EventArgs())
                    mvarDontShowGraph = False
                    If PumpConfigDataStatus = ConfigStatus.statusEditing Then Exit Sub
                End If

                If RawDataObj IsNot Nothing Then
                    RawDataSetObj = RawDataObj
                    With RawDataSetObj
                        'clear original raw data, since we are now going to fill it with the
                        'grid values that were possibly modified
                        .ClearAllXYData()
                        .ResetNumYGroups(1)
                    End With
                    Call TransferUnitsToRawDataObj()

                    With GRD_Data
                        For startr = FirstDataRowOffset + 1 To .Rows - 1
                            'only add if not null in the independant variable column
                            If Not String.IsNullOrEmpty(.TextMatrix(startr, 1)) Then
                                DepVar = CSingle(.TextMatrix(startr, 1))
                                For col = 2 To .Cols - 1
                                    If String.IsNullOrEmpty(.TextMatrix(startr, col)) Then
                                        IndVar = CSng(GetSpecialOutputFlags(3))
                                    Else
                                        IndVar = CSingle(.TextMatrix(startr, col))
                                    End If

                                    ' Column 2 opens the row, and columns 3 onwards attach to it
                                    ' as group col - 1. For example, column 4 becomes group 3.
                                    If col = 2 Then
                                        RowNum = RawDataObj.AddXYData(DepVar, IndVar, 1, -2)
                                    Else
                                        TempRowNum = RawDataObj.AddXYData(DepVar, IndVar, col - 1, RowNum)
                                    End If
                                Next
                            End If
                        Next
                    End With
                End If

            Case formusageEnum.formusageSolidProperties
                'now get the data from the grid into rawdata collection
                If PumpConfigDataStatus = ConfigStatus.statusEditing Then
                    'set flag to not show the graph
                    mvarDontShowGraph = True
                    '
                    '            'now perform the curve calculation just in case the user didn't hit until done
                    Call BTN_PerformCurveFit_Click(BTN_PerformCurveFit, New System.EventArgs())
                    mvarDontShowGraph = False
                    If PumpConfigDataStatus = ConfigStatus.statusEditing Then Exit Sub
                End If

                If RawDataObj IsNot Nothing Then
                    RawDataSetObj = RawDataObj
                    With RawDataSetObj
                        'clear original raw data, since we are now going to fill it with the
                        'grid values that were possibly modified
                        .ClearAllXYData()
                        ' There is one Y group per property column. Column 0 is the row header and
                        ' column 1 is temperature, so a 5-column grid gives 3 groups.
                        .ResetNumYGroups(GRD_Data.Cols - 2)
                    End With
                    Call TransferUnitsToRawDataObj()

                    Dim Temperature As Single

                    With GRD_Data
                        For startr = FirstDataRowOffset + 1 To .Rows - 1
                            'only add if the first (temp) column has a value in that row
                            'column 0 is the row header, skip it.
                            'column 1 is first independant variable (Temperature)
                            'and rest of columns (2+) are dependant variables
                            If Not String.IsNullOrEmpty(.TextMatrix(startr, 1)) Then
                                Temperature = CSingle(.TextMatrix(startr, 1))
                                For col = 2 To .Cols - 1
                                    If String.IsNullOrEmpty(.TextMatrix(startr, col)) Then
                                        IndVar = CSng(GetSpecialOutputFlags(3))
                                    Else
                                        IndVar = CSingle(.TextMatrix(startr, col))
                                    End If

                                    If col = 2 Then
                                        ' Unlike the other usages, the row argument here is 0 for
                                        ' the first property and -1 for the rest, and no returned
                                        ' row number is carried between columns.
                                        TempRowNum = RawDataObj.AddXYData(Temperature, IndVar, 1, 0)
                                    Else
                                        TempRowNum = RawDataObj.AddXYData(Temperature, IndVar, col - 1, -1)
                                    End If
                                Next
                            End If
                        Next
                    End With
                End If
        End Select

        If mvarConfigType = pumpconfigtype.configMultiple Then
            'build the configuration list tree
            Call BuildConfigTree()

            'clear out data for the current config
            Call ClearPumpConfig()

            ' 0 marks the next accept as a new configuration, so it appends a slot instead of
            ' overwriting this one.
            mvarCurrentConfig = 0 'new configuration being entered
            'disable tabs
            Call EnableTabs(False)

            'cant change to simple anymore
            If mvarNumPumpConfigs > 1 Then OPT_ConfigurationMethod_Simple.Enabled = False

            ' Returning to statusNONE makes the early exit at the top of this handler ignore
            ' further accepts until editing starts again.
            PumpConfigDataStatus = ConfigStatus.statusNONE
        ElseIf mvarConfigType = pumpconfigtype.configSimple Then
            'build the configuration list tree
            Call BuildConfigTree()

            ' Simple mode holds exactly one configuration at index 1, so each later accept
            ' overwrites it.
            mvarCurrentConfig = 1
            PumpConfigDataStatus = ConfigStatus.statusNONE
        Else
            PumpConfigDataStatus = ConfigStatus.statusNONE
        End If

    End Sub
End Class
