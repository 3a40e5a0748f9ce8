' Sets up the shared curve-fit form to edit a relief valve's loss curve, with pressure as X and a
' Cv or Kv loss factor as Y. Column metadata arrays and a single chart definition are built first.
' The source form's temporary raw data set is created from the raw data manager when it is absent,
' then copied into the form's own RawDataObj and written into the grid below two header rows. The
' junction's existing fit type, constants and maximum graph X are then loaded. After that, the
' graph, combo boxes, equation and grid layout are refreshed, with LoadFlag held True until the
' fit selection is set.
Imports System.Math
Imports C1.Win.C1FlexGrid.Classic
Imports CodeBase.frmRENVEVIAToolbars

Partial Friend Class CurveFit_Form
    Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' SourceForm's check box and option buttons decide the column data types and units, and its
	''' cTempRawDataObj is created here if it is still Nothing.
	''' </summary>
	Friend Sub ShowReliefValveData(ByRef SourceForm As ReliefValve_Form)
		Dim UnitString As String
		Dim i As Integer
		Dim j As Integer

        ' The error trap is installed only in EXE_Mode, so any failing step is skipped and setup
        ' carries on with the next statement.
        If EXE_Mode Then On Error Resume Next
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        HelpContextID = HelpSource.HelpEnum.Relief_Valve_Specifications_Window
        LoadFormControls()
        ClearGraphs()
        ' LoadFlag stays True through the graph, combo and fit-selection loading and is cleared
        ' just before UpdateEqn.
        LoadFlag = True

        PumpConfigDataStatus = ConfigStatus.statusNONE
        OPT_ConfigurationMethod_Simple.Checked = True
        mvarFormUsageType = formusageEnum.formusageReliefValve
        mvarConfigType = pumpconfigtype.configOther

        mvarCurrentConfig = 0

        ' The arrays run from 0 to NumDataCols: column 0 is the count column, column 1 is pressure
        ' (X) and column 2 is the loss factor (Y).
        NumDataCols = 2
        ReDim ColDataType(NumDataCols)
        ReDim ColEditType(NumDataCols)
        ReDim ColUnitFamily(NumDataCols)
        ReDim ColUnits(NumDataCols)
        ReDim ColCurveFitConstants(NumDataCols)
        ReDim ColDependantType(NumDataCols)
        ReDim ColPropertyObjIndex(NumDataCols)
        ReDim ColYRawDataIndex(NumDataCols)
        ' Each data column starts with no constants and XY interpolation, and ConstVal is sized
        ' for indices 0 to 4.
        For i = 1 To NumDataCols
            ColCurveFitConstants(i).NumConstants = 0
            ColCurveFitConstants(i).CurveFitType = curvefittypeEnums.curvefittypeXYInterpolation
            ReDim ColCurveFitConstants(i).ConstVal(4)
        Next i

        For j = 0 To 0
            ColDataType(j) = colDataTypeEnum.colDataTypeCount
            ColEditType(j) = colEditTypeEnum.colEditFixed
            ColDependantType(j) = colDependantTypeEnum.colNotCurveFit
            ' ColYRawDataIndex maps a grid column to a raw data Y group; -1 and 0 (the X column)
            ' are both skipped by the Y fill loop below.
            ColYRawDataIndex(j) = -1
        Next j

        'head vs loss.
        For j = 1 To 1

            ColDataType(j) = colDataTypeEnum.colDataTypeHeadPressure

            If SourceForm.CHK_ConstantBackpressure.Checked Then
                UsePressureNotDeltaP = True
            Else
                UsePressureNotDeltaP = False
            End If
            ColEditType(j) = colEditTypeEnum.colEditYes

            ColDependantType(j) = colDependantTypeEnum.colIndependantX
            ColYRawDataIndex(j) = 0
        Next j

        For j = 2 To 2
            If SourceForm.OPT_Loss_CvVariable.Checked Then
                ColDataType(j) = colDataTypeEnum.colDataTypeCvVariable
                ColUnitFamily(j) = 31
            Else
                ColDataType(j) = colDataTypeEnum.colDataTypeKvVariable
                ColUnitFamily(j) = 40
            End If
            ColEditType(j) = colEditTypeEnum.colEditYes

            ColDependantType(j) = colDependantTypeEnum.colDependantY
            ColYRawDataIndex(j) = 1
        Next j


        'Setup the Chart Structure
        NumDataCharts = 1
        ' A single chart is used, at index 0.
        ReDim DataChartDefinition(NumDataCharts - 1)

        With DataChartDefinition(0)
            .ChartOrder = 0
            .NumYCols = 1
            ' These arrays are sized 0..NumYCols but are only filled from index 1.
            ReDim .YCol(.NumYCols)
            ReDim .YOnRight(.NumYCols)
            ReDim .YDataOnly(.NumYCols)
            ReDim .ShowYAxisText(.NumYCols)

            ' The chart plots grid column 1 as X against grid column 2 as Y.
            .XCol = 1
            .YCol(1) = 2
            .YOnRight(1) = False
            .YDataOnly(1) = False
            .ShowYAxisText(1) = True
            .TabCaption = "Junction Graph"
            .Title = ""
        End With

        Me.Width = 650
        Me.Height = 525
        Me.MinimumSize = New System.Drawing.Size(New System.Drawing.Point(485, 400))

        GRD_Data.FrozenRows = 2
        ' Row 1 holds the parameter name and row 2 holds the unit, so point i goes to grid row i +
        ' 2; for example, point 1 lands in row 3.
        FirstDataRowOffset = GRD_Data.FrozenRows

        'Size the grid
        SizeGrid(True, True)

        ArrangeForm()
        PumpConfigDataStatus = ConfigStatus.statusNONE

        'Output headers.
        Me.Text = SourceForm.cFormJCTObj.SpecificJunctionType.JctTypeName & " Loss Curve Fit"

        With SourceForm
            ' The temporary set is built only once per source form, so later calls reuse whatever
            ' it already holds.
            If .cTempRawDataObj Is Nothing Then

                .cTempRawDataObj = New RawDataSet

                If UnitsExist((.cFormJCTObj.RawDataFileName)) = True Then
                    'Get raw data source object based on file name.
                    Dim ObjectIndex As Integer = RawDataManager.GetDataSetIndex(.cFormJCTObj.RawDataFileName)
                    ' Only a positive index loads stored data; otherwise the new temporary set
                    ' stays empty.
                    If ObjectIndex > 0 Then
                        'Build strings.
                        Dim NewString As String = RawDataManager.RawDataSet(ObjectIndex).BuildDataSetData(True)
                        Dim Pos As Integer = 1
                        .cTempRawDataObj.ParseDataSetData(NewString, Pos, True)
                        .cTempRawDataObj.TempObjIndex = ObjectIndex
                        ' Registers this junction number and the current scenario as a reference
                        ' on the temporary set.
                        .cTempRawDataObj.AddRefObj(SourceForm.cFormJCTObj.Number, ScenarioMgr.CurrentNumber, 1)
                    End If
                End If
            End If
        End With

        RawDataObj = Nothing
        ' The form works on its own RawDataObj with one Y group, filled from the source form's
        ' temporary set.
        RawDataObj = New RawDataSet

        RawDataObj.ResetNumYGroups(1)
        RawDataObj.CopyMeFrom(SourceForm.cTempRawDataObj)

        'Insert Pressure Values.
        With SourceForm.cFormJCTObj.SpecificJunctionType
            ' With no data points, pressure type 1 and the unit "None" are used; "None" then
            ' passes through UnitsExist and falls back to the preferred unit if it is not
            ' recognised.
            If RawDataObj.NumDataPoints = 0 Then
                PressureType = 1
                UnitString = "None"
            Else
                PressureType = .PressureType
                UnitString = .PressureUnits
            End If

            j = 1

            ColUnitFamily(j) = PressureParameterUnitType(PressureType)
            GRD_Data.Cell(CellPropertySettings.flexcpText, 1, j) = PressureParameterText(PressureType, 1, 2, False)

            'Make sure the Current Units are available.
            If UnitsExist(UnitString) = True Then
                ' Row 2 shows the display unit, while ColUnits keeps the raw unit string used for
                ' that column.
                GRD_Data.Cell(CellPropertySettings.flexcpText, 2, j) = GetCustomDisplayUnit(PressureParameterUnitType(PressureType), UnitString)
                ColUnits(j) = UnitString
            Else
                'Use default unit.
                UnitString = ParameterData.PreferredUnits(PressureParameterUnitType(PressureType))
                GRD_Data.Cell(CellPropertySettings.flexcpText, 2, j) = GetCustomDisplayUnit(PressureParameterUnitType(PressureType), UnitString)
                ColUnits(j) = UnitString
            End If

            'Insert Loss Factor Values.
            j = 2
            ColUnitFamily(j) = If(SourceForm.OPT_Loss_CvVariable.Checked, 31, 40)
            GRD_Data.Cell(CellPropertySettings.flexcpText, 1, j) = "Loss Factor"
            ' The loss factor unit comes from raw data Y group 1.
            UnitString = RawDataObj.YUnits(1)

            'Make sure the Current Units are available.
            If UnitsExist(UnitString) = True Then
                GRD_Data.Cell(CellPropertySettings.flexcpText, 2, j) = GetCustomDisplayUnit(ColUnitFamily(j), UnitString)
                ColUnits(j) = UnitString
            Else
                'Use default unit.
                UnitString = ParameterData.PreferredUnits(ColUnitFamily(j))
                GRD_Data.Cell(CellPropertySettings.flexcpText, 2, j) = GetCustomDisplayUnit(ColUnitFamily(j), UnitString)
                ColUnits(j) = UnitString
            End If
        End With

        With GRD_Data
            'Now insert Data
            For i = 1 To RawDataObj.NumDataPoints
                'X Values
                .TextMatrix(i + FirstDataRowOffset, 1) = RawDataObj.XValue(i)
                'Y Values
                For j = 1 To .Cols - 1
                    If ColYRawDataIndex(j) > 0 Then
                        ' Values at or below GetSpecialOutputFlags(0, True) are left blank rather
                        ' than shown.
                        If RawDataObj.YValue(i, ColYRawDataIndex(j)) > GetSpecialOutputFlags(0, True) Then
                            .TextMatrix(i + FirstDataRowOffset, j) = RawDataObj.YValue(i, ColYRawDataIndex(j))
                        Else
                            .TextMatrix(i + FirstDataRowOffset, j) = CStr("")
                        End If
                    End If
                Next
            Next
        End With

        'insert any existing fit data.
        With SourceForm.cFormJCTObj.SpecificJunctionType
            j = 2

            ColCurveFitConstants(j).CurveFitType = .CurveFitType

            ' Only the interpolation fit type reloads the fit-type list before its index is
            ' selected.
            If .CurveFitType = curvefittypeEnums.curvefittypeXYInterpolation Then   'specified data
                LoadCurveFitTypes(LST_CurveFitType, 2, True)
            End If
            LST_CurveFitType.SelectedIndex = LST_CurveFitType.RENVEVIAListGetIndex(.CurveFitType)

            ' All five slots are zeroed first, so constants beyond NumCurveFitConsts read as 0;
            ' the copy assumes at most five constants.
            For i = 0 To 4
                ColCurveFitConstants(j).ConstVal(i) = 0
            Next i

            ColCurveFitConstants(j).NumConstants = .NumCurveFitConsts
            For i = 0 To .NumCurveFitConsts - 1
                ColCurveFitConstants(j).ConstVal(i) = .CurveFitConstant(i)
            Next i

            mvarMaxGraphX = .MaxGraphX
        End With

        DisplayConstants()

        'If Nothing in RawDataSet then Reset MaxX based on Object's MaxX if it is defined.
        If mvarMaxGraphX > 0.0! Then
            TXT_MaxX_0.Text = CStr(mvarMaxGraphX)
        Else
            TXT_MaxX_0.Text = ""
        End If

		'update the graph.
		UpdateGraph(-1)

		'Load Combo Boxes.
		LoadCurveFitComponents()

        'Set Checked Item.
        If GetGridColForDataType(colDataTypeEnum.colDataTypeCvVariable) > 0 Then
            ItemSelectedToFitCurve(7) = True
        Else
            ItemSelectedToFitCurve(26) = True
        End If
        LoadFlag = False

        ' The wait cursor is shown again for the remaining refresh steps and reset to Default at
        ' the end.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        UpdateEqn()

        For i = 0 To 4
            
        Next i

        SetConstantGridHeaders()

		ColorDataGridOptionalColumns()

        ' Grid sizing is done last, after the headers and optional-column colours are applied.
        SizeGridGeneric(GRD_Data, 20, 0, False, False)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
End Class
