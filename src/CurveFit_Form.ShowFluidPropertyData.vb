' Loads the curve-fit form with fluid property data for adding a new fluid or editing an existing
' one. ShowFluidPropertyData resets the form and builds a fresh working Fluid, which is filled
' from the source fluid in edit mode. It then loads the independent-variable combo and the units,
' copies raw data points into GRD_Data, seeds the curve-fit constants for each column, fills the
' fluid-constants grid and redraws. LoadFlag stays True during loading, so the
' independent-variable SelectedIndexChanged handler neither clears GRD_Data nor rebuilds the
' layout. When the user changes that selection later, the handler does that rebuild itself. The
' column map arrays and FirstDataRowOffset are shared state between these methods.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports DevExpress.XtraCharts
Imports EGIS.ShapeFileLib
Imports System.Drawing.Color
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraCharts.Wizard
Imports DevExpress.XtraNavBar
Imports AFT_FluidNetworkClassLibraryNETv4
Imports System.Math
Imports System.ServiceModel
Imports Arrow.LicenseValidator
Imports DevExpress.Utils.Extensions
Partial Friend Class CurveFit_Form
	Inherits System.Windows.Forms.Form

    Friend Sub ShowFluidPropertyData(Optional ByRef SourceForm As System.Windows.Forms.Form = Nothing, Optional ByRef SourceFluidObj As Fluid = Nothing, Optional ByRef LocalEditMode As Boolean = False)
        Dim r, c As Integer
        Dim PropertyIndex As Integer

        ' When EXE_Mode is set, any runtime error jumps to ErrHand, which only clears LoadFlag, so
        ' the rest of the loading steps are skipped; otherwise errors pass to the caller.
        If EXE_Mode Then On Error GoTo ErrHand

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Adding_Custom_Fluid_Properties_to_the_Fluid_Database
        HelpContextID = HelpSource.HelpEnum.Adding_Custom_Fluid_Properties_to_the_Fluid_Database

        LoadFormControls()
        ClearGraphs()
        ' Set after LoadFormControls and ClearGraphs, and before any combo selection below, so the
        ' SelectedIndexChanged handler sees it and keeps the grid contents instead of clearing
        ' them.
        LoadFlag = True 'flag to tell everybody else we are loading data into this form and not to pay attention to action events

        mvarFluidObj = Nothing
        ' A new Fluid means nothing from an earlier use of the form carries over; in add mode it
        ' keeps its defaults, in edit mode it is filled from SourceFluidObj below.
        mvarFluidObj = New Fluid 'edit mode

        'determine which pump configuration to initialize to
        PumpConfigDataStatus = ConfigStatus.statusNONE

        OPT_ConfigurationMethod_Simple.Checked = True

        mvarFormUsageType = formusageEnum.formusageFluidProperties
        mvarConfigType = pumpconfigtype.configOther
        mvarCurrentConfig = 0

        LoadUserEngDBCombo(CMB_DataBase, 0, True)

        ' Selects the database entry matching the source fluid's DBSourceNum, and in edit mode the
        ' choice is then locked.
        CMB_DataBase.RENVEVIAListSetSelectedItem(SourceFluidObj.DBSourceNum, True)

        If LocalEditMode Then
            CMB_DataBase.Enabled = False
        End If

        'set starting size
        Me.Width = 650
        Me.Height = 550

        'set min size
        Me.MinimumSize = New Drawing.Size(New Drawing.Point(485.0#, 450.0#))

        'set size of stuctures for data grid columns stuff
        GRD_Data.FrozenRows = 2
        ' Grid data rows start below the frozen rows: with 2 frozen rows, raw point 1 is written
        ' to grid row 3, point 2 to row 4.
        FirstDataRowOffset = GRD_Data.FrozenRows

        'set caption of form
        If Not LocalEditMode Then
            Me.Text = "Add New Fluid"

        Else
            Me.Text = "Edit Fluid Data"
        End If

        OriginalCustomIndex = 0

        If LocalEditMode Then

            mvarFluidObj.CopyMeFromFluidData(SourceFluidObj, False, False, False)
            mvarFluidObj.FluidName = SourceFluidObj.FluidName 'must get name as this was not copied
            ' Stays 0 when adding; in edit mode it holds the index GetCustomFluidIndex returns for
            ' the copied fluid name.
            OriginalCustomIndex = GetCustomFluidIndex(mvarFluidObj.FluidName)
        End If

        ' Had to load dropwdown box after setting variable type from
        ' file read (setting VarType fires the click event on OPTFluidProperty() which in turn calls this
        ' routine with a fresh combo box. Therefore if we load the
        ' fluid list before changing the opt button this duplicates the combo box.
        LoadFluidPropertyIndependentTypes()

        If LocalEditMode Then
            mvarFluidObj.IndependentVariableType = SourceFluidObj.IndependentVariableType
            ' With Option Strict Off, the enum value is tested as a Boolean, so a zero type skips
            ' this early selection and only the selection after the raw data sets it.
            If mvarFluidObj.IndependentVariableType Then
                CMB_FluidPropertyIndependentVariable.SelectedIndex = CMB_FluidPropertyIndependentVariable.RENVEVIAListGetIndex(mvarFluidObj.IndependentVariableType)
            End If
        End If

        ' ArrangeForm runs before LoadFluidPropertyUnits, which writes the label row 1 and units
        ' row 2 for every data column.
        ArrangeForm()
        LoadFluidPropertyUnits()

        ' Carry over data from fluid object to our local object
        ' Carry over custom data if graph tab 1 is shown and then transfer to the
        ' graph just as with the real fluid data
        RawDataObj = Nothing
        RawDataObj = New RawDataSet

        'this section fills column ptrs to raw data which will be ued in subsequent code
        If Not (SourceFluidObj.RawDataSet Is Nothing) And SourceFluidObj.NumRawDataSets > 0 Then
            Dim Pressure_EnthalpyRaw As RawDataSet = SourceFluidObj.RawDataSet
            Dim NumPressure_EnthalpyCurves As Integer = SourceFluidObj.NumPressure_EnthalpyCurves
            'set other column WITHOUT adding any columns

            For PropertyIndex = 0 To 9
                If PropertyIndex < NumPressure_EnthalpyCurves Then
                    ColYRawDataIndex(FirstEnthalpyCol + PropertyIndex) = mvarFluidObj.GetEnthalpyTableRawDataFirstCol() + PropertyIndex
                Else
                    ColYRawDataIndex(FirstEnthalpyCol + PropertyIndex) = 0
                End If
            Next PropertyIndex
            Dim NumPressure_DensityCurves As Integer = SourceFluidObj.NumPressure_DensityCurves
            For PropertyIndex = 0 To 9
                If PropertyIndex < NumPressure_DensityCurves Then
                    ' Density columns follow the last enthalpy column: with a first enthalpy raw
                    ' column of 2 and 3 curves, enthalpy uses 2, 3, 4 and density curve 0 maps to
                    ' 4+0+1 = 5, curve 1 to 6.
                    ColYRawDataIndex(FirstDensityCol + PropertyIndex) = ColYRawDataIndex(FirstEnthalpyCol + NumPressure_EnthalpyCurves - 1) + PropertyIndex + 1
                Else
                    ColYRawDataIndex(FirstDensityCol + PropertyIndex) = 0
                End If
            Next PropertyIndex

            ' Each raw point r goes to grid row r + FirstDataRowOffset, with its X value in column
            ' 1 and each mapped Y value in its column.
            For r = 1 To Pressure_EnthalpyRaw.NumDataPoints
                GRD_Data.set_TextMatrix(r + FirstDataRowOffset, 1, CStr(Pressure_EnthalpyRaw.XValue(r))) 'point #
                For c = 1 To GRD_Data.Cols - 1
                    ' Columns whose map entry is 0 are left as they are.
                    If ColYRawDataIndex(c) > 0 Then
                        ' Y values not above GetSpecialOutputFlags(0, True) are shown as blank
                        ' cells rather than as numbers.
                        If Pressure_EnthalpyRaw.YValue(r, ColYRawDataIndex(c)) > GetSpecialOutputFlags(0, True) Then
                            GRD_Data.set_TextMatrix(r + FirstDataRowOffset, c, CStr(Pressure_EnthalpyRaw.YValue(r, ColYRawDataIndex(c))))
                        Else
                            GRD_Data.set_TextMatrix(r + FirstDataRowOffset, c, "")
                        End If
                    End If
                Next c
            Next r
            Pressure_EnthalpyRaw = Nothing

            ' Keeps a separate raw data set for the form, filled from the source through
            ' CopyMeFrom.
            RawDataObj.CopyMeFrom(SourceFluidObj.RawDataSet)
        End If

        If LocalEditMode Then
            ' Edit mode selects the fluid's own independent variable and then LoadEditFluidData
            ' fills the edit data; add mode selects the entry for 0 and lays out the two empty
            ' 10-point pressure grids.
            CMB_FluidPropertyIndependentVariable.SelectedIndex = CMB_FluidPropertyIndependentVariable.RENVEVIAListGetIndex(mvarFluidObj.IndependentVariableType)
            LoadEditFluidData()

        Else
            CMB_FluidPropertyIndependentVariable.SelectedIndex = CMB_FluidPropertyIndependentVariable.RENVEVIAListGetIndex(0)

            SetupPressDensityGrid()
            SetupPressEnthGrid()
        End If

        'set the curve fit type to the one stored in the input file for a assigned variable
        'or specified in the comopnent data base
        'Get the curve fit type in the input file
        Dim CurveType As Integer
        CurveType = mvarFluidObj.ViscosityCurveFitType 'temporary, use visocsity fit until we develop a special for each constant data set

        With mvarFluidObj
            Dim CurveFitTypeIndex As Integer
            Dim ColIndex As Integer
            ' Every data column from 2 to NumDataCols gets the same fit type, and only column 2
            ' sets the type shown in LST_CurveFitType.
            For ColIndex = 2 To NumDataCols
                ColCurveFitConstants(ColIndex).CurveFitType = CurveType
                If ColIndex = 2 Then
                    ' The polynomial fluid type is shown as the list entry for 1; other types
                    ' select their own value.
                    Select Case ColCurveFitConstants(ColIndex).CurveFitType
                        Case curvefittypeEnums.curvefittypePolynomialFluid
                            LST_CurveFitType.SelectedIndex = LST_CurveFitType.RENVEVIAListGetIndex(1)
                        Case Else
                            LST_CurveFitType.SelectedIndex = LST_CurveFitType.RENVEVIAListGetIndex(ColCurveFitConstants(ColIndex).CurveFitType)
                    End Select
                End If

                ' Clears all five constant slots first so slots beyond the fluid's constant count
                ' read 0 rather than values from an earlier fit.
                For CurveFitTypeIndex = 0 To 4
                    ColCurveFitConstants(ColIndex).ConstVal(CurveFitTypeIndex) = 0
                Next CurveFitTypeIndex
                ColCurveFitConstants(ColIndex).NumConstants = .NumCurveFitConsts(ColPropertyObjIndex(ColIndex), -1)

                Select Case ColPropertyObjIndex(ColIndex)
                    Case fluidPropertyTypeEnum.Pressure_EnthalpyProperty
                        For CurveFitTypeIndex = 0 To .NumCurveFitConsts(ColPropertyObjIndex(ColIndex), -1) - 1
                            ' Enthalpy columns read the constants of their own curve, e.g. column
                            ' FirstEnthalpyCol + 2 reads curve 2.
                            ColCurveFitConstants(ColIndex).ConstVal(CurveFitTypeIndex) = .CurveFitConstant(ColPropertyObjIndex(ColIndex), CurveFitTypeIndex, ColIndex - FirstEnthalpyCol)
                        Next CurveFitTypeIndex
                    Case fluidPropertyTypeEnum.Pressure_DensityProperty
                        For CurveFitTypeIndex = 0 To .NumCurveFitConsts(ColPropertyObjIndex(ColIndex), -1) - 1
                            ColCurveFitConstants(ColIndex).ConstVal(CurveFitTypeIndex) = .CurveFitConstant(ColPropertyObjIndex(ColIndex), CurveFitTypeIndex, ColIndex - FirstDensityCol)
                        Next CurveFitTypeIndex
                    Case Else
                        For CurveFitTypeIndex = 0 To .NumCurveFitConsts(ColPropertyObjIndex(ColIndex), -1) - 1
                            ' Properties other than enthalpy and density always read curve 1.
                            ColCurveFitConstants(ColIndex).ConstVal(CurveFitTypeIndex) = .CurveFitConstant(ColPropertyObjIndex(ColIndex), CurveFitTypeIndex, 1)
                        Next CurveFitTypeIndex
                End Select

            Next ColIndex
        End With

        DisplayConstants()

        ' One header row plus five constant rows, with value and units columns.
        With GRD_FluidConstants
            .Cols = 3
            .[Rows] = 6
            .set_TextMatrix(0, 0, "Constant")
            .set_TextMatrix(0, 1, "Value")
            .set_TextMatrix(0, 2, "Units")

            .set_TextMatrix(1, 0, "Molecular Weight")
            .set_TextMatrix(2, 0, "Compressibility Factor")
            .set_TextMatrix(3, 0, "Critical Pressure")
            .set_TextMatrix(4, 0, "Critical Temperature")
            .set_TextMatrix(5, 0, "Acentric Factor")

            ' Molecular weight and Z are shown only when positive, so zero leaves the value cell
            ' blank.
            If SourceFluidObj.MolecularWeight > 0 Then .set_TextMatrix(1, 1, CStr(SourceFluidObj.MolecularWeight))
            .set_TextMatrix(1, 2, "amu")
            CommonControls.SetGridCellColor(GRD_FluidConstants, Drawing.SystemColors.ButtonFace, 1, 2) 'units column
            If SourceFluidObj.Z > 0 Then .set_TextMatrix(2, 1, CStr(SourceFluidObj.Z))
            CommonControls.SetGridCellColor(GRD_FluidConstants, OptionalColor, 2, 1)
            CommonControls.SetGridCellColor(GRD_FluidConstants, Drawing.SystemColors.ButtonFace, 2, 2) 'units column

            ' With stored units, the critical pressure and its units are shown; without them only
            ' the preferred units of family 12 are shown and the value cell stays blank. Critical
            ' temperature works the same way with family 7.
            If UnitsExist(SourceFluidObj.PcUnits) Then
                .set_TextMatrix(3, 1, CStr(SourceFluidObj.PC))
                .set_TextMatrix(3, 2, GetCustomDisplayUnit(12, SourceFluidObj.PcUnits))
            Else
                .set_TextMatrix(3, 2, GetCustomDisplayUnit(12, ParameterData.PreferredUnits(12)))
            End If
            CommonControls.SetGridCellColor(GRD_FluidConstants, OptionalColor, 3, 1) 'value
            ' Only the units cells of rows 3 and 4 get cell data 1; the units cells of rows 1, 2
            ' and 5 are painted ButtonFace instead.
            .Cell(CellPropertySettings.flexcpData, 3, 2) = 1 'units

            If UnitsExist(SourceFluidObj.TcUnits) Then
                .set_TextMatrix(4, 1, CStr(SourceFluidObj.TC))
                .set_TextMatrix(4, 2, GetCustomDisplayUnit(7, SourceFluidObj.TcUnits))
            Else
                .set_TextMatrix(4, 2, GetCustomDisplayUnit(7, ParameterData.PreferredUnits(7)))
            End If

            CommonControls.SetGridCellColor(GRD_FluidConstants, OptionalColor, 4, 1) 'value
            .Cell(CellPropertySettings.flexcpData, 4, 2) = 1 'units

            ' Unlike molecular weight and Z, any nonzero acentric factor is shown, including a
            ' negative one.
            If SourceFluidObj.AcentricFactor <> 0 Then
                .set_TextMatrix(5, 1, CStr(SourceFluidObj.AcentricFactor))
            End If
            CommonControls.SetGridCellColor(GRD_FluidConstants, OptionalColor, 5, 1)
            CommonControls.SetGridCellColor(GRD_FluidConstants, Drawing.SystemColors.ButtonFace, 5, 2) 'units column

            'set alignment
            .set_FixedAlignment(0, AlignmentSettings.flexAlignCenterCenter)
            .set_FixedAlignment(1, AlignmentSettings.flexAlignCenterCenter)
            .set_FixedAlignment(2, AlignmentSettings.flexAlignCenterCenter)
            .set_ColAlignment(0, AlignmentSettings.flexAlignLeftCenter)
            .set_ColAlignment(1, AlignmentSettings.flexAlignRightCenter)
            .set_ColAlignment(2, AlignmentSettings.flexAlignLeftCenter)

            ' Enforces minimum widths of 1000 and 1500 before SizeGridGeneric and AutoSizeCol
            ' adjust the columns.
            If .get_ColWidth(1) < 1000 Then .set_ColWidth(1, 1000)
            If .get_ColWidth(2) < 1500 Then .set_ColWidth(2, 1500)

            SizeGridGeneric(GRD_FluidConstants, 10, 0, False, False)

            .AutoSizeCol(1, 20)

        End With

        UpdateGraph(-1)

        LoadCurveFitComponents()
        'All the fluid property types set to true at least one curve fit
        'This mimics State Prop
        ItemSelectedToFitCurve(16) = True
        ItemSelectedToFitCurve(18) = True
        ItemSelectedToFitCurve(15) = True

        ' Cleared before UpdateEqn runs, so later control events are handled normally again.
        LoadFlag = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        UpdateEqn()
' Reached both after an error and by falling through after normal completion, so LoadFlag ends
' False either way; the cursor is restored only on the normal path.
ErrHand:
        LoadFlag = False
    End Sub

    ''' <summary>
    ''' Lays out GRD_PressDensity as a header row plus points P1 to P10, with an empty Pressure
    ''' column. Clear removes any earlier entries.
    ''' </summary>
    Private Sub SetupPressDensityGrid()
        If EXE_Mode Then On Error GoTo ErrHand

        With GRD_PressDensity

            .Cols = 2
            .[Rows] = 11
            .Clear()

            'set column headings
            .set_TextMatrix(0, 0, "Point")
            .set_TextMatrix(0, 1, "Pressure")

            'set alignment
            .set_FixedAlignment(0, AlignmentSettings.flexAlignCenterBottom)
            .set_FixedAlignment(1, AlignmentSettings.flexAlignCenterBottom)
            .set_ColWidth(0, 50)
            .set_ColWidth(1, 65)
            .set_ColAlignment(0, AlignmentSettings.flexAlignCenterBottom)
            .set_ColAlignment(1, AlignmentSettings.flexAlignRightBottom)
            Dim r As Integer

            For r = 1 To 10
                .set_TextMatrix(r, 0, "P" & CStr(r))
            Next r
            ' Paints the Pressure cells of rows 1 to 10 in OptionalColor.
            .set_Cell(CellPropertySettings.flexcpBackColor, 1, 1, .Rows - 1, 1, OptionalColor)

        End With
' An error skips the rest of the layout without reporting it.
ErrHand:

    End Sub

    ''' <summary>
    ''' Same layout as SetupPressDensityGrid, applied to GRD_PressEnthalpy, so a change to one
    ''' grid's layout needs the same change in the other.
    ''' </summary>
    Private Sub SetupPressEnthGrid()
        If EXE_Mode Then On Error GoTo ErrHand

        With GRD_PressEnthalpy

            .Cols = 2
            .[Rows] = 11
            .Clear()

            'set column headings
            .set_TextMatrix(0, 0, "Point")
            .set_TextMatrix(0, 1, "Pressure")

            'set alignment
            .set_FixedAlignment(0, AlignmentSettings.flexAlignCenterBottom)
            .set_FixedAlignment(1, AlignmentSettings.flexAlignCenterBottom)
            .set_ColWidth(0, 50)
            .set_ColWidth(1, 65)
            .set_ColAlignment(0, AlignmentSettings.flexAlignCenterBottom)
            .set_ColAlignment(1, AlignmentSettings.flexAlignRightBottom)
            Dim r As Integer

            For r = 1 To 10
                .set_TextMatrix(r, 0, "P" & CStr(r))
            Next r
            .set_Cell(CellPropertySettings.flexcpBackColor, 1, 1, .Rows - 1, 1, OptionalColor)

        End With
ErrHand:

    End Sub

    ''' <summary>
    ''' Writes each data column's label into grid row 1 and its display unit into row 2. It records
    ''' the chosen stored unit string in ColUnits so other code can read the grid values in those
    ''' units.
    ''' </summary>
    Private Sub LoadFluidPropertyUnits()
        'used to load the combo boxes on the method to select
        'independent variable
        If EXE_Mode Then On Error GoTo ErrHand
        Dim StrUnit As String
        Dim UnitFamilyIndex As Integer
        Dim ColIndex As Integer

        With mvarFluidObj
            UnitFamilyIndex = 1 'column integer 1 is temperature or PE
            ' For these independent variables, column 1 uses the fluid's TemperatureUnits, falling
            ' back to the preferred units of the column's family when none exist.
            Select Case .IndependentVariableType
                Case independentvareumEnum.Temperature, independentvareumEnum.Quality,
                independentvareumEnum.NonEquilibriumQuality, independentvareumEnum.Percent
                    GRD_Data.set_Cell(CellPropertySettings.flexcpText, 1, UnitFamilyIndex, GetColDataTypeStringForCol(UnitFamilyIndex, False))

                    StrUnit = .TemperatureUnits
                    If UnitsExist(StrUnit) Then
                        GRD_Data.set_Cell(CellPropertySettings.flexcpText, 2, UnitFamilyIndex, GetCustomDisplayUnit(ColUnitFamily(UnitFamilyIndex), StrUnit))
                        ColUnits(UnitFamilyIndex) = StrUnit
                    Else
                        StrUnit = ParameterData.PreferredUnits(ColUnitFamily(UnitFamilyIndex))
                        GRD_Data.set_Cell(CellPropertySettings.flexcpText, 2, UnitFamilyIndex, GetCustomDisplayUnit(ColUnitFamily(UnitFamilyIndex), StrUnit))
                        ColUnits(UnitFamilyIndex) = StrUnit
                    End If
                ' Any other independent variable gets the unit "Percent" in the Unitless family.
                Case Else
                    'custom variable
                    GRD_Data.set_Cell(CellPropertySettings.flexcpText, 1, UnitFamilyIndex, GetColDataTypeStringForCol(UnitFamilyIndex, False))

                    StrUnit = "Percent"
                    GRD_Data.set_Cell(CellPropertySettings.flexcpText, 2, UnitFamilyIndex, GetCustomDisplayUnit(UnitFamiliesEnum.Unitless, StrUnit))
                    ColUnits(UnitFamilyIndex) = StrUnit
            End Select
            'property data
            For ColIndex = 2 To NumDataCols
                GRD_Data.set_Cell(CellPropertySettings.flexcpText, 1, ColIndex, GetColDataTypeStringForCol(ColIndex, False))
                ' Columns whose unit family is -1 get only the label, and their ColUnits entry is
                ' not changed.
                If (ColUnitFamily(ColIndex) <> -1) Then
                    StrUnit = .PropertyUnits(ColPropertyObjIndex(ColIndex))
                    ' A stored unit is used only if it exists and belongs to the column's family;
                    ' a unit from another family falls back to the preferred units.
                    If UnitsExist(StrUnit) And IsUnitsInFamily(ColUnitFamily(ColIndex), StrUnit) Then
                        GRD_Data.set_Cell(CellPropertySettings.flexcpText, 2, ColIndex, GetCustomDisplayUnit(ColUnitFamily(ColIndex), StrUnit))
                        ColUnits(ColIndex) = StrUnit
                    Else
                        StrUnit = ParameterData.PreferredUnits(ColUnitFamily(ColIndex))
                        GRD_Data.set_Cell(CellPropertySettings.flexcpText, 2, ColIndex, GetCustomDisplayUnit(ColUnitFamily(ColIndex), StrUnit))
                        ColUnits(ColIndex) = StrUnit
                    End If
                End If

            Next ColIndex
        End With

        ' The pressure and reference enthalpy unit combos are reloaded after the grid headers.
        Load_PressureAbsolute_Units(CMB_PressEnthUnits)
        Load_PressureAbsolute_Units(CMB_PressDensityUnits)
        Load_Enthalpy_Units(CMB_RefEnthalpyUnits)

ErrHand:

    End Sub

    ''' <summary>
    ''' Switches the form to the selected independent variable: it stores the type on the working
    ''' fluid, rebuilds the grid and sets the graph tab captions.
    ''' </summary>
    Private Sub CMB_FluidPropertyIndependentVariable_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CMB_FluidPropertyIndependentVariable.SelectedIndexChanged
        With mvarFluidObj 'set pressure/freeze temp/boil temp last
            .IndependentVariableType = CMB_FluidPropertyIndependentVariable.RENVEVIAListSelectedValue()
            ' Clearing is skipped while LoadFlag is set, so data written during
            ' ShowFluidPropertyData survives the selection it makes.
            If Not LoadFlag Then GRD_Data.Clear()
            SetupFluidGrid()

            Select Case .IndependentVariableType
                ' Only the Temperature type shows TAB_ConfigData; every other listed type hides
                ' it.
                Case independentvareumEnum.Temperature
                    TAB_ConfigData.TabVisible = True
                    EnableTextBox(TXT_MaxTemp, True, False, False)
                    EnableTextBox(TXT_MinTemp, True, False, False)

                    Me.TAB_Graph_2.Text = "  " & GetFluidPropertyText(Pressure_EnthalpyProperty, False) & "  "
                    Me.TAB_Graph_3.Text = "  " & GetFluidPropertyText(Pressure_DensityProperty, False) & "  "

                ' For pressure or enthalpy, the temperature bounds are disabled and fixed at 0 and
                ' 100.
                Case independentvareumEnum.Pressure, independentvareumEnum.Enthalpy
                    EnableTextBox(TXT_MaxTemp, False, False, False)
                    EnableTextBox(TXT_MinTemp, False, False, False)
                    TXT_MaxTemp.Text = CStr(100)
                    TXT_MinTemp.Text = CStr(0)
                    TAB_ConfigData.TabVisible = False
                    Me.TAB_Graph_2.Text = "  " & GetFluidPropertyText(Temperature_EnthalpyProperty, False) & "  "
                    Me.TAB_Graph_3.Text = "  " & GetFluidPropertyText(Temperature_DensityProperty, False) & "  "

                Case independentvareumEnum.Quality
                    EnableTextBox(TXT_MaxTemp, True, False, False)
                    EnableTextBox(TXT_MinTemp, True, False, False)
                    TAB_ConfigData.TabVisible = False
                    Me.TAB_Graph_2.Text = "  " & GetFluidPropertyText(Temperature_Quality_EnthalpyProperty, False) & "  "
                    Me.TAB_Graph_3.Text = "  " & GetFluidPropertyText(Temperature_Quality_SpecificVolumeProperty, False) & "  "

                Case independentvareumEnum.NonEquilibriumQuality
                    EnableTextBox(TXT_MaxTemp, True, False, False)
                    EnableTextBox(TXT_MinTemp, True, False, False)
                    TAB_ConfigData.TabVisible = False
                    Me.TAB_Graph_2.Text = "  " & GetFluidPropertyText(Temperature_EnthalpyProperty, False) & "  "
                    Me.TAB_Graph_3.Text = "  " & GetFluidPropertyText(Temperature_DensityProperty, False) & "  "
                Case independentvareumEnum.Percent
                    EnableTextBox(TXT_MaxTemp, True, False, False)
                    EnableTextBox(TXT_MinTemp, True, False, False)
                    TAB_ConfigData.TabVisible = False
                    Me.TAB_Graph_2.Text = "  " & GetFluidPropertyText(Temperature_Quality_EnthalpyProperty, False) & "  "
                    Me.TAB_Graph_3.Text = "  " & GetFluidPropertyText(Temperature_Quality_SpecificVolumeProperty, False) & "  "
                    ' Percent is the only case that also renames TAB_Graph_4.
                    Me.TAB_Graph_4.Text = "  " & GetFluidPropertyText(Temperature_DensityProperty, False) & "  "
            End Select
            ' Outside loading the layout, units, fit components and optional column colors are
            ' rebuilt here; during loading ShowFluidPropertyData runs these steps itself.
            If Not LoadFlag Then
                ArrangeForm()
                LoadFluidPropertyUnits()
                LoadCurveFitComponents()
                ColorDataGridOptionalColumns()
            End If

            DisplayConstants()

            ' The first data tab is always selected after a change.
            TAB_Data.SelectedIndex = 0
        End With
    End Sub

    ''' <summary>
    ''' Fills the independent-variable combo, currently with the Temperature entry alone.
    ''' </summary>
    Private Sub LoadFluidPropertyIndependentTypes()

        'used to load the combo boxes on the method to select
        'independent variable

        On Error Resume Next
        ' On Error Resume Next means a failing step is skipped and the remaining steps still run.
        With CMB_FluidPropertyIndependentVariable
            .BindStart()
            .RENVEVIAListAdd(FluidIndVarText(independentvareumEnum.Temperature, True, 0), independentvareumEnum.Temperature)
            .BindEnd()
            ' If nothing is selected after binding, the first entry is selected.
            If .SelectedIndex < 0 Then .SelectedIndex = 0

        End With
    End Sub

End Class
