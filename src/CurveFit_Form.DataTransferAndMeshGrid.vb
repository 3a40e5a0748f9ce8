' Moves curve-fit results and form entries into caller-owned objects (check-valve deceleration
' data, insulation, pipe material), builds the particle-size mesh grid with its derived
' D50/D85/D100 read-outs, and supplies helpers for graph limits and pump-configuration combo
' boxes. The transfer methods first call TransferUnitsToRawDataObj so RawDataObj carries the
' grid's current units, then read per-column fits from ColCurveFitConstants, which is indexed by
' GRD_Data column. DataExistsForColumn decides whether a column's fit or raw data is usable, and
' that decides whether units and constants are written. The mesh grid is rebuilt by
' SetupMeshSizeGrid, which always ends by recomputing the size read-outs from the grid.
#If EXE Then
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraVerticalGrid
#End If


Imports System.Runtime.InteropServices
Imports C1.Win.C1FlexGrid.Classic
Imports ARROW.Conversions
Imports ARROW.CommonNumbers
Imports ARROW.GlobalDeclarations
Imports ARROW.CommonStrings
Imports ARROW.CoreString
Imports ARROW.UnitConversion
Imports RENVEVIACommonControls.ControlsConst
Imports RENVEVIACommonControls.CommonControls
Imports RENVEVIA_Mod.RENVEVIA_Support

Partial Friend Class CurveFit_Form
    Inherits Form

    ''' <summary>
    ''' Checked list of the grid's dependent (Y) columns; each item's value is its grid column
    ''' number, so RENVEVIAListGetIndex maps a column number back to a list position.
    ''' </summary>
    Public WithEvents LST_CurveFitComponents As CodeBase.RENVEVIACheckedListBox
    ''' <summary>
    ''' Its selected value is copied straight into each property's CurveFitType by the transfer
    ''' methods, so one choice applies to every property saved in a pass.
    ''' </summary>
    Public WithEvents LST_CurveFitType As CodeBase.RENVEVIAListBox

    ''' <summary>
    ''' Copies the raw data set and the fit of grid column 2 to the caller through ByRef arguments.
    ''' Polynomial fits fill the constants array; XY interpolation reports zero constants and leaves
    ''' the array as it was.
    ''' </summary>
    Friend Sub XferheckValveDecelDataFromForm(ByRef SourceDecelData As RawDataSet, ByRef LocalCurveFitType As curvefittypeEnums, ByRef LocalNumCurveFitConsts As Integer, ByRef LocalCurveFitConstant() As Single, ByRef LocalMaxGraphX As Single)
        ' In EXE_Mode any runtime error skips to the next statement, so a bad value leaves that
        ' output unchanged rather than stopping the transfer.
        If EXE_Mode Then On Error Resume Next
        Cursor.Current = Cursors.WaitCursor

        ' Must run before the copy so the copied data set holds the units currently shown in the
        ' grid.
        TransferUnitsToRawDataObj()
        SourceDecelData.CopyMeFrom(RawDataObj)

        ' The deceleration data is always taken from grid column 2, the only fitted column read
        ' here.
        Dim LocalCurveNumber As Integer = 2
        LocalCurveFitType = ColCurveFitConstants(LocalCurveNumber).CurveFitType
        Select Case LocalCurveFitType
            Case curvefittypeEnums.curvefittypePolynomial
                LocalNumCurveFitConsts = ColCurveFitConstants(LocalCurveNumber).NumConstants
                ' The caller's array must hold at least five elements. Clearing all five first
                ' means a fit with fewer terms leaves zeros in the tail, e.g. 3 constants fill
                ' slots 0 to 2 and slots 3 and 4 stay 0.
                For I = 0 To 4
                    LocalCurveFitConstant(I) = 0.0F
                Next I
                For I = 0 To ColCurveFitConstants(LocalCurveNumber).NumConstants - 1
                    LocalCurveFitConstant(I) = ColCurveFitConstants(LocalCurveNumber).ConstVal(I)
                Next I
            Case curvefittypeEnums.curvefittypeXYInterpolation
                LocalNumCurveFitConsts = 0
        End Select

        ' The graph limit is returned as stored, without the fallbacks applied in
        ' GetMaxXAxisValue.
        LocalMaxGraphX = mvarMaxGraphX

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Prepares the form for special-valve data: sets the load flag and help topic, clears the
    ''' graphs and resets the pump configuration status to none.
    ''' </summary>
    Friend Sub ShowSpecialValveData(ByRef SourceForm As Form)
        If EXE_Mode Then On Error Resume Next
        Cursor.Current = Cursors.WaitCursor

        LoadFlag = True
        HelpContextID = HelpSource.HelpEnum.Resistance_Curves_As_General_Polynomials

        ClearGraphs()
        PumpConfigDataStatus = ConfigStatus.statusNONE
    End Sub

    ''' <summary>
    ''' Writes name, limits, units and per-property fits into the insulation object. Properties 0 to
    ''' 2 are handled, and only properties flagged as polynomial take their fit from the grid.
    ''' </summary>
    Friend Sub XferInsulationDataFromForm(ByRef CurrentInsulationObj As CodeBase.Insulation)
        If EXE_Mode Then On Error Resume Next
        Cursor.Current = Cursors.WaitCursor

        ' Runs first so the raw data set attached at the end carries the grid's current units.
        TransferUnitsToRawDataObj()

        Dim LocalProductNum As Integer
        Dim PhysicalPropertyIndex As Integer
        Dim I As Integer
        With CurrentInsulationObj
            .DBSourceNum = CMB_DataBase.RENVEVIAListSelectedValue()
            .Name = TXT_Name.Text.Trim
            ' The trimmed name is passed through Clean_String before it is stored.
            .Name = Clean_String(.Name, Nothing)
            ' CSng throws on blank or non-numeric text; under EXE_Mode the error is skipped and
            ' the previous limit stays.
            .MaxTemp = CSng(TXT_MaxTemp.Text)
            .MinTemp = CSng(TXT_MinTemp.Text)
            ' The temperature unit is read from grid row 2, column 1 (the independent-variable
            ' column) and resolved with unit family 7.
            .TemperatureUnits = GetRENVEVIAInternalUnit(7, CStr(GRD_Data.Cell(CellPropertySettings.flexcpText, 2, 1)))

            For PhysicalPropertyIndex = 0 To 2
                If .PhysicalPropertyIsPolynomial(PhysicalPropertyIndex) Then
                    ' Maps the property index to its grid column; that column number also indexes
                    ' ColCurveFitConstants and ColUnitFamily.
                    LocalProductNum = GetGridColForPropertyIndex(PhysicalPropertyIndex)
                    ' With no usable data the unit becomes "None", and the UnitsExist test below
                    ' then decides whether the fit is written, so an empty column leaves the
                    ' stored fit untouched.
                    If DataExistsForColumn(LocalProductNum) Then
                        .PropertyUnits(PhysicalPropertyIndex) = GetRENVEVIAInternalUnit(ColUnitFamily(LocalProductNum), CStr(GRD_Data.Cell(CellPropertySettings.flexcpText, 2, LocalProductNum)))
                    Else
                        .PropertyUnits(PhysicalPropertyIndex) = "None"
                    End If
                    If UnitsExist(.PropertyUnits(PhysicalPropertyIndex)) Then
                        .CurveFitType(PhysicalPropertyIndex) = LST_CurveFitType.RENVEVIAListSelectedValue
                        Select Case .CurveFitType(PhysicalPropertyIndex)
                            Case curvefittypeEnums.curvefittypePolynomial
                                .NumCurveFitConsts(PhysicalPropertyIndex) = ColCurveFitConstants(LocalProductNum).NumConstants
                                ' All five coefficient slots are zeroed first so a shorter fit
                                ' never keeps terms from an earlier one.
                                For I = 0 To 4
                                    CurrentInsulationObj(PhysicalPropertyIndex, I) = 0.0F
                                Next I
                                For I = 0 To ColCurveFitConstants(LocalProductNum).NumConstants - 1
                                    CurrentInsulationObj(PhysicalPropertyIndex, I) = ColCurveFitConstants(LocalProductNum).ConstVal(I)
                                Next I
                            Case curvefittypeEnums.curvefittypeXYInterpolation
                                .NumCurveFitConsts(PhysicalPropertyIndex) = 0
                        End Select
                    End If
                Else
                    ' A used property that is not polynomial is stored as a one-term polynomial;
                    ' only index 0 (density) is handled, taking its constant from the density text
                    ' box and units from its combo.
                    If .PhysicalPropertyIsUsed(PhysicalPropertyIndex) Then
                        Select Case PhysicalPropertyIndex
                            Case 0
                                .PropertyUnits(PhysicalPropertyIndex) = CMB_MaterialDensityUnits.Text
                                .CurveFitType(PhysicalPropertyIndex) = curvefittypeEnums.curvefittypePolynomial
                                .NumCurveFitConsts(PhysicalPropertyIndex) = 1
                                For I = 0 To 4
                                    CurrentInsulationObj(PhysicalPropertyIndex, I) = 0.0F
                                Next I
                                CurrentInsulationObj(PhysicalPropertyIndex, 0) = CSingle(TXT_MaterialDensity.Text, False, False)
                            Case Else
                        End Select
                    End If
                End If
            Next PhysicalPropertyIndex

            ' With raw data present the object gets a raw data set built from RawDataObj;
            ' otherwise any existing one is removed, so the object matches the form after each
            ' save.
            If RawDataObj IsNot Nothing Then
                .CreateRawDataSet(RawDataObj)
            Else
                .DestroyRawDataSet()
            End If
        End With

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same transfer as the insulation version for properties 0 to 4, but a property is read from
    ''' the grid only when it is both polynomial and used; name and database fields are not written
    ''' here.
    ''' </summary>
    Friend Sub XferPipeMaterialDataFromForm(ByRef SourceForm As DBManage_Material_Form, ByRef LocalMaterialObj As CodeBase.PipeMaterial)
        If EXE_Mode Then On Error Resume Next
        Cursor.Current = Cursors.WaitCursor

        TransferUnitsToRawDataObj()

        Dim LocalProductNum As Integer
        Dim PhysicalPropertyIndex As Integer
        Dim I As Integer
        With LocalMaterialObj
            .MaxTemp = CSng(TXT_MaxTemp.Text)
            .MinTemp = CSng(TXT_MinTemp.Text)
            .TemperatureUnits = GetRENVEVIAInternalUnit(7, CStr(GRD_Data.Cell(CellPropertySettings.flexcpText, 2, 1)))

            For PhysicalPropertyIndex = 0 To 4
                ' And is not short-circuiting in VB, so both flags are always read for each index.
                If .PhysicalPropertyIsPolynomial(PhysicalPropertyIndex) And .PhysicalPropertyIsUsed(PhysicalPropertyIndex) Then
                    LocalProductNum = GetGridColForPropertyIndex(PhysicalPropertyIndex)
                    If DataExistsForColumn(LocalProductNum) Then
                        .PropertyUnits(PhysicalPropertyIndex) = GetRENVEVIAInternalUnit(ColUnitFamily(LocalProductNum), CStr(GRD_Data.Cell(CellPropertySettings.flexcpText, 2, LocalProductNum)))
                    Else
                        .PropertyUnits(PhysicalPropertyIndex) = "None"
                    End If
                    If UnitsExist(.PropertyUnits(PhysicalPropertyIndex)) Then
                        .CurveFitType(PhysicalPropertyIndex) = LST_CurveFitType.RENVEVIAListSelectedValue
                        Select Case .CurveFitType(PhysicalPropertyIndex)
                            Case curvefittypeEnums.curvefittypePolynomial
                                .NumCurveFitConsts(PhysicalPropertyIndex) = ColCurveFitConstants(LocalProductNum).NumConstants
                                For I = 0 To 4
                                    LocalMaterialObj(PhysicalPropertyIndex, I) = 0.0F
                                Next I
                                For I = 0 To ColCurveFitConstants(LocalProductNum).NumConstants - 1
                                    LocalMaterialObj(PhysicalPropertyIndex, I) = ColCurveFitConstants(LocalProductNum).ConstVal(I)
                                Next I
                            Case curvefittypeEnums.curvefittypeXYInterpolation
                                .NumCurveFitConsts(PhysicalPropertyIndex) = 0
                        End Select
                    End If
                Else
                    If .PhysicalPropertyIsUsed(PhysicalPropertyIndex) Then
                        Select Case PhysicalPropertyIndex
                            Case 0
                                .PropertyUnits(PhysicalPropertyIndex) = CMB_MaterialDensityUnits.Text
                                .CurveFitType(PhysicalPropertyIndex) = curvefittypeEnums.curvefittypePolynomial
                                .NumCurveFitConsts(PhysicalPropertyIndex) = 1
                                For I = 0 To 4
                                    LocalMaterialObj(PhysicalPropertyIndex, I) = 0.0F
                                Next I
                                ' Density is saved as the single constant term, e.g. text "7850"
                                ' gives constants 7850, 0, 0, 0, 0 with NumCurveFitConsts 1.
                                LocalMaterialObj(PhysicalPropertyIndex, 0) = CSingle(TXT_MaterialDensity.Text, False, False)
                            Case Else
                        End Select
                    End If
                End If
            Next PhysicalPropertyIndex

            If RawDataObj IsNot Nothing Then
                .CreateRawDataSet(RawDataObj)
            Else
                .DestroyRawDataSet()
            End If

        End With

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds a temporary data set from the mesh grid with percent retained (column 2) as X and
    ''' particle size in microns (column 1) as Y, then interpolates sizes at chosen retained
    ''' percentages.
    ''' </summary>
    Private Sub UpdateD50D85FromGrid()
        Dim LocalDataIndex As Integer
        Dim LocalXData As Single
        Dim LocalYData As Single
        Dim RtnIndex As Integer

        ' An empty first size cell means no data has been entered. In the Tyler layout row 1
        ' always holds the preset 841, so this check passes there.
        If EmptyString(GRD_MeshData.TextMatrix(1, 1)) Then Exit Sub

        Dim LocalRawDataSet As New RawDataSet
        With GRD_MeshData
            For LocalDataIndex = 1 To .Rows - 1
                ' Rows with no retained value are skipped, so only completed rows take part in the
                ' interpolation.
                If Not (String.IsNullOrEmpty(.TextMatrix(LocalDataIndex, 2))) Then
                    LocalXData = CSingle(.TextMatrix(LocalDataIndex, 2), False, False)
                    LocalYData = CSingle(.TextMatrix(LocalDataIndex, 1), False, False)
                    RtnIndex = LocalRawDataSet.AddXYData(LocalXData, LocalYData, 1, 0, False)
                End If
            Next LocalDataIndex
        End With

        ' Sizes are reported only for the first two grid layouts (list indices 0 and 1); the
        ' band-fraction layout and an empty data set blank all three boxes.
        If LocalRawDataSet.NumDataPoints > 0 And (CMB_MeshDataType.SelectedIndex = CMB_MeshDataType.RENVEVIAListGetIndex(0) Or CMB_MeshDataType.SelectedIndex = CMB_MeshDataType.RENVEVIAListGetIndex(1)) Then
            ' D50 is the size interpolated where X is 50.
            LocalYData = LocalRawDataSet.GetInterpolatedValue(50, 1, True, False, 0)
            ' A zero or negative result is shown as blank rather than as a size.
            If LocalYData <= 0 Then
                TXT_D50.Text = ""
            Else
                ' Microns are turned into millimetres by dividing by 1000, then into feet and into
                ' the chosen units, e.g. 250 microns gives 0.25 mm, shown as 0.25 when the units
                ' are mm.
                LocalYData = LocalYData * Convert_To_Feet("mm") / 1000 * Convert_From_Feet(CMB_D50_Units.Text)
                TXT_D50.Text = FormattedNumber(LocalYData, LocalYData, LocalYData, 3)
            End If
            ' D85 is read at X = 15, the complement of 85 on the retained scale.
            LocalYData = LocalRawDataSet.GetInterpolatedValue(15, 1, True, False, 0)
            If LocalYData <= 0 Then
                TXT_D85.Text = ""
            Else
                LocalYData = LocalYData * Convert_To_Feet("mm") / 1000 * Convert_From_Feet(CMB_D50_Units.Text)
                TXT_D85.Text = FormattedNumber(LocalYData, LocalYData, LocalYData, 3)
            End If

            ' D100 is read at X = 0, where nothing is retained.
            LocalYData = LocalRawDataSet.GetInterpolatedValue(0, 1, True, False, 0)
            If LocalYData <= 0 Then
                TXT_D100.Text = ""
            Else
                ' All three read-outs use the units chosen in CMB_D50_Units.
                LocalYData = LocalYData * Convert_To_Feet("mm") / 1000 * Convert_From_Feet(CMB_D50_Units.Text)
                TXT_D100.Text = FormattedNumber(LocalYData, LocalYData, LocalYData, 3)
            End If
        Else
            TXT_D50.Text = ""
            TXT_D85.Text = ""
            TXT_D100.Text = ""

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the mesh grid for the selected layout: a preset sieve list, free-form size versus
    ''' percent retained, or mean size versus solid fraction in a band.
    ''' </summary>
    Private Sub SetupMeshSizeGrid()
        With GRD_MeshData
            .Clear()
            ' List index 1 is the preset layout: a header row, then one row per sieve with its
            ' size in microns and a blank retained column for the user.
            If CMB_MeshDataType.SelectedIndex = CMB_MeshDataType.RENVEVIAListGetIndex(1) Then
                .Rows = 1
                .Cols = 3
                .RowHeight(0) = 30

                ' Each row is passed as tab-separated text, the last cell left empty for input.
                .AddItem("+20" & vbTab & "841" & vbTab)
                .AddItem("+35" & vbTab & "500" & vbTab)
                .AddItem("+60" & vbTab & "250" & vbTab)
                .AddItem("+100" & vbTab & "149" & vbTab)
                .AddItem("+200" & vbTab & "74" & vbTab)
                .AddItem("+325" & vbTab & "44" & vbTab)
                .AddItem("+19 Micron" & vbTab & "19" & vbTab)

                ' Headers are written after AddItem has appended the data rows below row 0.
                .TextMatrix(0, 0) = "Tyler" & vbCrLf & "Mesh Size"
                .TextMatrix(0, 1) = "Size" & vbCrLf & "(Micron)"
                .TextMatrix(0, 2) = "% Retained" & vbCrLf & "On Mesh"

                GRD_MeshData.AutoSizeCol(0)
                .FixedAlignment(0) = AlignmentSettings.flexAlignCenterCenter
                .ColAlignment(0) = AlignmentSettings.flexAlignCenterCenter
                GRD_MeshData.AutoSizeCol(1)
                .FixedAlignment(1) = AlignmentSettings.flexAlignCenterCenter
                GRD_MeshData.AutoSizeCol(2)
                .FixedAlignment(2) = AlignmentSettings.flexAlignCenterCenter

            ElseIf CMB_MeshDataType.SelectedIndex = CMB_MeshDataType.RENVEVIAListGetIndex(0) Then
                ' List index 0 is free-form input; SetGridMaxRows sets the row count and column 0
                ' is numbered 1, 2, 3 and onward as a row label.
                .Cols = 3
                SetGridMaxRows(GRD_MeshData, 1)
                .RowHeight(0) = 30
                .TextMatrix(0, 0) = ""
                .TextMatrix(0, 1) = "Particle Size" & vbCrLf & "(Micron)"
                .TextMatrix(0, 2) = "% Retained" & vbCrLf & "On Mesh"
                For Cyc As Integer = 1 To .Rows - 1
                    .TextMatrix(Cyc, 0) = ToSTR(Cyc)
                Next Cyc

                GRD_MeshData.AutoSizeCol(0)
                .FixedAlignment(0) = AlignmentSettings.flexAlignCenterCenter
                .ColAlignment(0) = AlignmentSettings.flexAlignCenterCenter
                GRD_MeshData.AutoSizeCol(1)
                .FixedAlignment(1) = AlignmentSettings.flexAlignCenterCenter
                GRD_MeshData.AutoSizeCol(2)
                .FixedAlignment(2) = AlignmentSettings.flexAlignCenterCenter

            ElseIf CMB_MeshDataType.SelectedIndex = CMB_MeshDataType.RENVEVIAListGetIndex(2) Then
                ' List index 2 uses the same free-form grid but with band headings;
                ' UpdateD50D85FromGrid reports no sizes for this layout.
                .Cols = 3
                SetGridMaxRows(GRD_MeshData, 1)
                .RowHeight(0) = 30
                .TextMatrix(0, 0) = ""
                .TextMatrix(0, 1) = "Mean Particle Size" & vbCrLf & "(Micron)"
                .TextMatrix(0, 2) = "Solid Fraction in Band" & vbCrLf & "(Decimal)"
                For Cyc As Integer = 1 To .Rows - 1
                    .TextMatrix(Cyc, 0) = ToSTR(Cyc)
                Next Cyc

                GRD_MeshData.AutoSizeCol(0)
                .FixedAlignment(0) = AlignmentSettings.flexAlignCenterCenter
                .ColAlignment(0) = AlignmentSettings.flexAlignCenterCenter
                GRD_MeshData.AutoSizeCol(1)
                .FixedAlignment(1) = AlignmentSettings.flexAlignCenterCenter
                GRD_MeshData.AutoSizeCol(2)
                .FixedAlignment(2) = AlignmentSettings.flexAlignCenterCenter
            End If
        End With

        ' Recomputes the read-outs so they match the grid just built, blanking them when the new
        ' grid holds no data.
        UpdateD50D85FromGrid()

    End Sub

    ''' <summary>
    ''' Reports whether a grid column has data usable for the current curve type. Interpolation
    ''' needs at least two valid raw points; polynomial-style fits need a nonzero constant; any
    ''' other curve type returns False.
    ''' </summary>
    Private Function DataExistsForColumn(ByVal YColNum As Integer, Optional ByRef EnthCurveNumber As Integer = 0) As Boolean
        Dim Cyc As Integer

        Select Case getCurveType()

            Case curvefittypeEnums.curvefittypeXYInterpolation
                With GRD_Data
                    DataExistsForColumn = False
                    ' A raw-data index of zero or less means the column has no Y series in
                    ' RawDataObj.
                    If ColYRawDataIndex(YColNum) > 0 Then
                        If RawDataObj.NumValidYDataPoints(ColYRawDataIndex(YColNum)) > 1 Then
                            DataExistsForColumn = True
                        End If
                    End If
                End With

            ' All four polynomial-style types share the test on the column's fitted constants.
            Case curvefittypeEnums.curvefittypePolynomial, curvefittypeEnums.curvefittypeSpecialValve, curvefittypeEnums.curvefittypeVariableK, curvefittypeEnums.curvefittypePolynomialFluid
                With ColCurveFitConstants(YColNum)
                    If .NumConstants = 0 Then
                        DataExistsForColumn = False
                    Else
                        ' One nonzero term is enough, e.g. constants 0, 0, 1.5 give True; all-zero
                        ' constants count as no data.
                        For Cyc = 0 To .NumConstants - 1
                            If .ConstVal(Cyc) <> 0 Then
                                DataExistsForColumn = True
                                Exit Function
                            End If
                        Next Cyc
                        DataExistsForColumn = False
                    End If
                End With

        End Select

    End Function

    ''' <summary>
    ''' Fills the RPM combo with each distinct positive RPM from the pump configurations, indexed 1
    ''' to mvarNumPumpConfigs, in first-seen order, then selects the first entry.
    ''' </summary>
    Private Sub FillComboRPM()
        Dim LocalConfig As Integer
        Dim CycleConfig As Integer
        Dim NewEntry As Boolean
        With CMB_RPM
            .BindStart()
            For LocalConfig = 1 To mvarNumPumpConfigs
                If mvarPumpConfig(LocalConfig).RPM > 0 Then
                    NewEntry = True
                    ' Scans the earlier configurations backwards for a matching value, so RPMs
                    ' 1800, 3600, 1800 yield the list 1800, 3600.
                    For CycleConfig = LocalConfig - 1 To 1 Step -1
                        If mvarPumpConfig(CycleConfig).RPM = mvarPumpConfig(LocalConfig).RPM Then
                            NewEntry = False
                            Exit For
                        End If
                    Next CycleConfig
                    If NewEntry Then
                        .RENVEVIAListAdd(CStr(mvarPumpConfig(LocalConfig).RPM), -1)
                    End If
                End If
            Next LocalConfig
            .BindEnd()
            ' With no positive values the list stays empty and no selection is made.
            If CMB_RPM.Items.Count > 0 Then
                CMB_RPM.SelectedIndex = 0
            End If
        End With
    End Sub

    Private Sub FillPSDTypeCombo()
    End Sub

    ''' <summary>
    ''' Same distinct-value fill as the RPM combo, using impeller diameter; zero or negative
    ''' diameters are skipped.
    ''' </summary>
    Private Sub FillComboImpellerDia()
        Dim LocalConfig As Integer
        Dim CycleConfig As Integer
        Dim NewEntry As Boolean

        With CMB_ImpellerDia
            .BindStart()
            For LocalConfig = 1 To mvarNumPumpConfigs
                If mvarPumpConfig(LocalConfig).ImpellerDia > 0 Then
                    NewEntry = True
                    For CycleConfig = LocalConfig - 1 To 1 Step -1
                        If mvarPumpConfig(CycleConfig).ImpellerDia = mvarPumpConfig(LocalConfig).ImpellerDia Then
                            NewEntry = False
                            Exit For
                        End If
                    Next CycleConfig
                    If NewEntry Then
                        .RENVEVIAListAdd(CStr(mvarPumpConfig(LocalConfig).ImpellerDia), -1)
                    End If
                End If
            Next LocalConfig
            .BindEnd()
            If CMB_ImpellerDia.Items.Count > 0 Then
                CMB_ImpellerDia.SelectedIndex = 0
            End If
        End With
    End Sub

    ''' <summary>
    ''' Fills the corrected-speed combo from the configurations' RPM values with the same
    ''' distinct-value rule.
    ''' </summary>
    Private Sub FillComboCorrectedSpeed()
        Dim LocalConfig As Integer
        Dim CycleConfig As Integer
        Dim NewEntry As Boolean

        With CMB_CorrectedSpeed
            .BindStart()
            For LocalConfig = 1 To mvarNumPumpConfigs
                If mvarPumpConfig(LocalConfig).RPM > 0 Then
                    NewEntry = True
                    For CycleConfig = LocalConfig - 1 To 1 Step -1
                        If mvarPumpConfig(CycleConfig).RPM = mvarPumpConfig(LocalConfig).RPM Then
                            NewEntry = False
                            Exit For
                        End If
                    Next CycleConfig
                    If NewEntry Then
                        .RENVEVIAListAdd(CStr(mvarPumpConfig(LocalConfig).RPM), -1)
                    End If
                End If
            Next LocalConfig
            .BindEnd()
            If CMB_CorrectedSpeed.Items.Count > 0 Then
                CMB_CorrectedSpeed.SelectedIndex = 0
            End If
        End With
    End Sub

    ''' <summary>
    ''' Same distinct-value fill using the inlet guide vane angle; only angles greater than zero are
    ''' listed.
    ''' </summary>
    Private Sub FillComboIGVAngle()
        Dim LocalConfig As Integer
        Dim CycleConfig As Integer
        Dim NewEntry As Boolean

        With CMB_IGV_Angle
            .BindStart()
            For LocalConfig = 1 To mvarNumPumpConfigs
                If mvarPumpConfig(LocalConfig).IGV_Angle > 0 Then
                    NewEntry = True
                    For CycleConfig = LocalConfig - 1 To 1 Step -1
                        If mvarPumpConfig(CycleConfig).IGV_Angle = mvarPumpConfig(LocalConfig).IGV_Angle Then
                            NewEntry = False
                            Exit For
                        End If
                    Next CycleConfig
                    If NewEntry Then
                        .RENVEVIAListAdd(CStr(mvarPumpConfig(LocalConfig).IGV_Angle), -1)
                    End If
                End If
            Next LocalConfig
            .BindEnd()
            If CMB_IGV_Angle.Items.Count > 0 Then
                CMB_IGV_Angle.SelectedIndex = 0
            End If
        End With
    End Sub

    ''' <summary>
    ''' A click on the runout flow box marks the curve as done unless configuration data is being
    ''' edited.
    ''' </summary>
    Private Sub TXT_RunoutFlowRate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_RunoutFlowRate.Click
        If PumpConfigDataStatus <> ConfigStatus.statusEditing Then
            PumpConfigDataStatus = ConfigStatus.statusCurveDone
        End If
    End Sub

    ''' <summary>
    ''' Leaving the box refreshes the pump graphs' maximum X values, which GetMaxXAxisValue derives
    ''' partly from the runout flow.
    ''' </summary>
    Private Sub TXT_RunoutFlowRate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_RunoutFlowRate.Leave
        ResetPumpGraphsMaxXVals()
    End Sub

    ''' <summary>
    ''' Returns the largest independent value in the data rows of GRD_Data, or 0 when the grid is
    ''' disabled.
    ''' </summary>
    Private Function MaxRawDataIndependentVar() As Single
        Dim I As Integer, TestVal As Single
        If GRD_Data.Enabled Then
            ' Starts very low so the first row sets the maximum; with no data rows the result
            ' stays at -1.0E+30, which callers treat as no data because it is not positive.
            MaxRawDataIndependentVar = -1.0E+30F
            With GRD_Data
                For I = FirstDataRowOffset + 1 To .Rows - 1
                    TestVal = CSingle(.TextMatrix(I, 1), False, False)
                    MaxRawDataIndependentVar = CSng(Maximum(MaxRawDataIndependentVar, TestVal))
                Next I
            End With
        Else
            MaxRawDataIndependentVar = 0
        End If
    End Function

    ''' <summary>
    ''' Chooses the graph's X-axis limit from the stored limit, form inputs and raw data, falling
    ''' back in order until a positive value is found, then optionally rounds it.
    ''' </summary>
    Private Function GetMaxXAxisValue(ByRef LocalConstants() As Single, Optional ByRef NumConstants As Integer = 0, Optional ByRef RoundValue As Boolean = False) As Single
        Dim AddedToFlowData As Boolean
        Dim Ret As Single
        Dim ZeroFlow As Single
        AddedToFlowData = False

        Ret = mvarMaxGraphX

        Select Case mvarFormUsageType
            Case formusageEnum.formusagePump
                ' In pump mode the runout flow replaces the stored limit; e.g. runout 100 with raw
                ' data reaching 120 gives 120, and that value is then left unrounded.
                Ret = CSingle(TXT_RunoutFlowRate.Text, False, False)
                If Ret > 0 Then
                    ZeroFlow = MaxRawDataIndependentVar() 'It's a holdover name from Pump, but really represents the max data point of the raw data
                    If ZeroFlow > Ret Then
                        Ret = ZeroFlow
                        AddedToFlowData = True
                    End If
                End If
                ' Without a runout flow, a fit with at least two constants supplies the zero of
                ' the pump curve.
                If Ret <= 0 And NumConstants > 1 Then
                    Ret = FindPumpCurveZero(LocalConstants, NumConstants)
                End If
                If Ret <= 0 Then
                    ' Next fallback is 5% past the largest raw value, e.g. 80 gives 84; if that is
                    ' still not positive, 50 is used.
                    Ret = CSng(MaxRawDataIndependentVar() * 1.05)
                End If
                If Ret <= 0 Then
                    Ret = 50
                End If
            ' Non-pump curve modes keep the stored limit when positive, else fall back to the
            ' raw-data margin and then 50.
            Case formusageEnum.formusageNonPumpJct, formusageEnum.formusageSpecialValve, formusageEnum.formusageHexHeatRate, formusageEnum.formusageReliefValve, formusageEnum.formusageCheckValveDecelData, formusageEnum.formusageHexOverallHeatTransferCoefficient
                If Ret <= 0 Then
                    Ret = CSng(MaxRawDataIndependentVar() * 1.05)
                End If
                If Ret <= 0 Then
                    Ret = 50
                End If
            ' Property modes fall back to the maximum temperature entered on the form instead of
            ' 50.
            Case formusageEnum.formusageInsulationProperties, formusageEnum.formusageFluidProperties, formusageEnum.formusageSolidProperties, formusageEnum.formusagePipeProperties
                If Ret <= 0 Then
                    Ret = CSng(MaxRawDataIndependentVar() * 1.05)
                End If
                If Ret <= 0 Then
                    Ret = CSingle(TXT_MaxTemp.Text, False, False)
                End If
        End Select

        ' Rounding is skipped when the raw data extended the runout flow, so the last data point
        ' stays on the axis; larger values are passed different rounding arguments from 10000
        ' upward.
        If RoundValue And Not AddedToFlowData Then
            If Ret < 10000 Then
                Ret = CSng(RoundNumber(CSng(Ret), 1, 1))
            Else
                Ret = CSng(RoundNumber(CSng(Ret), 1, 2))
            End If
        End If

        Return Ret
    End Function

    ''' <summary>
    ''' Counts data rows below FirstDataRowOffset where both the X cell and the first Y cell are
    ''' non-empty.
    ''' </summary>
    Private Function NumDataRows() As Integer

        Dim RowNum As Integer
        ' RemoveNonNumericInGrid runs on the grid before the cells are tested.
        RemoveNonNumericInGrid(GRD_Data, 3, -1, 1)
        With GRD_Data
            NumDataRows = 0
            For RowNum = FirstDataRowOffset + 1 To .Rows - 1
                If (.TextMatrix(RowNum, 1) <> "") And (.TextMatrix(RowNum, 2) <> "") Then
                    NumDataRows = NumDataRows + 1
                Else
                End If
            Next RowNum
        End With
    End Function

    ''' <summary>
    ''' Lists every dependent (Y) column by its data-type label, using the column number as the item
    ''' value, then checks all of them.
    ''' </summary>
    Private Sub LoadCurveFitComponents()

        With LST_CurveFitComponents
            .BindStart()

            For ColNum As Integer = 1 To NumDataCols
                If (ColDependantType(ColNum) = colDependantTypeEnum.colDependantY) Then
                    .RENVEVIAListAdd(GetColDataTypeStringForCol(ColNum, False), ColNum)
                End If
            Next


            .BindEnd()

        End With

        ' Calls the Select All click handler directly so every component starts out checked.
        BTN_Select_All_Click(BTN_Select_All, New System.EventArgs())

    End Sub

    ''' <summary>
    ''' Returns True when at least one data row has both an X value and a value in the density
    ''' column for the given curve, found as the base density-table column plus the curve offset.
    ''' </summary>
    Private Function IsDensityTableDataValid(ByRef DensityCurve As Integer) As Boolean
        If EXE_Mode Then On Error Resume Next

        Dim ColNum As Integer
        ColNum = GetGridColForDataType(colDataTypeEnum.colDataTypeDensityTable) + DensityCurve

        Dim RowNum As Integer
        IsDensityTableDataValid = False
        With GRD_Data
            For RowNum = FirstDataRowOffset + 1 To .Rows - 1
                If Not (String.IsNullOrEmpty(.TextMatrix(RowNum, 1))) Then
                    If Not (String.IsNullOrEmpty(.TextMatrix(RowNum, ColNum))) Then
                        IsDensityTableDataValid = True
                        Exit For
                    End If
                End If
            Next RowNum
        End With
    End Function

    ''' <summary>
    ''' Same check as the density version, applied to the enthalpy-table column offset by the given
    ''' curve number.
    ''' </summary>
    Private Function IsEnthalpyTableDataValid(ByRef EnthCurve As Integer) As Boolean
        If EXE_Mode Then On Error Resume Next

        Dim ColNum As Integer
        ColNum = GetGridColForDataType(colDataTypeEnum.colDataTypeEnthalpyTable) + EnthCurve

        Dim RowNum As Integer
        IsEnthalpyTableDataValid = False
        With GRD_Data
            For RowNum = FirstDataRowOffset + 1 To .Rows - 1
                If Not (String.IsNullOrEmpty(.TextMatrix(RowNum, 1))) Then
                    If Not (String.IsNullOrEmpty(.TextMatrix(RowNum, ColNum))) Then
                        IsEnthalpyTableDataValid = True
                        Exit For
                    End If
                End If
            Next RowNum
        End With
    End Function

    ''' <summary>
    ''' Marks the list item whose value equals Parameter as checked; Parameter is a column number,
    ''' mapped to a list position by RENVEVIAListGetIndex.
    ''' </summary>
    Private Function ItemIsChecked(ByRef Parameter As Integer) As Boolean
        'This causes the program to assume that the data series should be shown on the curve fit.
        With LST_CurveFitComponents
            .SetItemChecked(LST_CurveFitComponents.RENVEVIAListGetIndex(Parameter), True)

        End With


    End Function

End Class
