' Copies the form's entries into a Fluid object and drives several small parts of the form: the
' reference density panel, the data grid's context menu and arrow/Enter movement, printing and
' customising of the eight charts, the pump chart X-axis limits and the preferred operating range
' options. XferFluidDataFromForm works in a fixed order. It first updates RawDataObj with the
' chosen units. It then fills the fluid's name, independent variable, table array sizes,
' per-property units and curve fit constants, raw data set, fluid constants, table pressure points
' and reference enthalpy. The constants come from the per-column state ColCurveFitConstants and
' ColUnitFamily rather than from the grid cells. The operating range option handlers share
' PumpConfigDataStatus and all write the same two limit text boxes.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Drawing.Printing
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraCharts
Imports System.Math

Partial Friend Class CurveFit_Form
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Fills the caller's Fluid in place from the form's controls. It relies on RawDataObj,
    ''' ColCurveFitConstants and ColUnitFamily already reflecting the current grid.
    ''' </summary>
    Friend Sub XferFluidDataFromForm(ByRef CurrentFluidObj As Fluid)
        ' With EXE_Mode set, any runtime error in the rest of the method skips only the failing
        ' statement. A field whose conversion fails then keeps whatever value the fluid already
        ' held.
        If EXE_Mode = True Then
            'IN EXE MODE IGNORE UNKNOWN ERRORS
            On Error Resume Next
        End If
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' Runs first so that RawDataObj carries the current unit choices by the time it is handed
        ' to CreateRawDataSet further down.
        TransferUnitsToRawDataObj()

        With CurrentFluidObj

            'BELOW DATABASE SECTION NOT DONE FROM RAW DATA OBJECT
            .DBSourceNum = CMB_DataBase.RENVEVIAListSelectedValue
            .FluidName = TXT_Name.Text.Trim
            ' The trimmed name is passed through Clean_String before it is stored, so the stored
            ' name can differ from the text box.
            .FluidName = Clean_String(.FluidName, Nothing)

            'DETERMINE VARIABLE THAT PROPERTIES ARE FIT VERSUS
            .IndependentVariableType = CMB_FluidPropertyIndependentVariable.SelectedItem.Value
            ' Codes 0, 3, 4 and 5 take limits from the text boxes and units from the grid header.
            ' Codes 1 and 2 get a fixed 0 to 100 range in "Percent". Any other code leaves the
            ' fluid's existing limits and units as they were.
            Select Case .IndependentVariableType
                Case 0, 3, 4, 5    'FIT IS VERSUS TEMPERATURE
                    ' CSng on empty or non-numeric text raises an InvalidCastException, which is
                    ' skipped only in EXE_Mode.
                    .MaxTemp = CSng(TXT_MaxTemp.Text)
                    .MinTemp = CSng(TXT_MinTemp.Text)
                    ' The temperature unit is taken from the text of grid row 2, column 1, and
                    ' mapped to the internal unit name.
                    .TemperatureUnits = GetRENVEVIAInternalUnit(UnitsEnum.unitsTemperature, CStr(GRD_Data.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, 2, 1)))
                    'IF CHANGING FROM NORMALIZED FLOW RATE VERSUS TO TEMPERATURE AS THE INDEPENDENT VARIABLE IT IS NECESSARY TO
                    'ASSIGN DUMMY VALUES FOR MIN AND MAX TEMPERATURE SO THE CONVERSION TO SI UNITS AND BACK TO ENGLISH UNITS DOES
                    'NOT ASSIGN TMIN AND TMAX VALUES INCORRECTLY
                Case 1, 2      'FIT IS VERSUS NORMALIZED FLOW RATE
                    .MaxTemp = 100.0#
                    .MinTemp = 0.0#
                    .TemperatureUnits = "Percent"
            End Select

            '**** DATA TABLES SECTION *****NOT DONE FROM RAW DATA OBJECT
            Dim NumEnthalpyTables As Integer = GetNumTableCurves(colDataTypeEnum.colDataTypeEnthalpyTable)
            ' The first dimension is the number of table curves of that type currently in the
            ' grid, so tables removed from the grid shrink the fluid's arrays on the next
            ' transfer.
            .ReDimEnthalpyArrays(NumEnthalpyTables, 5)
            Dim NumDensityTables As Integer = GetNumTableCurves(colDataTypeEnum.colDataTypeDensityTable)
            .ReDimDensityArrays(NumDensityTables, 5)
            '***** END OF DATA TABLES SECTION *****

            '***** CURVE FIT CONSTANTS SECTION *****
            'SET CURVE FIT NO MORE THAN STEAM SAT TABLE
            'SOME FLUIDS WILL NOT HAVE TEMPERATURE AND PRESSURE PROPERTIES AND WILL BE INHIBITED
            'HOWEVER PROGRAM SETS THESE VALUES SO IT CAN PERFORM CORRECTIONS BASED ON TEMP OR PRESSURE
            For I As Integer = 0 To 11
                ' The loop walks the twelve property slots. Only polynomial properties get units,
                ' a fit type and constants. The rest only have their units set to "None", apart
                ' from the 0/9 pairing handled below.
                If .PhysicalPropertyIsPolynomial(I) Then
                    Dim ColNum As Integer = GetGridColForPropertyIndex(I)
                    ' A polynomial property whose grid column has no data gets the unit "None",
                    ' which then steers it into the no-units branch below.
                    If DataExistsForColumn(ColNum, 0) Then
                        .PropertyUnits(I) = GetRENVEVIAInternalUnit(ColUnitFamily(ColNum), CStr(GRD_Data.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, 2, ColNum)))
                    Else
                        .PropertyUnits(I) = "None"
                    End If

                    ' Only when UnitsExist accepts the unit string are the fit type and constants
                    ' copied from the column state.
                    If UnitsExist(.PropertyUnits(I)) = True Then
                        .CurveFitType(I) = getCurveType()
                        Select Case .CurveFitType(I)
                            Case GlobalDeclarations.CurveFitTypeEnum.curvefitPolyUser, GlobalDeclarations.CurveFitTypeEnum.curvefitPolyFirstOrder
                                ' The constant count is always read from the property's first
                                ' column, even for properties 8 and 9, which may pull constants
                                ' from several columns.
                                .NumCurveFitConsts(I) = ColCurveFitConstants(ColNum).NumConstants
                                ' Properties 8 and 9 store up to ten constant sets in the third
                                ' index, one per consecutive grid column starting at ColNum. The
                                ' scan stops at the first column without data. Example: with
                                ' ColNum 5 and data in columns 5 to 7 only, sets 0 to 2 are
                                ' written and sets 3 to 9 keep their old values.
                                If I = 8 Or I = 9 Then
                                    For k As Integer = 0 To 9
                                        Dim curColNum As Integer
                                        curColNum = ColNum + k
                                        If DataExistsForColumn(curColNum, 0) = True Then
                                            ' All five slots are zeroed before the column's
                                            ' constants are copied, so unused higher terms end up
                                            ' zero. With three constants, slots 0 to 2 get the
                                            ' values and slots 3 and 4 stay 0.
                                            For J As Integer = 0 To 4
                                                .CurveFitConstant(I, J, k) = 0.0#
                                            Next J
                                            For J As Integer = 0 To ColCurveFitConstants((ColNum + k)).NumConstants - 1
                                                .CurveFitConstant(I, J, k) = ColCurveFitConstants((ColNum + k)).ConstVal(J)
                                            Next J
                                        Else
                                            Exit For
                                        End If
                                    Next k
                                Else
                                    'UNIT FAMILY DEFINED IN COLUNITCURVEPARAMETERS
                                    For J As Integer = 0 To 4
                                        ' Every other property keeps its single constant set in
                                        ' third index 1, not 0.
                                        .CurveFitConstant(I, J, 1) = 0.0#
                                    Next J
                                    For J As Integer = 0 To ColCurveFitConstants(ColNum).NumConstants - 1
                                        .CurveFitConstant(I, J, 1) = ColCurveFitConstants(ColNum).ConstVal(J)
                                    Next J
                                End If
                            ' For a data table fit only the count is zeroed; the constant array is
                            ' left untouched because the table values travel in the raw data set
                            ' instead.
                            Case GlobalDeclarations.CurveFitTypeEnum.curvefitDatatable
                                .NumCurveFitConsts(I) = 0
                                'DATA TABLES ARE IN RAWDATAOBJECT NOT CLASS MODULE ARRAYS
                        End Select
                    Else
                        'SET ALL OTHER POLY FITS TO NO UNITS AND ZERO IF COL ALREADY HAS UNITS
                        If GetGridColForPropertyIndex(I) > 0 Then
                            If ColUnitFamily(GetGridColForPropertyIndex(I)) = -1 Then
                                .CurveFitType(I) = getCurveType()
                                Select Case .CurveFitType(I)
                                    Case GlobalDeclarations.CurveFitTypeEnum.curvefitPolyUser, GlobalDeclarations.CurveFitTypeEnum.curvefitPolyFirstOrder
                                        ' ColNum is the value taken from
                                        ' GetGridColForPropertyIndex(I) at the top of this
                                        ' iteration, so it is the same column tested in the
                                        ' condition above.
                                        .NumCurveFitConsts(I) = ColCurveFitConstants(ColNum).NumConstants
                                        For J As Integer = 0 To 4
                                            .CurveFitConstant(I, J, 1) = 0.0#
                                        Next J
                                        For J As Integer = 0 To ColCurveFitConstants(ColNum).NumConstants - 1
                                            .CurveFitConstant(I, J, 1) = ColCurveFitConstants(ColNum).ConstVal(J)
                                        Next J
                                    Case GlobalDeclarations.CurveFitTypeEnum.curvefitDatatable
                                        .NumCurveFitConsts(I) = 0
                                End Select
                            Else
                                For J As Integer = 0 To 4
                                    .CurveFitConstant(I, J, 1) = 0.0#
                                Next J
                            End If
                        Else
                            ' Reached when the property has no grid column (index 0 or below), so
                            ' there is no column state to copy.
                            For J As Integer = 0 To 4
                                .CurveFitConstant(I, J, 1) = 0.0#
                            Next J
                        End If
                    End If
                Else
                    'MAKE SURE THAT MOST NONPOLY DENSITY AND PRESSURE UNITS (ONLY DATA TABLE ALLOWED)
                    If (I = 0 And .PhysicalPropertyIsPolynomial(9)) Then
                    ElseIf (I = 9 And .PhysicalPropertyIsPolynomial(0)) Then
                    Else
                        ' A non-polynomial property gets "None" except in two cases: property 0
                        ' while property 9 is polynomial, and property 9 while property 0 is
                        ' polynomial. In those cases the stored units are left unchanged.
                        .PropertyUnits(I) = "None"
                    End If
                End If
            Next I
            '***** END OF CURVE FIT CONSTANTS SECTION *****

            '***** RAW DATA SECTION *****NOT DONE FROM RAW DATA OBJECT
            If RawDataObj IsNot Nothing Then
                ' When the form holds no raw data, the fluid's raw data set is destroyed instead,
                ' so the fluid carries no raw data set from an earlier transfer.
                .CreateRawDataSet(RawDataObj)
            Else
                .DestroyRawDataSet()
            End If
            '***** END OF RAW DATA SECTION *****

            '***** FLUID AND CONSTANTS SECTION *****NOT DONE FROM RAW DATA OBJECT
            .MolecularWeight = CSingle(GRD_FluidConstants.TextMatrix(1, 1), False, False)
            .Z = CSingle(GRD_FluidConstants.TextMatrix(2, 1), False, False)
            ' An empty critical pressure or temperature cell is stored as 0 with units "None"
            ' rather than being converted.
            If String.IsNullOrEmpty(GRD_FluidConstants.TextMatrix(3, 1)) Then
                .PC = 0.0#
                .PcUnits = "None"
            Else
                .PC = CSingle(GRD_FluidConstants.TextMatrix(3, 1), False, False)
                .PcUnits = GetRENVEVIAInternalUnit(UnitsEnum.unitsPressure, GRD_FluidConstants.TextMatrix(3, 2))
            End If
            If String.IsNullOrEmpty(GRD_FluidConstants.TextMatrix(4, 1)) Then
                .TC = 0.0#
                .TcUnits = "None"
            Else
                .TC = CSingle(GRD_FluidConstants.TextMatrix(4, 1), False, False)
                .TcUnits = GetRENVEVIAInternalUnit(UnitsEnum.unitsTemperature, GRD_FluidConstants.TextMatrix(4, 2))
            End If
            .AcentricFactor = CSingle(GRD_FluidConstants.TextMatrix(5, 1), False, False)
            'UNITS CAN NOT BE CHOSEN FOR ACENTRIC FACTOR

            'DATA POINTS - SINCE FIRST ROW IS BLANK WHEN ROW SET TO ONE THE MEMBER IS ZERO
            For J As Integer = 0 To NumEnthalpyTables - 1
                ' Table J is read from grid row J+1. For example, with three enthalpy tables, rows
                ' 1 to 3 fill indices 0 to 2.
                .EnthalpyTablePressurePoint(J) = CSingle(GRD_PressEnthalpy.TextMatrix(J + 1, 1), False, False)
            Next J

            If NumEnthalpyTables > 0 Then
                ' The unit is stored as the combo's displayed text, not mapped through
                ' GetRENVEVIAInternalUnit as the critical pressure and temperature units are.
                .Pressure_EnthalpyUnits = CMB_PressEnthUnits.Text
            Else
                .Pressure_EnthalpyUnits = "None"
            End If

            'DENSITY TABLE SECTION
            For J As Integer = 0 To NumDensityTables - 1
                .DensityTablePressurePoint(J) = CSingle(GRD_PressDensity.TextMatrix(J + 1, 1), False, False)
            Next J

            If NumDensityTables > 0 Then
                .Pressure_DensityUnits = CMB_PressDensityUnits.Text
            Else
                .Pressure_DensityUnits = "None"
            End If
            '***** END OF FLUID AND CONSTANTS SECTION *****

            .FileName = "None"

            'REFERENCE ENTHALPY SECTION
            If TXT_RefTemp.Text <> "" And TXT_RefEnthalpy.Text <> "" And CMB_RefEnthalpyUnits.Text <> "" Then
                .RefTemp = CSingle(TXT_RefTemp.Text, False, False)
                .RefEnthalpy = CSingle(TXT_RefEnthalpy.Text, False, False)
                .RefEnthalpyUnits = CMB_RefEnthalpyUnits.Text
            Else
                .RefTemp = -99999.0#
                .RefEnthalpy = 0.0#
                .RefEnthalpyUnits = "None"
            End If
        End With
        ' Restores the cursor set at the start of the method.
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Enables the reference density panel only for the flow, pressure and power type combinations
    ''' listed here, then resizes it. The method does nothing while LoadFlag is set.
    ''' </summary>
    Private Sub SetRefDensityFrame()
        If LoadFlag = True Then Exit Sub

        ' Starts disabled, so any usage type not named below, or a combination not matched, leaves
        ' the panel disabled.
        Dim PNL_Enabled As Boolean = False
        ' For pumps, volumetric flow, any of three pressure types or ANSI power enables the panel.
        ' For non-pump junctions, only volumetric flow or head as pressure does.
        Select Case mvarFormUsageType
            Case formusageEnum.formusagePump
                If FlowType = CInt(flowtypeEnum.TYPE_VOLFLOW) Then
                    PNL_Enabled = True
                End If
                If PressureType = CInt(pressuretypeEnum.pressuretypeHeadAsPressure) Then
                    PNL_Enabled = True
                ElseIf PressureType = CInt(pressuretypeEnum.pressuretypePressurewithBackPress) Then
                    PNL_Enabled = True
                ElseIf PressureType = CInt(pressuretypeEnum.pressuretypeDelP) Then
                    PNL_Enabled = True
                End If
                If PowerType = CInt(powertypeEnum.powertypeANSIPower) Then
                    PNL_Enabled = True
                End If
            Case formusageEnum.formusageNonPumpJct
                If FlowType = CInt(flowtypeEnum.TYPE_VOLFLOW) Then
                    PNL_Enabled = True
                End If
                If PressureType = CInt(pressuretypeEnum.pressuretypeHeadAsPressure) Then
                    PNL_Enabled = True
                End If
        End Select
        PNL_RefDensity.Enabled = PNL_Enabled
        ' The panel is resized whether it ends up enabled or not.
        SizeRefDensityPanel()
    End Sub
    Private Sub OPT_WaterSTP_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_WaterSTP.CheckedChanged
        ' Acts only on becoming checked. Re-enabling the user density inputs is left to the
        ' user-specified option's handler.
        If OPT_WaterSTP.Checked = True Then
            TXT_UserRefDensity.Enabled = False
            CMB_UserRefDensityUnits.Enabled = False
        End If

    End Sub
    Private Sub OPT_NoDensityCorrection_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_NoDensityCorrection.CheckedChanged
        ' Like the water option, this only disables the user density inputs when checked and does
        ' nothing when unchecked.
        If OPT_NoDensityCorrection.Checked = True Then
            TXT_UserRefDensity.Enabled = False
            CMB_UserRefDensityUnits.Enabled = False
        End If

    End Sub

    Private Sub OPT_UserSpecified_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_UserSpecified.CheckedChanged
        ' The only path that enables the user density text box and units combo. Focus moves to the
        ' text box so the value can be typed right away.
        If OPT_UserSpecified.Checked = True Then
            TXT_UserRefDensity.Enabled = True
            CMB_UserRefDensityUnits.Enabled = True
            TXT_UserRefDensity.Focus()
        End If

    End Sub

    Private Sub SizeRefDensityPanel()
        ' Sets the height so the panel's bottom edge sits 15 pixels below the units combo.
        PNL_RefDensity.Height = CMB_UserRefDensityUnits.Top + CMB_UserRefDensityUnits.Height + 15
    End Sub
    ''' <summary>
    ''' The grid header text at row 1, column 2 is tested before the pump/compressor type, so a
    ''' "Compression Ratio" grid opens that help page even for a compressor map.
    ''' </summary>
    Private Sub BTN_RefDesnityInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_RefDesnityInfo.Click
        'OPEN HELP FILE - SPECIFIC FOR COMPRESSION RATIO, PUMPS AND OTHERS.
        If GRD_Data.TextMatrix(1, 2) = "Compression Ratio" Then
            HelpSource.HelpLinks(HelpSource.HelpEnum.Reference_Inlet_Conditions).OpenHelpFile()
        ElseIf PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap Then
            HelpSource.HelpLinks(HelpSource.HelpEnum.Compressor_Map_Reference_Inlet_Conditions).OpenHelpFile()
        Else
            HelpSource.HelpLinks(HelpSource.HelpEnum.Reference_Density).OpenHelpFile()
        End If
    End Sub
    ''' <summary>
    ''' On a right click, records which grid the shared edit menu belongs to and shows the menu at
    ''' the mouse position. Setting Cancel stops the grid from acting on that click itself.
    ''' </summary>
    Private Sub GRD_Data_BeforeMouseDown(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_Data.BeforeMouseDown
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            CurrentEditGrid = EditGridEnum.editgridData
            mEditGrid.Show(CType(eventSender, System.Windows.Forms.Control), eventArgs.X, eventArgs.Y)
            eventArgs.Cancel = True
        Else
            'CONTEXT MENU IS DISPLAYED AFTER TEXT IS SELECTED WITH THE
            'LEFT MOUSE BUTTON AND RIGHT MOUSE BUTTON RELEASED
        End If
    End Sub

    ''' <summary>
    ''' Runs each time the cell editor is prepared, so the context menu and key handler are attached
    ''' to whichever editor is about to be shown.
    ''' </summary>
    Private Sub GRD_Data_SetupEditor(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Data.SetupEditor

        'ATTACH CONTEXT MENU TO THE GRID EDITOR - HOWEVER ON CLICK WILL ONLY SHOW WHEN GRID CELL
        'HAS BEEN CLICKED WITH RIGHT MOUSE BUTTON.  F2, TEXT ENTRY AND RIGHT MOUSE WILL FORCE CONTEXT MENU TO SHOW.
        'HOWER THE WAY THIS WORKS IS NICE BECAUSE AFTER TEXT IS HIGHLIGHTED ONCLICK CONTEXT MENU WILL SHOW AND
        'ALLOW EDITING WITHOUT HAVING TO HIGHLIGHT TEXT A SECOND TIME.
        GRD_Data.Editor.ContextMenuStrip = mEditGrid

        'REMOVE AND ADD KEYDOWN EVENT BECAUSE EVERY TIME EDITOR IS SHOWN A NEW INSTANCE 
        'SEEMS TO BE CREATED WHICH WOULD CAUSE EVENT TO FIRE TWICE FOR EVERY KEYPRESS.
        Try
            ' Detaching before attaching leaves at most one KeyDown subscription, so a key press
            ' is handled once. Any exception from the removal is ignored.
            RemoveHandler GRD_Data.Editor.KeyDown, AddressOf GRD_Data_KeyDown
        Catch ex As System.Exception

        End Try
        AddHandler GRD_Data.Editor.KeyDown, AddressOf GRD_Data_KeyDown

    End Sub

    ''' <summary>
    ''' Moves the current cell on Right, Left and Enter, wrapping at row and column ends. Column 0
    ''' is never selected. Rows up to FrozenRows are skipped when wrapping. Any exception is
    ''' swallowed.
    ''' </summary>
    Private Sub GRD_Data_KeyDown(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        Try
            If eventArgs.KeyCode = Keys.Right Then
                ' Right moves one column. From the last column it goes to column 1 of the next
                ' row, and from the last cell it wraps to row FrozenRows + 1 and scrolls that row
                ' to the top. Example: with Cols = 4 and Col = 3, the next cell is column 1 of the
                ' following row.
                If GRD_Data.Col < GRD_Data.Cols - 1 Then
                    GRD_Data.Col = GRD_Data.Col + 1
                Else
                    If GRD_Data.Row < GRD_Data.Rows - 1 Then
                        GRD_Data.Col = 1
                        GRD_Data.Row = GRD_Data.Row + 1
                    Else
                        GRD_Data.Col = 1
                        GRD_Data.Row = GRD_Data.FrozenRows + 1    'hard coded can not be number of rows number will change.
                        GRD_Data.TopRow = GRD_Data.Row
                    End If
                End If
            ElseIf eventArgs.KeyCode = Keys.Left Then
                ' Left mirrors Right. From column 1 it goes to the last column of the previous
                ' row, and from the first editable row it wraps to the grid's last cell.
                If GRD_Data.Col > 1 Then
                    GRD_Data.Col = GRD_Data.Col - 1
                Else
                    If GRD_Data.Row > GRD_Data.FrozenRows + 1 Then
                        GRD_Data.Col = GRD_Data.Cols - 1
                        GRD_Data.Row = GRD_Data.Row - 1
                    Else
                        GRD_Data.Col = GRD_Data.Cols - 1
                        GRD_Data.Row = GRD_Data.Rows - 1
                    End If
                End If
            ElseIf eventArgs.KeyCode = Keys.Enter Then
                ' Enter moves one row down and wraps from the last row to row FrozenRows + 1,
                ' keeping the same column.
                If GRD_Data.Row < GRD_Data.Rows - 1 Then
                    GRD_Data.Row += 1
                Else
                    GRD_Data.Row = GRD_Data.FrozenRows + 1
                End If
            End If
        Catch ex As System.Exception
            'HERE IF THE CONTROL IS NOT VISSIBLE
        End Try
    End Sub

    ''' <summary>
    ''' Each print button passes its own chart, 0 to 7, to the shared BTN_PrintGraph_Click routine.
    ''' </summary>
    Private Sub BTN_PrintGraph_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_PrintGraph_0.Click
        Call BTN_PrintGraph_Click(GRA_Curve_0)
    End Sub

    Private Sub BTN_PrintGraph_1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_PrintGraph_1.Click
        Call BTN_PrintGraph_Click(GRA_Curve_1)
    End Sub

    Private Sub BTN_PrintGraph_2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_PrintGraph_2.Click
        Call BTN_PrintGraph_Click(GRA_Curve_2)
    End Sub

    Private Sub BTN_PrintGraph_3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_PrintGraph_3.Click
        Call BTN_PrintGraph_Click(GRA_Curve_3)
    End Sub

    Private Sub BTN_PrintGraph_4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_PrintGraph_4.Click
        Call BTN_PrintGraph_Click(GRA_Curve_4)
    End Sub

    Private Sub BTN_PrintGraph_5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_PrintGraph_5.Click
        Call BTN_PrintGraph_Click(GRA_Curve_5)
    End Sub

    Private Sub BTN_PrintGraph_6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_PrintGraph_6.Click
        Call BTN_PrintGraph_Click(GRA_Curve_6)
    End Sub

    Private Sub BTN_PrintGraph_7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_PrintGraph_7.Click
        Call BTN_PrintGraph_Click(GRA_Curve_7)
    End Sub

    ''' <summary>
    ''' Each customise button passes its own chart, 0 to 7, to CustomizeGraph.
    ''' </summary>
    Private Sub BTN_CustomGraph_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_CustomGraph_0.Click
        CustomizeGraph(GRA_Curve_0)
    End Sub
    ''' <summary>
    ''' Opens the DevExpress chart designer on the given chart as a modal dialog, so the call
    ''' returns only after the designer is closed.
    ''' </summary>
    Public Sub CustomizeGraph(ByVal gr As ChartControl)
        Dim designer As New DevExpress.XtraCharts.Designer.ChartDesigner(gr)
        designer.ShowDialog()
    End Sub
    Private Sub BTN_CustomGraph_1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_CustomGraph_1.Click
        CustomizeGraph(GRA_Curve_1)
    End Sub

    Private Sub BTN_CustomGraph_2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_CustomGraph_2.Click
        CustomizeGraph(GRA_Curve_2)
    End Sub

    Private Sub BTN_CustomGraph_3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_CustomGraph_3.Click
        CustomizeGraph(GRA_Curve_3)
    End Sub

    Private Sub BTN_CustomGraph_4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_CustomGraph_4.Click
        CustomizeGraph(GRA_Curve_4)
    End Sub

    Private Sub BTN_CustomGraph_5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_CustomGraph_5.Click
        CustomizeGraph(GRA_Curve_5)
    End Sub

    Private Sub BTN_CustomGraph_6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_CustomGraph_6.Click
        CustomizeGraph(GRA_Curve_6)
    End Sub

    Private Sub BTN_CustomGraph_7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_CustomGraph_7.Click
        CustomizeGraph(GRA_Curve_7)
    End Sub
    ''' <summary>
    ''' Sets the X-axis maximum of pump chart 0 from the runout flow rate and locks or unlocks the
    ''' maximum boxes of charts 0 to 4, then redraws the charts.
    ''' </summary>
    Private Sub ResetPumpGraphsMaxXVals()

        'THIS FUNCTION SETS THE X AXIS MAXS FOR GRAPHS BASED ON THE RUNOUT FLOW RATE
        'THIS WAS CREATED BECAUSE THE X AXIS MAX IS READONLY SO THAT THE CALCULATED
        'EFFICIENCY CAN BE GENERATED AND DISPLAYED WHICH IS EQUAL TO ZERO AT THE MAX
        'FLOW RATE.
        If mvarFormUsageType <> formusageEnum.formusagePump Then Exit Sub

        ' Example: with runout 500 and a raw data maximum of 620, chart 0's maximum becomes 620
        ' and the boxes stay editable. With a raw maximum of 450, it becomes 500 and the boxes are
        ' locked. Only chart 0's text is changed; boxes 1 to 4 only change enabled state.
        If CSingle(TXT_RunoutFlowRate.Text, False, False) > 0.0# Then
            Dim RawDataMaxFlowRate As Single = MaxRawDataIndependentVar()
            If RawDataMaxFlowRate > CSingle(TXT_RunoutFlowRate.Text, False, False) Then
                TXT_MaxX_0.Text = RawDataMaxFlowRate.ToString
                EnableTextBox(TXT_MaxX_0, True, False, False)

                EnableTextBox(TXT_MaxX_1, True, False, False)

                EnableTextBox(TXT_MaxX_2, True, False, False)

                EnableTextBox(TXT_MaxX_3, True, False, False)

                EnableTextBox(TXT_MaxX_4, True, False, False)
            Else
                TXT_MaxX_0.Text = TXT_RunoutFlowRate.Text
                EnableTextBox(TXT_MaxX_0, False, False, False)

                EnableTextBox(TXT_MaxX_1, False, False, False)

                EnableTextBox(TXT_MaxX_2, False, False, False)

                EnableTextBox(TXT_MaxX_3, False, False, False)

                EnableTextBox(TXT_MaxX_4, False, False, False)
            End If

        Else
            'SHOULD NEVER HAPPEN BUT JUST IN CASE
            EnableTextBox(TXT_MaxX_0, True, False, False)

            ' When the runout is zero or negative, every maximum box is made editable and no text
            ' is changed.
            EnableTextBox(TXT_MaxX_1, True, False, False)

            EnableTextBox(TXT_MaxX_2, True, False, False)

            EnableTextBox(TXT_MaxX_3, True, False, False)

            EnableTextBox(TXT_MaxX_4, True, False, False)
        End If

        'UPDATE CHARTS
        BTN_UpdateGraph_0_Click(BTN_UpdateGraph_0, New System.EventArgs)
    End Sub
    Private Sub OPT_HIStandard_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_PORHIStandard.CheckedChanged
        ' Any operating range option change marks the pump configuration as curve done, unless it
        ' is already being edited.
        If OPT_PORHIStandard.Checked Then
            If PumpConfigDataStatus <> ConfigStatus.statusEditing Then
                PumpConfigDataStatus = ConfigStatus.statusCurveDone
            End If

            CMB_HIStandard.Enabled = True
            LBL_PORLowEnd.Enabled = True
            LBL_PORHighEnd.Enabled = True
            LBL_PORLowBEPQ.Enabled = True
            LBL_PORHighBEPQ.Enabled = True
            ' The limit boxes are locked because the values come from the selected standard.
            ' Calling the combo handler below fills them for the current selection.
            EnableTextBox(TXT_PORHigh, False, False, False)

            EnableTextBox(TXT_PORLow, False, False, False)

            CMB_HIStandard_SelectedValueChanged(eventSender, eventArgs)

        End If
    End Sub
    Private Sub OPT_PORAPI610_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_PORAPI610.CheckedChanged
        If OPT_PORAPI610.Checked Then
            If PumpConfigDataStatus <> ConfigStatus.statusEditing Then
                PumpConfigDataStatus = ConfigStatus.statusCurveDone
            End If

            ' This option uses fixed limits of 70 and 120, written as numbers and converted to
            ' text under Option Strict Off. The standard combo is disabled.
            CMB_HIStandard.Enabled = False
            LBL_PORLowEnd.Enabled = True
            LBL_PORHighEnd.Enabled = True
            LBL_PORLowBEPQ.Enabled = True
            LBL_PORHighBEPQ.Enabled = True
            EnableTextBox(TXT_PORHigh, False, False, False)

            EnableTextBox(TXT_PORLow, False, False, False)
            TXT_PORLow.Text = 70
            TXT_PORHigh.Text = 120

        End If
    End Sub
    Private Sub OPT_PORUserSpec_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_PORUserSpec.CheckedChanged
        If OPT_PORUserSpec.Checked Then
            If PumpConfigDataStatus <> ConfigStatus.statusEditing Then
                PumpConfigDataStatus = ConfigStatus.statusCurveDone
            End If

            CMB_HIStandard.Enabled = False
            LBL_PORLowEnd.Enabled = True
            LBL_PORHighEnd.Enabled = True
            LBL_PORLowBEPQ.Enabled = True
            LBL_PORHighBEPQ.Enabled = True
            ' Unlike the other options, the limit boxes become editable and their current values
            ' are kept.
            EnableTextBox(TXT_PORHigh, True, False, False)

            EnableTextBox(TXT_PORLow, True, False, False)

        End If

    End Sub
    Private Sub CMB_HIStandard_SelectedValueChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_HIStandard.SelectedValueChanged
        ' Maps list values 1 to 4 to low/high percentage pairs. Any other value leaves both boxes
        ' unchanged. This runs on every value change as well as when the standard option is
        ' checked.
        Select Case CMB_HIStandard.RENVEVIAListSelectedValue
            Case 1  'lowE = 70   highE = 120
                TXT_PORLow.Text = 70
                TXT_PORHigh.Text = 120
            Case 2  'lowE = 80   highE = 120
                TXT_PORLow.Text = 80
                TXT_PORHigh.Text = 120
            Case 3  'lowE = 85   highE = 115
                TXT_PORLow.Text = 85
                TXT_PORHigh.Text = 115
            Case 4  'ISO 9906-1(low=90%/high=110%
                TXT_PORLow.Text = 90
                TXT_PORHigh.Text = 110
            Case Else
                'this should never happen
        End Select

    End Sub
    Private Sub OPT_PORNone_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_PORNone.CheckedChanged
        If OPT_PORNone.Checked Then
            If PumpConfigDataStatus <> ConfigStatus.statusEditing Then
                PumpConfigDataStatus = ConfigStatus.statusCurveDone
            End If

            ' Disables every operating range control. EnableTextBox is called here with its fourth
            ' argument True, unlike the other options.
            CMB_HIStandard.Enabled = False
            LBL_PORLowEnd.Enabled = False
            LBL_PORHighEnd.Enabled = False
            LBL_PORLowBEPQ.Enabled = False
            LBL_PORHighBEPQ.Enabled = False
            EnableTextBox(TXT_PORHigh, False, False, True)
            EnableTextBox(TXT_PORLow, False, False, True)

        End If

    End Sub


End Class
