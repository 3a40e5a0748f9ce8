' Loads a heat exchanger's flow-versus-heat-rate or flow-versus-overall-U curve data into this
' curve-fit form, and writes the edited result back to the exchanger form. ShowHexHeatRateData
' picks the Y quantity from the exchanger type and sizes the column arrays for two columns (flow
' X, then Y). It builds one chart and fills the grid headers, units, raw points and fit constants,
' then hands off to the shared display routines. XferHexHeatRateDataFromForm reads the same column
' arrays, the same RawDataObj, ColCurveFitConstants, FlowType and mvarMaxGraphX. For that reason
' it assumes ShowHexHeatRateData has already run on this form instance. The remaining handlers
' drive the Create button's flash timer, show fixed help text, and mark the grid as edited.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Text
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class CurveFit_Form
    Inherits System.Windows.Forms.Form

#Region "Heat Rate Data"
    Friend Sub ShowHexHeatRateData(ByRef SourceForm As HeatExchanger_Form, ByVal HexType As HexEnum)
        ' In EXE_Mode any runtime error skips to the next statement, so a failing step leaves
        ' later steps to run on whatever state is already in place.
        If EXE_Mode Then On Error Resume Next
        Cursor.Current = Cursors.WaitCursor

        ' # of data threads
        Dim offdiag As Integer
        Dim constline As String
        Dim DataSetIndex As Integer
        Dim ErrString As String

        Dim i As Integer
        Dim j As Integer


        ' Show other form components...
        HelpContextID = HelpSource.HelpEnum.HeatExchangerHeatTransferOptions

        'Set controls based upon Formusagetype and current config
        LoadFormControls()

        'Gete rid of any huge y values
        ClearGraphs()


        'Init form flags
        LoadFlag = True
        ' Status is cleared before loading so that grid writes during setup do not count as user
        ' edits; it is cleared again after the grid is sized.
        PumpConfigDataStatus = ConfigStatus.statusNONE

        OPT_ConfigurationMethod_Simple.Checked = True

        ' The same list of exchanger types picks overall U over heat rate here and again in the
        ' column setup, caption, unit headers and fit selection below; all five lists must stay in
        ' step.
        Select Case HexType
            Case HexEnum.HexTubeBundle, HexEnum.HexShellOnePassTubeTwoPass, HexEnum.HexShellTwoPassTubeFourPass, HexEnum.HexSingleSmoothJacket, HexEnum.HexCoiledTubing, HexEnum.HexPlateAndFrame, HexEnum.HexShellTwoPassTubeFourPass
                mvarFormUsageType = formusageEnum.formusageHexOverallHeatTransferCoefficient
            Case Else
                mvarFormUsageType = formusageEnum.formusageHexHeatRate
        End Select


        mvarConfigType = pumpconfigtype.configOther
        mvarCurrentConfig = 0


        'Allocate for data points
        NumDataCols = 2 'The (0) element holds master header data
        ' With NumDataCols = 2, each ReDim gives indices 0 to 2: column 0 is the header column and
        ' 1 and 2 are the flow and Y columns.
        ReDim ColDataType(NumDataCols)
        ReDim ColEditType(NumDataCols)
        ReDim ColUnitFamily(NumDataCols)
        ReDim ColUnits(NumDataCols)
        ReDim ColCurveFitConstants(NumDataCols)
        ReDim ColDependantType(NumDataCols)
        ReDim ColYRawDataIndex(NumDataCols)
        ReDim ColPropertyObjIndex(NumDataCols)

        'Init constants
        For j = 1 To NumDataCols
            ColCurveFitConstants(j).NumConstants = 0
            ColCurveFitConstants(j).CurveFitType = curvefittypeEnums.curvefittypePolynomial
            ' Five constant slots, 0 to 4, matching the fixed 0-to-4 loops that clear and copy
            ' constants in both methods.
            ReDim ColCurveFitConstants(j).ConstVal(4)
        Next j


        'Make up the column type and construction
        i = 0 'Init all col 0 data
        ColDataType(i) = colDataTypeEnum.colDataTypeCount
        ColEditType(i) = colEditTypeEnum.colEditFixed
        ColDependantType(i) = colDependantTypeEnum.colNotCurveFit
        ' An index of -1 marks a column with no raw data; the load loop below fills only columns
        ' whose index is above 0.
        ColYRawDataIndex(i) = -1
        i = i + 1

        '==Col 1: X: Flow
        ColDataType(i) = colDataTypeEnum.colDataTypeVolMassFlow
        ColEditType(i) = colEditTypeEnum.colEditYes
        ColDependantType(i) = colDependantTypeEnum.colIndependantX
        ' Index 0 is not above 0, so the Y-fill loop skips this column; X values are written to
        ' column 1 directly instead.
        ColYRawDataIndex(i) = 0 'Always X values first
        i = i + 1

        '==Col 2: Overall Heat Transfer Coefficient
        Select Case HexType
            Case HexEnum.HexTubeBundle, HexEnum.HexShellOnePassTubeTwoPass, HexEnum.HexShellTwoPassTubeFourPass, HexEnum.HexSingleSmoothJacket, HexEnum.HexCoiledTubing, HexEnum.HexPlateAndFrame, HexEnum.HexShellTwoPassTubeFourPass
                ColDataType(i) = colDataTypeEnum.colDataTypeOverallHeatTransferCoefficient
                ' Family 17 here (and 25 for heat rate) is the same family number used below to
                ' check stored units and in the transfer back to the exchanger.
                ColUnitFamily(i) = 17
            Case Else
                ColDataType(i) = colDataTypeEnum.colDataTypeHeatRate
                ColUnitFamily(i) = 25
        End Select
        ColEditType(i) = colEditTypeEnum.colEditYes
        ColDependantType(i) = colDependantTypeEnum.colDependantY
        ColYRawDataIndex(i) = 1 '(Always y values after X)


        'Setup data charts
        NumDataCharts = 1
        ReDim DataChartDefinition(NumDataCharts - 1)
        With DataChartDefinition(0)

            'Setup charts indexes  
            .ChartOrder = 0

            'Setup chart core variables. First the # of Ys per chart. Then Y (Y2 if there...)
            .NumYCols = 1
            ' NumYCols = 1 gives arrays indexed 0 to 1; only element 1 is set and used.
            ReDim .YCol(.NumYCols), .YOnRight(.NumYCols), .YDataOnly(.NumYCols), .ShowYAxisText(.NumYCols)


            'Setup X first (only one)
            .XCol = 1 '(set the rest false on axis type)

            'Y2, the secondary Y axis. These are col data types, not Y# numbers!
            .YCol(1) = 2
            ' YCol(1) = 2 points the single Y trace at grid column 2 on the left axis, so the tab
            ' caption below takes column 2's type name.
            .YOnRight(1) = False
            .YDataOnly(1) = False
            .ShowYAxisText(1) = True


            'The data tab name and title
            .TabCaption = GetColDataTypeStringForCol(.YCol(1), False)
            .Title = ""
        End With

        'Form size. Size is fixed here.
        Me.Width = 650
        Me.Height = 525
        ' The width and height are set directly, while the minimum size still lets the user shrink
        ' the form down to 485 by 400.
        Me.MinimumSize = New System.Drawing.Size(New System.Drawing.Point(485, 400))

        'Normally a 4. Set to 2 for no pt # cols
        GRD_Data.FrozenRows = 2
        ' Two frozen rows give an offset of 2, so data point i goes in grid row i + 2. Rows 1 and
        ' 2 take the column title and unit text written below.
        FirstDataRowOffset = GRD_Data.FrozenRows
        SizeGrid(True, True)


        'Resize grid/graph
        ArrangeForm()

        ' Cleared again after SizeGrid and ArrangeForm, which may touch the grid, so the form
        ' opens with no pending edit status.
        PumpConfigDataStatus = ConfigStatus.statusNONE


        'Make sure form caption is correct
        Select Case HexType
            Case HexEnum.HexTubeBundle, HexEnum.HexShellOnePassTubeTwoPass, HexEnum.HexShellTwoPassTubeFourPass, HexEnum.HexSingleSmoothJacket, HexEnum.HexCoiledTubing, HexEnum.HexPlateAndFrame, HexEnum.HexShellTwoPassTubeFourPass
                Me.Text = SourceForm.FormJctObj.SpecificJunctionType.JctTypeName & " Overall Heat Transfer Coefficient Curve Fit"
            Case Else
                Me.Text = SourceForm.FormJctObj.SpecificJunctionType.JctTypeName & " Heat Rate Curve Fit"
        End Select

        'Hook up the raw data
        With SourceForm
            ' The exchanger form's raw data object is built only on the first call. Later calls
            ' reuse it, including the edits copied back by XferHexHeatRateDataFromForm.
            If .TempHeatRawDataObj Is Nothing Then
                .TempHeatRawDataObj = New RawDataSet
                ' The object is filled only when a data set name is stored and the manager returns
                ' an index above 0; otherwise it stays empty.
                If UnitsExist(.FormJctObj.JHeatExch.HeatRateRawDataFileName) Then
                    DataSetIndex = RawDataManager.GetDataSetIndex(.FormJctObj.JHeatExch.HeatRateRawDataFileName)
                    If DataSetIndex > 0 Then
                        ' The string returned by BuildDataSetData is what ParseDataSetData reads
                        ' next, despite the variable's name.
                        ErrString = RawDataManager(DataSetIndex).BuildDataSetData(True)
                        With .TempHeatRawDataObj
                            .ParseDataSetData(ErrString, 1, True)
                            .TempObjIndex = DataSetIndex
                            ' Registers this junction number and the current scenario as a
                            ' reference holder of the data set.
                            .AddRefObj(SourceForm.cFormJCTObj.Number, ScenarioMgr.CurrentNumber, 1)
                        End With
                    End If
                End If
            End If

            'Move to this core pointer
            RawDataObj = Nothing
            ' The form works on its own RawDataSet. Edits reach the exchanger form only when
            ' XferHexHeatRateDataFromForm copies this object back.
            RawDataObj = New RawDataSet
            'NOTE: When in hex forms we do not have multiple 2-y set so we always use 1!
            RawDataObj.ResetNumYGroups(1)
            RawDataObj.CopyMeFrom(.TempHeatRawDataObj)
        End With

        'Set up flowrate col header
        With SourceForm.cFormJCTObj.SpecificJunctionType
            i = 1
            FlowType = .HeatRateFlowType
            ' The flow column's unit family follows the exchanger's flow type, so the header title
            ' and units below both depend on FlowType.
            ColUnitFamily(i) = FlowParameterUnitType(FlowType)
            GRD_Data.Cell(CellPropertySettings.flexcpText, 1, i) = FlowParameterText(FlowType, 2) '2 for col header
            constline = .HeatRateFlowUnits
            ' Stored flow units are used if present. Otherwise the family's preferred units are
            ' used, and a negative family leaves the header blank with "None" stored.
            If UnitsExist(constline) Then
                GRD_Data.Cell(CellPropertySettings.flexcpText, 2, i) = GetCustomDisplayUnit(CInt(ColUnitFamily(i)), constline)
                ColUnits(i) = constline
            Else
                ' offdiag is reused here only to hold the flow unit family number.
                offdiag = CInt(FlowParameterUnitType(FlowType))
                If offdiag >= 0 Then
                    constline = ParameterData.PreferredUnits(offdiag)
                    GRD_Data.Cell(CellPropertySettings.flexcpText, 2, i) = GetCustomDisplayUnit(CInt(ColUnitFamily(i)), constline)
                    ColUnits(i) = constline
                Else
                    GRD_Data.Cell(CellPropertySettings.flexcpText, 2, i) = ""
                    ColUnits(i) = "None"
                End If
            End If

            'The hex heat rate
            '(note: For curve fit, we use curve fit
            i = 2
            Select Case HexType
                Case HexEnum.HexTubeBundle, HexEnum.HexShellOnePassTubeTwoPass, HexEnum.HexShellTwoPassTubeFourPass, HexEnum.HexSingleSmoothJacket, HexEnum.HexCoiledTubing, HexEnum.HexPlateAndFrame, HexEnum.HexShellTwoPassTubeFourPass
                    'Overall HTC
                    GRD_Data.Cell(CellPropertySettings.flexcpText, 1, i) = "Overall U"
                    constline = .HeatRateCurveUnits
                    If UnitsExist(constline) Then
                        ' Stored units are kept only if they belong to family 17. Units from
                        ' another family, for example heat rate units left from an earlier type,
                        ' fall back to the preferred U units.
                        If IsUnitsInFamily(17, constline) Then
                            GRD_Data.Cell(CellPropertySettings.flexcpText, 2, i) = GetCustomDisplayUnit(17, constline)
                            ColUnits(i) = constline
                        Else
                            constline = ParameterData.PreferredUnits(17)
                            GRD_Data.Cell(CellPropertySettings.flexcpText, 2, i) = GetCustomDisplayUnit(17, constline)
                            ColUnits(i) = constline
                        End If
                    Else
                        constline = ParameterData.PreferredUnits(17)
                        GRD_Data.Cell(CellPropertySettings.flexcpText, 2, i) = GetCustomDisplayUnit(17, constline)
                        ColUnits(i) = constline
                    End If
                Case Else

                    'Heat Rate
                    GRD_Data.Cell(CellPropertySettings.flexcpText, 1, i) = "Heat Rate"
                    constline = .HeatRateCurveUnits
                    If UnitsExist(constline) Then
                        ' Same rule for heat rate: stored units outside family 25 are replaced by
                        ' that family's preferred units.
                        If IsUnitsInFamily(25, constline) Then
                            GRD_Data.Cell(CellPropertySettings.flexcpText, 2, i) = GetCustomDisplayUnit(25, constline)
                            ColUnits(i) = constline
                        Else
                            constline = ParameterData.PreferredUnits(25)
                            GRD_Data.Cell(CellPropertySettings.flexcpText, 2, i) = GetCustomDisplayUnit(25, constline)
                            ColUnits(i) = constline
                        End If
                    Else
                        constline = ParameterData.PreferredUnits(25)
                        GRD_Data.Cell(CellPropertySettings.flexcpText, 2, i) = GetCustomDisplayUnit(25, constline)
                        ColUnits(i) = constline
                    End If
            End Select

        End With

        'Load the raw matricies. Note, there are no stupid defaults here! All data existxts or i dies, by, well, not here!
        With GRD_Data
            'Load data points
            For i = 1 To RawDataObj.NumDataPoints
                ' Column 1 takes X straight from the raw data, so a point at i = 1 lands in grid
                ' row 3.
                .TextMatrix(i + FirstDataRowOffset, 1) = CStr(RawDataObj.XValue(i))
                For j = 1 To .Cols - 1
                    If ColYRawDataIndex(j) > 0 Then
                        ' Y values at or below GetSpecialOutputFlags(0, True) are shown as empty
                        ' cells rather than numbers.
                        If RawDataObj.YValue(i, ColYRawDataIndex(j)) > GetSpecialOutputFlags(0, True) Then
                            .TextMatrix(i + FirstDataRowOffset, j) = CStr(RawDataObj.YValue(i, ColYRawDataIndex(j)))
                        Else
                            .TextMatrix(i + FirstDataRowOffset, j) = ""
                        End If
                    End If
                Next j
            Next i
        End With


        'Load constants vs flow (source = form)
        With SourceForm.cFormJCTObj.SpecificJunctionType
            i = 2
            'Note - in hexes, we always use X variable (which is the flow rate).
            ColCurveFitConstants(i).CurveFitType = .HeatRateCurveFitType

            'Init to no constants
            'NOTE: IN HEXES ARRAY OPTION BASE IS 1 (FOR D-R CALCS). WE KEEP OUR 1-D
            'ARRAY AT BASE 0, SO WE NEED TO USE D-R I, BUT UC
            '0, THIS IS WHY WE DO NOT USE OPTION BASE 1 with D-R!
            LST_CurveFitType.SelectedIndex = LST_CurveFitType.RENVEVIAListGetIndex(.HeatRateCurveFitType)

            ' All five slots are zeroed first so constants from an earlier fit do not linger above
            ' the new count.
            For j = 0 To 4
                ColCurveFitConstants(i).ConstVal(j) = 0.0#
            Next j

            ColCurveFitConstants(i).NumConstants = .NumHeatRateCurveFitConsts

            'assume all constants for now
            For j = 0 To .NumHeatRateCurveFitConsts - 1
                ' Copies only the stored count. For example, 3 constants fill ConstVal(0) to
                ' ConstVal(2) and leave 3 and 4 at zero.
                ColCurveFitConstants(i).ConstVal(j) = .HeatRateCurveFitConstant(j)
            Next j

            'Set up max graph x
            mvarMaxGraphX = .HeatRateMaxGraphX
        End With

        'Display the constants
        DisplayConstants()

        'Stuff in the max x value
        If mvarMaxGraphX > 0 Then
            ' A stored maximum of zero or less is shown as an empty box.
            TXT_MaxX_0.Text = CStr(mvarMaxGraphX)
        Else
            TXT_MaxX_0.Text = ""
        End If

        'Plot raw data
        UpdateGraph(-1)

        ' Runs after the raw data is plotted and before the fit item is chosen by exchanger type
        ' below.
        LoadCurveFitComponents()

        'This sets it up for hex's
        Select Case HexType
            Case HexEnum.HexTubeBundle, HexEnum.HexShellOnePassTubeTwoPass, HexEnum.HexShellTwoPassTubeFourPass, HexEnum.HexSingleSmoothJacket, HexEnum.HexCoiledTubing, HexEnum.HexPlateAndFrame, HexEnum.HexShellTwoPassTubeFourPass
                ' Picks which fit item is active, keyed to the same type split as the Y column (U
                ' versus heat rate).
                ItemSelectedToFitCurve(29) = True
            Case Else

                ItemSelectedToFitCurve(8) = True
        End Select


        'From here, everything shifts to the core display/update routines
        LoadFlag = False

        Cursor.Current = Cursors.WaitCursor

        ' Rebuilds the equation from the fit type and constants loaded above.
        UpdateEqn()

        'Headers
        SetConstantGridHeaders()

        'Load color codes
        ColorDataGridOptionalColumns()
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Reverse of ShowHexHeatRateData: stores the grid's raw data, units, fit type, constants and
    ''' graph maximum on the exchanger's junction type.
    ''' </summary>
    Friend Sub XferHexHeatRateDataFromForm(ByRef SourceForm As HeatExchanger_Form)

        'Pulls form data into inputform

        If EXE_Mode Then On Error Resume Next
        ' In EXE_Mode an error in any step skips it, so some fields may be updated and others left
        ' as they were.
        Cursor.Current = Cursors.WaitCursor


        Dim i As Integer
        Dim j As Integer

        'Handle units, raw data
        TransferUnitsToRawDataObj()

        'Xfer
        With SourceForm
            ' Assumes TempHeatRawDataObj exists, which ShowHexHeatRateData guarantees by creating
            ' it on first use.
            .TempHeatRawDataObj.CopyMeFrom(RawDataObj)
        End With


        With SourceForm.FormJctObj.SpecificJunctionType
            'i (x) variable
            'Note: flow rate is always set as point XControl(0). In hex, it is an independant
            i = 1
            ' Flow settings are written only when column 1 is the flow column. The unit text shown
            ' in header row 2 is turned back into an internal unit name.
            If ColDataType(i) = colDataTypeEnum.colDataTypeVolMassFlow Then
                .HeatRateFlowType = FlowType
                .HeatRateFlowUnits = GetRENVEVIAInternalUnit(FlowParameterUnitType(FlowType), CStr(GRD_Data.Cell(CellPropertySettings.flexcpText, 2, i)))
            End If

            'i+1 (y) variable
            i = 2
            ' The unit family used matches the column type: 25 for heat rate, 17 for overall U. i
            ' stays 2 for the constant copy below.
            If ColDataType(i) = colDataTypeEnum.colDataTypeHeatRate Then
                .HeatRateCurveUnits = GetRENVEVIAInternalUnit(25, CStr(GRD_Data.Cell(CellPropertySettings.flexcpText, 2, i)))
                .HeatRateCurveFitType = ColCurveFitConstants(i).CurveFitType
            ElseIf ColDataType(i) = colDataTypeEnum.colDataTypeOverallHeatTransferCoefficient Then
                .HeatRateCurveUnits = GetRENVEVIAInternalUnit(17, CStr(GRD_Data.Cell(CellPropertySettings.flexcpText, 2, i)))
                .HeatRateCurveFitType = ColCurveFitConstants(i).CurveFitType
            End If

            ' Polynomial fits clear all five stored constants and then copy NumConstants of them.
            ' Interpolation stores a count of zero and leaves the old constant values. Any other
            ' type changes neither.
            Select Case .HeatRateCurveFitType
                Case curvefittypeEnums.curvefittypePolynomial
                    'Numconsts
                    .NumHeatRateCurveFitConsts = ColCurveFitConstants(i).NumConstants
                    For j = 0 To 4
                        .HeatRateCurveFitConstant(j) = 0
                    Next j
                    For j = 0 To ColCurveFitConstants(i).NumConstants - 1
                        .HeatRateCurveFitConstant(j) = ColCurveFitConstants(i).ConstVal(j)
                    Next j
                Case curvefittypeEnums.curvefittypeXYInterpolation
                    .NumHeatRateCurveFitConsts = 0
            End Select


            ' Saves the graph maximum as held by the form, including zero when the box was blank.
            .HeatRateMaxGraphX = mvarMaxGraphX
        End With
        'Set cursor to normal
        Cursor.Current = Cursors.Default
    End Sub
#End Region

#Region "Common Form Methods"
    ''' <summary>
    ''' Starts or stops the Create button's flash timer, with a 250 ms tick.
    ''' </summary>
    Private Sub ButtonFlash(ByRef State As Boolean)

        'State is true or false
        'If true, starts flashinG timer, floipping color each 250 MS
        'If turned false, stops flashing, sets color back to normal and terminates timer
        If GeneralPref.NumFlashes = 0 Then Exit Sub
        ' The flash count restarts at zero on every call, whether starting or stopping.
        ButtonFlashCount = 0
        With TIM_ButtonFlash
            ' Starts only when asked and not already running. Calling with True while the timer
            ' runs falls to the Else branch and stops it.
            If State And Not .Enabled Then
                .Interval = 250
                .Enabled = True
            Else
                .Enabled = False
                ' Restores the normal button color, since the timer may have stopped on the
                ' flashed color.
                BTN_Create.BackColor = System.Drawing.SystemColors.Control
            End If
        End With


    End Sub

    Private Sub BTN_Create_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Create.Leave
        ' Leaving the button always ends any flashing.
        ButtonFlash(False)
    End Sub

    ''' <summary>
    ''' Shows fixed help text on the density model choices.
    ''' </summary>
    Private Sub BTN_DensityInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DensityInfo.Click
        Dim msg As New StringBuilder
        msg.AppendLine("Density is a REQUIRED fluid property, used for gas thermodynamic calculations in a fluid. Five density models are available. ")
        msg.AppendLine()
        msg.AppendLine("Method #1, the Ideal Gas method, does not require any information on density. It uses the molecular weight of the gas and the local pressure and temperature.")
        msg.AppendLine()
        msg.AppendLine("Method #2, the Redlich-Kwong method, uses the critical property data entered as constants above.")
        msg.AppendLine()
        msg.AppendLine("Method #3, the Three-Parameter method, uses the critical property data and the acentric factor entered as constants above.")
        msg.AppendLine()
        msg.AppendLine("Method #4 uses a constant compressibility factor, Z, entered above.")
        msg.AppendLine()
        msg.AppendLine("Method #5 uses a 1-D or 2-D table entered in the table area on Fluid Property Data tab. The pressure point for each of these colunms is entered (e.g. Rho @ P1) is this table. This allows the density dependence on temperature and pressure to be accounted for.")
        ShowMessage(msg.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
    End Sub

    Private Sub BTN_EditDensityPressures_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_EditDensityPressures.Click
        ' Records which pressure table the shared edit menu is for before showing it just below
        ' the clicked button.
        CurrentEditGrid = EditGridEnum.editgridPressDensity
        mEditGrid.Show(CType(eventSender, Control), 0, CType(eventSender, Button).Height)
    End Sub

    Private Sub BTN_EditEnthalpyPressures_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_EditEnthalpyPressures.Click
        ' Same menu as the density button, but tagged for the enthalpy pressure table.
        CurrentEditGrid = EditGridEnum.editgridPressEnthalpy
        mEditGrid.Show(CType(eventSender, Control), 0, CType(eventSender, Button).Height)
    End Sub

    ''' <summary>
    ''' Shows fixed help text on the enthalpy model choices.
    ''' </summary>
    Private Sub BTN_EnthalpyInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_EnthalpyInfo.Click
        Dim msg As New StringBuilder
        msg.AppendLine("Enthalpy is a REQUIRED fluid property, used for energy balance calculations in a fluid. Three enthalpy models are available. At minimum, you need to provide reference conditions (used for Method #1). For simple calculations with relatively small pressure variations, Method #1 is generally sufficient.")
        msg.AppendLine()
        msg.AppendLine("Method #1, the Reference Enthalpy method, requires entry of an enthalpy and its corresponding temperature in the Enthalpy Data area. This is a more limited form of Method #2.")
        msg.AppendLine()
        msg.AppendLine("Method #2, the Generalized Enthalpy method, employs critical property data. The Reference Conditions are required to determine a generalized enthalpy.")
        msg.AppendLine()
        msg.AppendLine("Method #3 uses a 1-D or 2-D table entered in the table on the Fluid Property Data tab. The pressure point for each of these colunms (e.g. H @ P1) is entered in this table. This allows the enthalpy dependence on temperature and pressure to be accounted for.")
        ShowMessage(msg.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
    End Sub

    ''' <summary>
    ''' Shows fixed help text on the fluid constants.
    ''' </summary>
    Private Sub BTN_FluidConstantsInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_FluidConstantsInfo.Click
        Dim msg As String
        msg = "The molecular weight is a REQUIRED fluid property, while all others above are optional. The compressibility factor, Z, is used as a direct correction of the equation of state. The critical pressure, temperature and acentric factor are used in more sophisticated equation of state models."
        ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Information, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
    End Sub

    Private Sub GRD_Data_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Data.AfterEdit
        ' Any finished cell edit marks the data as being edited, unlike the writes made during
        ' load, which are followed by a reset to NONE.
        PumpConfigDataStatus = ConfigStatus.statusEditing
    End Sub
#End Region

End Class
