' Holds the curve-fit form's rheology data transforms, its insulation-property setup and its input
' checks. The three NSL routines each run only when mvarFormUsageType matches their model. They
' read shear rate and shear stress from GRD_Data, transform them, write the results two columns to
' the right and return them in X1/Y1 for fitting. ShowInsulationPropertyData lays out a
' temperature/conductivity grid through the form-level Col* arrays, loads raw data and stored
' curve-fit constants, then refreshes the displays. Column lookups scan those same arrays, and the
' Check* functions must pass before entered data is accepted.
Option Strict Off
Option Explicit On

Imports CodeBase.DBPipe_Mod
Imports CodeBase.DBInsul_Mod
Imports CodeBase.DBPumps_Mod
Imports CodeBase.DBValve_Mod
Imports CodeBase.DBMotor_Mod
Imports CodeBase.DBCustom_Mod
Imports CodeBase.DBFldTbl_Mod
Imports CodeBase.DBGeom_Mod
Imports CodeBase.DBST_Mod
Imports CodeBase.DBHX_Mod
Imports CodeBase.ReportData_Mod
Imports CodeBase.GlobalDeclarations
Imports CodeBase.CommonRootFinders
Imports CodeBase.CurveFit_Mod
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class CurveFit_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Multiplies each shear rate by the Rabinowitsch-Mooney factor (1+3n)/(4n), with Slope as n,
    ''' then takes log10 of both axes so a power-law fit becomes linear. For example, with Slope 0.5
    ''' the factor is 2.5/2 = 1.25, so a shear rate of 100 becomes 125 and then about 2.097.
    ''' </summary>
    Private Sub FillNSLPowerLawColumns(ByRef Slope As Single, ByRef NumberOfDataPoints As Integer, ByRef X1() As Single, ByRef Y1() As Single)
        If Not mvarFormUsageType = formusageEnum.formusageNSLPowerLaw Then Exit Sub
        ' A zero Slope would divide by zero in the factor, and zero points leaves the caller's
        ' arrays untouched.
        If Slope = 0 Or NumberOfDataPoints = 0 Then Exit Sub

        ' ReDim without Preserve clears the arrays. They are filled from index 1, so slot 0 stays
        ' 0.
        ReDim X1(NumberOfDataPoints)
        ReDim Y1(NumberOfDataPoints)

        Dim j As Long
        Dim iRow As Long

        Dim iGU As Integer = GetGridColForDataType(colDataTypeEnum.colDataTypeShearRate)
        Dim iKU As Integer = GetGridColForDataType(colDataTypeEnum.colDataTypeShearStress)

        With GRD_Data
            For j = 1 To NumberOfDataPoints
                ' Data point j sits below the frozen header rows, so grid row = j +
                ' FirstDataRowOffset.
                iRow = j + FirstDataRowOffset
                X1(j) = CommonNumbers.CSingle(.TextMatrix(iRow, iGU))
                X1(j) = X1(j) * (1 + 3 * Slope) / (4 * Slope)
                X1(j) = log10(X1(j))
                ' The transformed value is written two columns right of its source column, leaving
                ' the raw entry intact.
                .TextMatrix(iRow, iGU + 2) = X1(j).ToString()

                Y1(j) = log10(CommonNumbers.CSingle(.TextMatrix(iRow, iKU)))
                .TextMatrix(iRow, iKU + 2) = Y1(j).ToString()

            Next j
        End With
    End Sub
    ''' <summary>
    ''' Applies the same (1+3n)/(4n) shear-rate correction as the power-law case, but keeps both
    ''' axes linear because the Bingham model is a straight line with a yield-stress intercept. With
    ''' Slope 0.5, 100 becomes 125.
    ''' </summary>
    Friend Sub FillNSLBinghamPlasticColumns(ByRef Slope As Single, ByRef NumberOfDataPoints As Integer, ByRef X1() As Single, ByRef Y1() As Single)
        If Not mvarFormUsageType = formusageEnum.formusageNSLBinghamPlastic Then Exit Sub
        If Slope = 0 Or NumberOfDataPoints = 0 Then Exit Sub

        ReDim X1(NumberOfDataPoints)
        ReDim Y1(NumberOfDataPoints)

        Dim j As Long
        Dim iRow As Long
        Dim iGU As Integer = GetGridColForDataType(colDataTypeEnum.colDataTypeShearRate)
        Dim iKU As Integer = GetGridColForDataType(colDataTypeEnum.colDataTypeShearStress)

        With GRD_Data
            For j = 1 To NumberOfDataPoints
                iRow = j + FirstDataRowOffset
                X1(j) = CommonNumbers.CSingle(.TextMatrix(iRow, iGU))
                X1(j) = X1(j) * (1 + 3 * Slope) / (4 * Slope)
                .TextMatrix(iRow, iGU + 2) = X1(j).ToString()

                Y1(j) = CommonNumbers.CSingle(.TextMatrix(iRow, iKU))
                .TextMatrix(iRow, iKU + 2) = Y1(j).ToString()
            Next j
        End With

    End Sub
    ''' <summary>
    ''' Finds the Herschel-Bulkley exponent n by bisection, then rewrites X1 as x^n so that stress =
    ''' τo + K·x^n becomes linear in the new X1. X1 and Y1 must already hold shear rate and stress
    ''' from index 1 up to NumberofDataPoints.
    ''' </summary>
    Friend Sub CalculateHerschelBulkleyN(ByRef NumberofDataPoints As Integer, ByRef X1() As Single, ByRef Y1() As Single)

        If Not mvarFormUsageType = formusageEnum.formusageNSLHerschelBulkley Then Exit Sub
        If NumberofDataPoints = 0 Then Exit Sub

        Dim iRow As Long
        Dim iGU As Integer = GetGridColForDataType(colDataTypeEnum.colDataTypeShearRate)
        Dim iKU As Integer = GetGridColForDataType(colDataTypeEnum.colDataTypeShearStress)

        Dim j As Long
        Dim dFrac As Double = 0.01
        Dim dNextFrac As Double = 20
        Dim lIterations As Int32 = 1000
        Dim dTolerance As Double = 0.000001

        ' Per the fallback message, the search range for n is 0.01 to 20. It stops after 1000
        ' iterations or within a tolerance of 1e-6.
        Dim clsRootFinder As New Bisection(dFrac, dNextFrac, lIterations, dTolerance)
        Dim dError As Double
        Dim e As RootFinderErrorEnum

        Dim dX As Double = 0.5

        Dim dMax As Double
        Dim dMin As Double
        Dim lMax As Integer
        Dim lMin As Integer
        Dim sError As String = ""
        ' dMax is the largest shear rate. The logarithms below use ln(x/dMax), so those terms stay
        ' at or below zero.
        CommonNumbers.FindMaxMinLimitInArrayS(X1, NumberofDataPoints, 1, MaxMinEnum.MaxFlag, dMax, lMax, 0, sError)
        CommonNumbers.FindMaxMinLimitInArrayS(Y1, NumberofDataPoints, 1, MaxMinEnum.MaxFlag, dMin, lMin, 0, sError)

        '   use of a root finder for evaluating n
        Do
            ' The root finder picks each trial n. The loop feeds back the residual until
            ' IterationComplete reports an end state through e.
            dX = clsRootFinder.GetNextEvaluation()
            Try
                ' The sums are reset for each trial n because every term depends on the exponent.
                Dim dLnTSum2N As Double = 0
                Dim dSumK As Double = 0
                Dim dSumTauo As Double = 0
                Dim dSumXiyi As Double = 0
                Dim dSumlnTN As Double = 0
                Dim dSumKlnTlnTo As Double = 0
                Dim dSumKlnT As Double = 0
                Dim dSumXiyilnTlnTo As Double = 0
                For j = 1 To NumberofDataPoints
                    dSumK += Y1(j)
                    dSumTauo += X1(j) ^ dX
                    dLnTSum2N += X1(j) ^ (2 * dX)
                    dSumKlnTlnTo += X1(j) ^ dX * Y1(j) * (Math.Log(X1(j)) - Math.Log(dMax))
                    dSumXiyi += X1(j) ^ dX * Y1(j)
                    dSumlnTN += X1(j) ^ dX * (Math.Log(X1(j)) - Math.Log(dMax))
                    dSumXiyilnTlnTo += X1(j) ^ (2 * dX) * (Math.Log(X1(j)) - Math.Log(dMax))
                Next
                ' The residual is the 3×3 determinant of rows (N, Σx^n, Σx^n·L), (Σx^n, Σx^2n,
                ' Σx^2n·L) and (Σy, Σx^n·y, Σx^n·y·L), with L = ln(x/dMax). Bisection looks for
                ' the n where its sign changes. Dividing by dMax^(3n) and dMin only rescales it,
                ' so the sign is kept while both are positive.
                dError = (NumberofDataPoints * (dLnTSum2N * dSumKlnTlnTo - dSumXiyi * dSumXiyilnTlnTo) - dSumTauo * (dSumTauo * dSumKlnTlnTo - dSumK * dSumXiyilnTlnTo) + dSumlnTN * (dSumTauo * dSumXiyi - dSumK * dLnTSum2N)) / (dMax ^ (3 * dX)) / dMin

                clsRootFinder.AddEvaluation(dX, dError)
            Catch ex As Exception
                ' Any exception during a trial is logged as an errored point rather than ending
                ' the search.
                clsRootFinder.AddErroredEvaluation(dX)
            End Try
        Loop Until clsRootFinder.IterationComplete(e)
        ' A nonzero e means no root was found. The user is warned and n = 0.5 is used so K and τo
        ' can still be computed.
        If e <> 0 Then
            Debug.Print("Root was not found!")
            ShowMessage("No valid roots for n were found, a value of n=0.5 was used to calculate K and τo. This may be due to an issue with the rheological data, or the value may be outside the search boundary of 0.01<n<20." & vbNewLine & vbNewLine & _
            "Consider using Homogeneous Scale-Up if Herschel-Bulkley, Power Law, and Bingham Plastic do not provide an appropriate fit for this dataset.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.Herschel_Bulkley)
            dX = 0.5
        End If
        ' nPowerLaw is a form-level field, so the chosen n stays available after this routine
        ' returns.
        nPowerLaw = CSng(dX)

        With GRD_Data
            For j = 1 To NumberofDataPoints
                iRow = j + FirstDataRowOffset
                ' X1 now holds shear rate to the power n. With n = 0.5, a rate of 100 becomes 10.
                X1(j) = X1(j) ^ (nPowerLaw)
                .TextMatrix(iRow, iGU + 2) = X1(j).ToString()

                ' Y1 is reread from the grid, so the stress values used for fitting are the
                ' untransformed entries.
                Y1(j) = CommonNumbers.CSingle(.TextMatrix(iRow, iKU))
                .TextMatrix(iRow, iKU + 2) = Y1(j).ToString()
            Next j
        End With

    End Sub

    ''' <summary>
    ''' Shades every optional column from grid row 3 down and places the legend label at the right
    ''' edge of the first optional column. Widths are summed from column 1, so if columns 1 and 2
    ''' are 100 and 80 wide and column 2 is optional, the label's left edge is GRD_Data.Left + 180.
    ''' Pump-as-turbine data is skipped entirely.
    ''' </summary>
    Private Sub ColorDataGridOptionalColumns()
        If PumpCompType = pumpcomptypeEnum.pumpcomptypePAT Then Exit Sub

        Dim i As Integer
        Dim lOptLeft As Single = 0
        Dim lColLeft As Single = 0

        Dim bAnyVisible As Boolean = False
        With GRD_Data
            For i = 1 To NumDataCols
                lColLeft = lColLeft + .ColWidth(i)
                If ColEditType(i) = colEditTypeEnum.colEditOptional Then
                    bAnyVisible = True
                    ' lOptLeft is still 0 only until the first optional column is met, so later
                    ' optional columns do not move the label.
                    If lOptLeft = 0 Then
                        lOptLeft = lColLeft
                    End If
                    .Cell(CellPropertySettings.flexcpBackColor, 3, i, .Rows - 1, i) = OptionalColor
                End If
            Next i
        End With
        ' The label is hidden when no column is optional.
        LBL_OptionalColor.Visible = bAnyVisible
        LBL_OptionalColor.BackColor = OptionalColor
        LBL_OptionalColor.Left = CInt(GRD_Data.Left + lOptLeft)
    End Sub

    ''' <summary>
    ''' Hides columns marked hidden. Other columns are left as they are, so nothing is ever unhidden
    ''' here.
    ''' </summary>
    Private Sub HideHiddenColumns()
        Dim i As Integer

        With GRD_Data
            For i = 1 To NumDataCols
                If ColEditType(i) = colEditTypeEnum.colEditHidden Then
                    .ColHidden(i) = True
                End If
            Next i
        End With
    End Sub
    ''' <summary>
    ''' Fills the name and temperature fields from the material object and locks the name for
    ''' editing. Density is shown only when it is positive, its units exist and the units combo
    ''' accepts them.
    ''' </summary>
    Private Sub LoadEditPipeData()
        Dim bResult As Boolean
        TXT_Name.Text = mvarMaterialObj.Name
        CommonControls.EnableTextBox(TXT_Name, False)
        TXT_MaxTemp.Text = CStr(mvarMaterialObj.MaxTemp)
        TXT_MinTemp.Text = CStr(mvarMaterialObj.MinTemp)
        If mvarMaterialObj(0, 0) > 0 And UnitsExist(mvarMaterialObj.PropertyUnits(0)) Then
            bResult = Change_ComboBox_ListIndex(CMB_MaterialDensityUnits, mvarMaterialObj.PropertyUnits(0))
            If bResult Then
                TXT_MaterialDensity.Text = CStr(mvarMaterialObj(0, 0))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets up the form for insulation conductivity against temperature. It configures the grid
    ''' columns and chart, copies physical properties and raw data from the source in edit mode,
    ''' loads stored curve-fit constants, then refreshes the constants, graph, equation and
    ''' colouring.
    ''' </summary>
    Friend Sub ShowInsulationPropertyData(ByRef SourceForm As Form, Optional ByRef SourceInsulationObj As Insulation = Nothing, Optional ByRef LocalEditMode As Boolean = False)
        Dim s As String
        Dim i As Int32
        Dim j As Int32
        Dim k As Int32
        Dim iRow As Int32


        ' In EXE_Mode a failing statement is skipped and setup continues.
        If EXE_Mode Then On Error Resume Next

        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Me.HelpContextID = HelpSource.HelpEnum.Adding_Custom_Pipe_Insulations_to_the_Insulation_Database


        LoadFormControls()
        Me.ClearGraphs()

        ' LoadFlag stays True until setup is finished, at the end of the routine.
        LoadFlag = True
        mvarInsulationObj = Nothing
        mvarInsulationObj = New Insulation
        PumpConfigDataStatus = ConfigStatus.statusNONE
        OPT_ConfigurationMethod_Simple.Checked = True


        mvarFormUsageType = formusageEnum.formusageInsulationProperties
        mvarConfigType = pumpconfigtype.configOther
        mvarCurrentConfig = 0

        LoadUserEngDBCombo(CMB_DataBase, 0, True)
        CMB_DataBase.RENVEVIAListSetSelectedItem(SourceInsulationObj.DBSourceNum)
        If LocalEditMode Then
            CMB_DataBase.Enabled = False
        End If


        ' There are two data columns, temperature (1) and conductivity (2), plus column 0 for the
        ' row count. The Col* arrays are sized 0..NumDataCols.
        NumDataCols = 2

        ReDim ColDataType(NumDataCols)
        ReDim ColEditType(NumDataCols)
        ReDim ColUnitFamily(NumDataCols)
        ReDim ColUnits(NumDataCols)
        ReDim ColCurveFitConstants(NumDataCols)
        ReDim ColDependantType(NumDataCols)
        ReDim ColYRawDataIndex(NumDataCols)
        ReDim ColPropertyObjIndex(NumDataCols)

        For i = 1 To NumDataCols
            ColCurveFitConstants(i).NumConstants = 0
            ColCurveFitConstants(i).CurveFitType = curvefittypeEnums.curvefittypePolynomial
            ' Each column can hold up to five curve-fit constants, indices 0..4.
            ReDim ColCurveFitConstants(i).ConstVal(4)
        Next i

        '  PREDEFINE THE COLUMNS ***************************
        i = 0
        ColDataType(i) = colDataTypeEnum.colDataTypeCount
        ColEditType(i) = colEditTypeEnum.colEditFixed
        ColDependantType(i) = colDependantTypeEnum.colNotCurveFit
        ColYRawDataIndex(i) = -1
        ColPropertyObjIndex(i) = -1
        i = i + 1
        'Col Constant for T
        ColDataType(i) = colDataTypeEnum.colDataTypeTemperature
        ColEditType(i) = colEditTypeEnum.colEditYes
        ColUnitFamily(i) = 7
        ColDependantType(i) = colDependantTypeEnum.colIndependantX
        ColYRawDataIndex(i) = 0
        ColPropertyObjIndex(i) = -1
        i = i + 1

        ColDataType(i) = colDataTypeEnum.colDataTypeThermalConductivity
        ColEditType(i) = colEditTypeEnum.colEditYes
        ColUnitFamily(i) = 15
        ColDependantType(i) = colDependantTypeEnum.colDependantY
        ' ColYRawDataIndex links a grid column to a Y group in the raw data set. Column 1 uses 0
        ' because it holds the X values.
        ColYRawDataIndex(i) = 1
        ColPropertyObjIndex(i) = PropertyTypeEnum.iInsulationPropertyConductivity

        NumDataCharts = 1
        ReDim DataChartDefinition(NumDataCharts - 1)

        With DataChartDefinition(0)
            .ChartOrder = 0
            .NumYCols = 1
            ReDim .YCol(.NumYCols)
            ReDim .YOnRight(.NumYCols)
            ReDim .YDataOnly(.NumYCols)
            ReDim .ShowYAxisText(.NumYCols)
            ' A single chart plots column 2 against column 1, and its tab caption is taken from
            ' column 2's data type.
            .XCol = 1
            .YCol(1) = 2
            .YOnRight(1) = False
            .YDataOnly(1) = False
            .ShowYAxisText(1) = True
            .TabCaption = GetColDataTypeStringForCol(.YCol(1))
            .Title = ""
        End With

        Me.Width = 650
        Me.Height = 550
        Me.MinimumSize = New Drawing.Size(New Drawing.Point(485, 450))
        ' Two frozen rows hold the column name (row 1) and units (row 2), so data point i lands in
        ' grid row i + 2.
        GRD_Data.FrozenRows = 2
        FirstDataRowOffset = GRD_Data.FrozenRows

        Call SizeGrid(True, True)
        ArrangeForm()
        PumpConfigDataStatus = ConfigStatus.statusNONE
        If Not LocalEditMode Then
            Me.Text = "Insulation Physical Properties"
        Else
            Me.Text = "Edit Insulation Physical Properties"
        End If

        Load_Density_Units(CMB_MaterialDensityUnits)

        OriginalCustomIndex = 0
        ' Existing properties and the original custom index are loaded only when editing a source
        ' whose temperature units exist. Otherwise OriginalCustomIndex stays 0, which the
        ' duplicate-name check relies on.
        If UnitsExist(SourceInsulationObj.TemperatureUnits) And LocalEditMode Then
            mvarInsulationObj.CopyMeFromPhysicalProperties(SourceInsulationObj)

            mvarInsulationObj.Name = SourceInsulationObj.Name
            Call LoadEditInsulationData()
            OriginalCustomIndex = GetCustomInsulationIndex(SourceInsulationObj.Name)
        End If
        RawDataObj = Nothing
        RawDataObj = New RawDataSet
        RawDataObj.ResetNumYGroups(1)

        With SourceInsulationObj

            If SourceInsulationObj.RawDataSet IsNot Nothing And .NumRawDataSets > 0 Then
                With .RawDataSet
                    For i = 1 To .NumDataPoints
                        ' X values always go to column 1, and the inner loop fills only columns
                        ' with a positive raw-data index.
                        GRD_Data.TextMatrix(i + FirstDataRowOffset, 1) = CStr(.XValue(i))
                        For j = 1 To GRD_Data.Cols - 1
                            If ColYRawDataIndex(j) > 0 And ColYRawDataIndex(j) <= .NumYGroups Then
                                ' Y values at or below the special-output flag value are shown as
                                ' blank cells, and so are columns whose Y group is missing from
                                ' the data set.
                                If .YValue(i, ColYRawDataIndex(j)) > GetSpecialOutputFlags(0) Then
                                    GRD_Data.TextMatrix(i + FirstDataRowOffset, j) = CStr(.YValue(i, ColYRawDataIndex(j)))
                                Else
                                    GRD_Data.TextMatrix(i + FirstDataRowOffset, j) = ""
                                End If
                            ElseIf ColYRawDataIndex(j) > 0 Then
                                GRD_Data.TextMatrix(i + FirstDataRowOffset, j) = ""
                            End If
                        Next j
                    Next i
                End With
                RawDataObj.CopyMeFrom(SourceInsulationObj.RawDataSet)
            End If


        End With

        With mvarInsulationObj
            k = 1
            GRD_Data.Cell(CellPropertySettings.flexcpText, 1, k) = CStr(GetColDataTypeStringForCol(k))
            s = .TemperatureUnits
            If UnitsExist(s) Then
                ' Uses the object's stored units when they exist and the preferred units for the
                ' column's family otherwise. ColUnits records whichever was chosen.
                GRD_Data.Cell(CellPropertySettings.flexcpText, 2, k) = CStr(GetCustomDisplayUnit(ColUnitFamily(k), s))
                ColUnits(k) = s
            Else
                s = ComponentData.ParameterData.PreferredUnits(ColUnitFamily(k))
                GRD_Data.Cell(CellPropertySettings.flexcpText, 2, k) = CStr(GetCustomDisplayUnit(ColUnitFamily(k), s))
                ColUnits(k) = s
            End If


            k = 2
            GRD_Data.Cell(CellPropertySettings.flexcpText, 1, k) = CStr(GetColDataTypeStringForCol(k))
            s = .PropertyUnits(ColPropertyObjIndex(k))
            If UnitsExist(s) Then
                GRD_Data.Cell(CellPropertySettings.flexcpText, 2, k) = CStr(GetCustomDisplayUnit(ColUnitFamily(k), s))
                ColUnits(k) = s
            Else
                s = ComponentData.ParameterData.PreferredUnits(ColUnitFamily(k))
                GRD_Data.Cell(CellPropertySettings.flexcpText, 2, k) = CStr(GetCustomDisplayUnit(ColUnitFamily(k), s))
                ColUnits(k) = s
            End If
        End With

        With mvarInsulationObj
            ' iRow is used here as the conductivity column index, 2.
            iRow = 2
            ColCurveFitConstants(iRow).CurveFitType = .CurveFitType(ColPropertyObjIndex(iRow))
            LST_CurveFitType.SelectedIndex = LST_CurveFitType.RENVEVIAListGetIndex(ColCurveFitConstants(iRow).CurveFitType)
            ' All five slots are zeroed first so any constants beyond NumCurveFitConsts read as 0.
            For i = 0 To 4
                ColCurveFitConstants(iRow).ConstVal(i) = 0
            Next i

            ColCurveFitConstants(iRow).NumConstants = .NumCurveFitConsts(ColPropertyObjIndex(iRow))
            For i = 0 To .NumCurveFitConsts(ColPropertyObjIndex(iRow)) - 1
                ColCurveFitConstants(iRow).ConstVal(i) = mvarInsulationObj(ColPropertyObjIndex(iRow), i)
            Next i


        End With


        ' The constants are displayed before the graph and the curve-fit controls are refreshed.
        Me.DisplayConstants()

        UpdateGraph()

        LoadCurveFitComponents()

        ItemSelectedToFitCurve(16) = True
        LoadFlag = False
        Windows.Forms.Cursor.Current = Cursors.Default

        UpdateEqn()
        SetConstantGridHeaders()

        ColorDataGridOptionalColumns()

    End Sub
    ''' <summary>
    ''' Same loading as LoadEditPipeData, but from the insulation object.
    ''' </summary>
    Private Sub LoadEditInsulationData()
        Dim bResult As Boolean
        TXT_Name.Text = mvarInsulationObj.Name
        CommonControls.EnableTextBox(TXT_Name, False)
        TXT_MaxTemp.Text = CStr(mvarInsulationObj.MaxTemp)
        TXT_MinTemp.Text = CStr(mvarInsulationObj.MinTemp)
        If mvarInsulationObj(0, 0) > 0 And UnitsExist(mvarInsulationObj.PropertyUnits(0)) Then
            bResult = Change_ComboBox_ListIndex(CMB_MaterialDensityUnits, mvarInsulationObj.PropertyUnits(0))
            If bResult Then
                TXT_MaterialDensity.Text = CStr(mvarInsulationObj(0, 0))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Checks, in order, the name, name uniqueness, both temperatures, their order, the
    ''' conductivity data and the density. The first failure focuses the relevant field, shows its
    ''' message and returns False.
    ''' </summary>
    Private Function CheckInsulationPropsComplete() As Boolean
        Dim sMessage As String
        Dim iRetCol As Integer
        If EXE_Mode Then On Error Resume Next

        CheckInsulationPropsComplete = False

        Dim DisplayName As String = RemoveFluidComma(TXT_Name.Text.Trim)

        If String.IsNullOrEmpty(DisplayName) Then
            With TXT_Name
                If .Enabled And .Visible Then .Focus()
            End With
            sMessage = "No insulation name has been assigned yet."
            GoTo OnErrorExit
        ElseIf GetCustomInsulationIndex(TXT_Name.Text) > 0 And GetCustomInsulationIndex(TXT_Name.Text) <> OriginalCustomIndex Then
            With TXT_Name
                If .Enabled And .Visible Then .Focus()
            End With
            sMessage = "There is already an insulation with that name. Please enter a new name."
            GoTo OnErrorExit
        ElseIf String.IsNullOrEmpty(TXT_MaxTemp.Text) Then
            With TXT_MaxTemp
                If .Enabled And .Visible Then .Focus()
            End With
            sMessage = "A maximum temperature has not been specified."
            GoTo OnErrorExit
        ElseIf String.IsNullOrEmpty(TXT_MinTemp.Text) Then
            With TXT_MinTemp
                If .Enabled And .Visible Then .Focus()
            End With
            sMessage = "A minimum temperature has not been specified."
            GoTo OnErrorExit
        ElseIf CommonNumbers.CSingle(TXT_MinTemp.Text) > CommonNumbers.CSingle(TXT_MaxTemp.Text) Then
            With TXT_MinTemp
                If .Enabled And .Visible Then .Focus()
            End With
            sMessage = "Minimum temperature is greater than the maximum."
            GoTo OnErrorExit
        ElseIf DataExistsForColumn(GetGridColForPropertyIndex(PropertyTypeEnum.iInsulationPropertyConductivity), iRetCol) = False Then
            sMessage = "All conductivity constants are zero."
            GoTo OnErrorExit
        ElseIf CommonNumbers.CSingle(TXT_MaterialDensity.Text) = 0 Then
            ' The density field is on the enthalpy tab, which is selected first so the focus can
            ' land there.
            TAB_Data.SelectedTab = TAB_EnthalpyData
            With TXT_MaterialDensity
                If .Enabled And .Visible Then .Focus()
            End With
            sMessage = "Density not entered."
            GoTo OnErrorExit
        End If

        CheckInsulationPropsComplete = True

        Exit Function
' This label is reached only through GoTo, and the function then returns the False set at the
' start.
OnErrorExit:
        ShowMessage(sMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)

    End Function

    ''' <summary>
    ''' Performs the temperature checks from CheckInsulationPropsComplete, with no name,
    ''' conductivity or density checks.
    ''' </summary>
    Private Function CheckMaterialPropsComplete() As Boolean
        Dim sMessage As String
        If EXE_Mode Then On Error Resume Next

        CheckMaterialPropsComplete = False

        If String.IsNullOrEmpty(TXT_MaxTemp.Text) Then
            With TXT_MaxTemp
                If .Enabled And .Visible Then .Focus()
            End With
            sMessage = "A maximum temperature has not been specified."
            GoTo OnErrorExit
        ElseIf String.IsNullOrEmpty(TXT_MinTemp.Text) Then
            With TXT_MinTemp
                If .Enabled And .Visible Then .Focus()
            End With
            sMessage = "A minimum temperature has not been specified."
            GoTo OnErrorExit
        ElseIf CommonNumbers.CSingle(TXT_MinTemp.Text) > CommonNumbers.CSingle(TXT_MaxTemp.Text) Then
            With TXT_MinTemp
                If .Enabled And .Visible Then .Focus()
            End With
            sMessage = "Minimum temperature is greater than the maximum."
            GoTo OnErrorExit
        End If

        CheckMaterialPropsComplete = True

        Exit Function
OnErrorExit:
        ShowMessage(sMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)

    End Function

    ''' <summary>
    ''' Maps the selected fit type to the one used for fitting. Polynomial becomes the fluid
    ''' polynomial on the fluid-properties form, and Constant is replaced by the list's first entry
    ''' when the list is non-empty.
    ''' </summary>
    Private Function getCurveType() As curvefittypeEnums
        Dim iCurveFitChoice As curvefittypeEnums

        iCurveFitChoice = CType(CType(LST_CurveFitType.SelectedItem, AFTListItem).Value, curvefittypeEnums)
        If (Me.mvarFormUsageType = formusageEnum.formusageFluidProperties) And _
           (iCurveFitChoice = curvefittypeEnums.curvefittypePolynomial) Then
            iCurveFitChoice = curvefittypeEnums.curvefittypePolynomialFluid
        ElseIf iCurveFitChoice = curvefittypeEnums.curvefittypeConstant And LST_CurveFitType.RENVEVIAList.Count > 0 Then
            iCurveFitChoice = CType(LST_CurveFitType.RENVEVIAList(0).Value, curvefittypeEnums)
        End If
        getCurveType = iCurveFitChoice

    End Function
    ''' <summary>
    ''' Returns the first column whose data type matches. It returns 0 when none match, which is the
    ''' same index as the count column.
    ''' </summary>
    Private Function GetGridColForDataType(ByVal DataType As colDataTypeEnum) As Integer
        Dim i As Integer
        GetGridColForDataType = 0
        For i = 0 To NumDataCols
            If ColDataType(i) = DataType Then
                GetGridColForDataType = i
                Exit For
            End If

        Next i

    End Function
    Private Function GetGridColForPropertyIndex(ByVal iPropIndex As Integer) As Integer
        '-------------------------------------------------------------------------------------------
        ' Input: property index
        ' Output: returns the grid column index where the property index is stored. 
        ' This is is the index of the column containing the property index in ColPropertyObjIndex
        ' -------------------------------------------------------------------------------------------
        Dim i As Integer

        ' As with GetGridColForDataType, 0 is returned when no column holds the index.
        GetGridColForPropertyIndex = 0

        For i = 0 To NumDataCols
            If ColPropertyObjIndex(i) = iPropIndex Then
                GetGridColForPropertyIndex = i
                Exit For
            End If
        Next i


    End Function


End Class
