' Fills a junction's curve-data dialog from the junction's stored curve settings: the equation
' picture, the maximum-axis text box, the curve graph and the constants grid.
' DisplaySpecWinCurveData reads the curve-fit type, constants or raw XY data and the units, and
' writes any missing unit defaults back into the junction's SpecificJunctionType. It then passes
' the resolved values to DisplayCurveAFTGraph and uses the text helpers FlowParameterText and
' PressureParameterText to build grid and axis labels. GetGridPipeString and
' GetConstantGridFlowUnits_CustomDisplay build grid combo strings and unit strings from the same
' helpers. Option Compare Text makes plain string comparisons in this file ignore case.
Option Compare Text

Partial Module Junction_Mod
    'Displays all curve data, maximum value in seconds, curve fit type and graph
    Friend Sub DisplaySpecWinCurveData(ByRef SpecForm As Junction_Mod.iSpecWinCurveData, ByRef LocalJctObj As JunctionCommon, Optional ByRef DisplayFlag As Integer = 0)
        'Displays all curve data, maximum value in seconds, curve fit type and graph
        Dim curvetype As Integer
        ' Indices 0 to 4 give five slots, so the copy loop below assumes a curve has at most five
        ' constants.
        Dim LocalConstants(4) As Single
        Dim FlowType, PressureType As Integer
        Dim FlowUnits, PressureUnits As String
        Dim MaxValueX As Single
        Dim NumConstants As Integer
        ' Stays False unless a branch below finds constants or raw data; it decides whether the
        ' graph is drawn.
        Dim DataExists As Boolean
        Dim LoCntr As Integer
        ' Stays Nothing for every curve type except XY interpolation with data, and is only read
        ' by the graph for that type.
        Dim LocalRawDataObj As RawDataSet
        Dim RDIndex As Integer

        With LocalJctObj.SpecificJunctionType

            'Make sure the array involved here has been loaded with local values - ALL commands that change these values must immediately update this array BEFORE any dependent
            'operations take place.
            'So this should never be done here!

            'Load the values into the dialog form, if there is no data, just leave them alone
            'Find the indicies of the combo boxes, put the values into the boxes (use the data point structure)
            Select Case .CurveFitType
                ' Curve types that are stored as coefficients; NumConstants stays 0 for every
                ' other type, including XY interpolation.
                Case curvefittypeEnums.curvefittypeVariableK, curvefittypeEnums.curvefittypePolynomial, curvefittypeEnums.curvefittypeSpecialValve


                    'Get K or pressure coeffecients

                    NumConstants = .NumCurveFitConsts

                    'Fill the local constant array with current values
                    For LoCntr = 0 To NumConstants - 1

                        ' Copied into a Single array because the graph and grid take Single
                        ' values, even though the stored constants may be wider.
                        LocalConstants(LoCntr) = CSng(.CurveFitConstant(LoCntr))

                    Next 'LoCntr

                    ' Data only counts as present when PolyDataExists accepts the count and
                    ' values, so a curve with stored but rejected constants draws no graph.
                    DataExists = PolyDataExists(NumConstants, LocalConstants)

                ' The form's temporary raw data set comes first, so unsaved edits in the dialog
                ' win over the data set named on the junction.
                Case curvefittypeEnums.curvefittypeXYInterpolation


                    If SpecForm.cTempRawDataObj Is Nothing = False Then
                        ' An empty temporary set gives DataExists = False, even when the junction
                        ' also names a raw data file.
                        DataExists = (SpecForm.cTempRawDataObj.NumDataPoints > 0)
                        LocalRawDataObj = SpecForm.cTempRawDataObj

                    ElseIf Not CommonStrings.EmptyString(LocalJctObj.RawDataFileName) Then

                        'use the name to get the data set # and read into the new data set
                        RDIndex = ComponentData.RawDataManager.GetDataSetIndex(LocalJctObj.RawDataFileName)

                        'Copy all the values into the new data set
                        LocalRawDataObj = ComponentData.RawDataManager(RDIndex)
                        ' Set to True without checking the point count, unlike the temporary-set
                        ' branch above.
                        DataExists = True

                    End If


            End Select

            'Load the global data into the module
            curvetype = .CurveFitType
            ' Read before any defaults are applied; a value of 0 or less later empties the
            ' max-axis text box.
            MaxValueX = .MaxGraphX
            ' Every curve type except the special valve resolves flow and pressure units from the
            ' junction, falling back to model-wide defaults.
            If .CurveFitType <> curvefittypeEnums.curvefittypeSpecialValve Then
                If .FlowType <> FlowTypeEnum.TYPE_REYNOLDS Then
                    ' A blank flow-units string makes the flow type fall back to the model's
                    ' default, so the type and the preferred units chosen below stay consistent.
                    If Not CommonStrings.UnitsExist(.FlowUnits) Then
                        ' Writes into the junction itself, so showing the dialog can change the
                        ' stored flow type.
                        .FlowType = ComponentData.ParameterData.FlowType
                    End If
                Else
                    'make sure units are set to none here!
                    .FlowUnits = "None"
                End If
                ' The pressure type is reset the same way when the pressure units are blank.
                If Not CommonStrings.UnitsExist(.PressureUnits) Then
                    .PressureType = ComponentData.ParameterData.PressureType
                End If

                FlowType = .FlowType
                PressureType = .PressureType

                'Get the flow type for the default type
                If Not CommonStrings.UnitsExist(.FlowUnits) Then
                    ' Preferred units are looked up only after the type is settled, so a reset
                    ' type gets units of its own kind.
                    .FlowUnits = ComponentData.GetPreferredFlowUnits(FlowType)
                End If

                FlowUnits = .FlowUnits

                'Set the type for the default pressure type
                If CommonStrings.UnitsExist(.PressureUnits) = False Then
                    ' Also written back into the junction, so later displays find units already
                    ' set.
                    .PressureUnits = ComponentData.GetPreferredPressureUnits(PressureType, True)
                End If
                PressureUnits = .PressureUnits

            Else
                ' The special valve has no user flow type; FlowParameterText maps this value to
                ' the generic "Flow Parameter" label.
                FlowType = UNUSED_INITIAL_FLOW_VALUE

                If Not CommonStrings.UnitsExist(.FlowUnits) Then
                    ' Default units for the special valve are only applied when the junction has
                    ' none, so units already entered are kept.
                    .FlowUnits = "lbm-R^0.5/s-psia"
                End If
                FlowUnits = .FlowUnits

                ' A fixed value, not read from the junction, is used as the pressure type here,
                ' and the junction's pressure units are always overwritten with "None".
                PressureType = 99
                .PressureUnits = "None"
            End If

        End With 'JctTypeRef

        'Fill the grid appropriately for the curvetype selected
        'Fill the constant/pipe grid

        If DisplayFlag = 0 Or DisplayFlag = 3 Then
            'LOAD THE PICTURE
            If CommonControls.GetOption(SpecForm.cFRM_LossModel, -1) = 5 Then 'Cv curve
                ' Cv and Kv curves pass the pressure type first and fixed values in place of the
                ' flow type. NumConstants - 1 is -1 when no constants were loaded, for example
                ' with XY data.
                LoadEqnImage(PressureType, 4, curvetype, NumConstants - 1, True, SpecForm.cIMG_Equation)
            ElseIf CommonControls.GetOption(SpecForm.cFRM_LossModel, -1) = 8 Then 'Kv curve
                LoadEqnImage(PressureType, 5, curvetype, NumConstants - 1, True, SpecForm.cIMG_Equation)
            Else
                ' Every other loss model passes the flow and pressure types in the usual order.
                LoadEqnImage(FlowType, PressureType, curvetype, NumConstants - 1, True, SpecForm.cIMG_Equation)
            End If
        End If
        ' The max-axis box is refreshed for every DisplayFlag value; the flag only controls the
        ' picture, the graph and the grid.
        If MaxValueX > 0.0 Then
            SpecForm.cTXT_MaxAxisValue.Text = CommonStrings.ToSTR(MaxValueX)
        Else
            SpecForm.cTXT_MaxAxisValue.Text = ""
        End If

        'DISPLAYS THE CURVE FOR ANY DATA FOUND in the model data structures
        If (DisplayFlag = 0) Or (DisplayFlag = 2) Then
            ' DisplayFlag 0 refreshes everything, 1 only the grid, 2 only the graph and 3 only the
            ' picture.
            DisplayCurveAFTGraph(SpecForm, LocalJctObj, SpecForm.cGRA_Curve, PressureUnits, PressureType, FlowType, FlowUnits, curvetype, DataExists, NumConstants, LocalConstants, LocalRawDataObj, MaxValueX)
        End If

        If (DisplayFlag = 0) Or (DisplayFlag = 1) Then

            ' The grid is rebuilt from scratch: the first row is written in row 0 after Clear, and
            ' every later row is appended with AddItem and tagged through RowData.
            With SpecForm.cGRD_Constants
                Select Case CommonControls.GetOption(SpecForm.cFRM_LossModel, -1)
                    Case 5, 8 'Cv curve, Kv curve
                        ' For Cv and Kv the grid's x-axis rows describe pressure, not flow.
                        .Rows = 1
                        .Clear()
                        .TextMatrix(0, 0) = "Pressure Parameter"
                        ' Pressure-change units show the parameter without a loss or rise suffix
                        ' (Direction 2); other units get the default " Loss" suffix.
                        If Units_Mod.IsUnitsInFamily(UnitFamilies.FAMILY_PRESSURECHANGE, PressureUnits) Then
                            .TextMatrix(0, 1) = PressureParameterText(PressureType, 2)
                        Else
                            .TextMatrix(0, 1) = PressureParameterText(PressureType)
                        End If
                        ' Each row's RowData is set right after it is added, so a row's role is
                        ' kept in RowData alongside its text.
                        .RowData(.Rows - 1) = GlobalDeclarations.GridDataType.gridDataTypePressureParameter
                        'Get the type for the default pressure type
                        Dim PressureTypeString As String = GetCustomDisplayUnitFromPressureType(PressureType, PressureUnits)
                        .AddItem("Pressure Units" & vbTab & PressureTypeString)
                        .RowData(.Rows - 1) = GlobalDeclarations.GridDataType.gridDataTypePressureUnits
                    Case Else
                        'Set the current types
                        .Rows = 1
                        .Clear()
                        .TextMatrix(0, 0) = "Flow Parameter"
                        ' For the special valve FlowType was set above to the unused initial
                        ' value, so this row reads "Flow Parameter".
                        .TextMatrix(0, 1) = FlowParameterText(FlowType)
                        .RowData(.Rows - 1) = GlobalDeclarations.GridDataType.gridDataTypeFlowParameter

                        'Get the type for the default flow type
                        Dim FlowTypeString As String = GetCustomDisplayUnitFromFlowType(FlowType, FlowUnits)
                        ' Reynolds number is dimensionless, so its units row always shows "None",
                        ' whatever the junction's units string holds.
                        If FlowType <> FlowTypeEnum.TYPE_REYNOLDS Then
                            .AddItem("Flow Units" & vbTab & FlowTypeString)
                        Else
                            .AddItem("Flow Units" & vbTab & "None")
                        End If
                        .RowData(.Rows - 1) = GlobalDeclarations.GridDataType.gridDataTypeFlowUnits
                End Select

                ' Only polynomial and XY-interpolation curves get a second parameter and units
                ' pair; variable-K and special-valve curves skip straight to the constants.
                Select Case curvetype
                    Case curvefittypeEnums.curvefittypePolynomial, curvefittypeEnums.curvefittypeXYInterpolation
                        Dim ValueString As String
                        If CommonControls.GetOption(SpecForm.cFRM_LossModel, -1) = 5 Then 'Cv curve
                            .AddItem("Loss Parameter" & vbTab & "Cv")
                            .RowData(.Rows - 1) = GlobalDeclarations.GridDataType.gridDataTypeCvKvParameter

                            ' The units row shows the base unit of the Cv unit family, not a unit
                            ' stored on the junction.
                            ValueString = Units_Mod.GetCustomDisplayUnit(31, Units_Mod.UnitFamily(31).BaseUnit)
                            .AddItem("Cv Units" & vbTab & ValueString)
                            .RowData(.Rows - 1) = GlobalDeclarations.GridDataType.gridDataTypeCvKvUnits
                        ElseIf CommonControls.GetOption(SpecForm.cFRM_LossModel, -1) = 8 Then 'Kv curve
                            .AddItem("Loss Parameter" & vbTab & "Kv")
                            .RowData(.Rows - 1) = GlobalDeclarations.GridDataType.gridDataTypeCvKvParameter

                            ValueString = Units_Mod.GetCustomDisplayUnit(40, Units_Mod.UnitFamily(40).BaseUnit)
                            .AddItem("Kv Units" & vbTab & ValueString)
                            .RowData(.Rows - 1) = GlobalDeclarations.GridDataType.gridDataTypeCvKvUnits
                        Else

                            ' A second fallback that changes only the local string; the junction's
                            ' PressureUnits is not written again here.
                            If CommonStrings.UnitsExist(PressureUnits) = False Then
                                PressureUnits = ComponentData.GetPreferredPressureUnits(PressureType, True)
                            End If

                            .AddItem("Pressure Parameter" & vbTab & PressureParameterText(PressureType))
                            .RowData(.Rows - 1) = GlobalDeclarations.GridDataType.gridDataTypePressureParameter

                            ValueString = GetCustomDisplayUnitFromPressureType(PressureType, PressureUnits)
                            .AddItem("Pressure Units" & vbTab & ValueString)
                            .RowData(.Rows - 1) = GlobalDeclarations.GridDataType.gridDataTypePressureUnits

                        End If
                End Select

                ' Coefficient-based curves list their constants as lettered rows; XY interpolation
                ' lists none.
                Select Case curvetype
                    Case curvefittypeEnums.curvefittypeSpecialValve, curvefittypeEnums.curvefittypePolynomial, curvefittypeEnums.curvefittypeVariableK
                        ' With no constants a single placeholder row is added, with RowData 0 so
                        ' it can be told apart from constant rows.
                        If NumConstants = 0 Then
                            .AddItem(vbTab & "None")
                            .RowData(.Rows - 1) = 0
                        Else
                            For LoCntr = 0 To NumConstants - 1
                                ' Rows are lettered from "a" (character 97); for example three
                                ' constants give rows a, b and c with RowData 100, 101 and 102.
                                .AddItem(Convert.ToChar(97 + LoCntr) & vbTab & CommonStrings.ToSTR(LocalConstants(LoCntr)))
                                .RowData(.Rows - 1) = 100 + LoCntr
                            Next LoCntr
                        End If

                End Select
                .ColAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter
                .ColAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
                ' Runs after all rows and their RowData exist, so it sees the finished grid.
                SetConstantsGridComboBoxIndices(SpecForm.cGRD_Constants)
            End With
            ' Sized after the grid is filled, so the size matches the final row count.
            CommonControls.SizeGridGeneric(SpecForm.cGRD_Constants, 10, 0, False, False)
        End If
        ' Only this local reference is cleared; the data set itself stays with the form or the raw
        ' data manager.
        LocalRawDataObj = Nothing
    End Sub

    ''' <summary>
    ''' Redraws the curve graph from the values DisplaySpecWinCurveData resolved, without reading
    ''' the junction's curve fields again. When no data exists the graph is left empty but still
    ''' styled.
    ''' </summary>
    Friend Sub DisplayCurveAFTGraph(ByRef SpecForm As Junction_Mod.iSpecWinCurveData, ByRef LocalJctObj As JunctionCommon, ByVal GR As RENVEVIAGraph, ByVal PressureUnits As String, ByVal PressureType As Integer, ByVal FlowType As Integer, ByVal FlowUnits As String, ByVal curvetype As Integer, ByVal DataExists As Boolean,
                                      ByVal NumConstants As Integer, ByVal LocalConstants() As Single, ByVal LocalRawDataObj As RawDataSet, ByVal MaxGraphX As Single)
        'Inputs are:  Flow Type, Curve Type, Max X Value, Number of Constants, Constants, and Raw Data Set


        Dim Increment As Integer
        ' Holds the pressure units as shown to the user, used only in the x-axis title for Cv and
        ' Kv curves.
        Dim PressureUnitString As String
        Dim FlowUnitString As String

        'Delete all series from graph
        GR.Series.Clear()

        ' Without data only the series clear, the default style and the button reset below take
        ' effect, so the axis titles keep their previous text.
        If DataExists Then

            'Set increment!
            Increment = ComponentData.ParameterData.MaxDataPointsInTablesThisModel + 1

            'Set the axis limits, then resize
            Select Case curvetype
                ' Coefficient curves are sampled as an equation out to MaxGraphX starting from 0.
                ' Increment is the model's table point limit plus one, so a limit of 50 gives 51.
                Case curvefittypeEnums.curvefittypeVariableK, curvefittypeEnums.curvefittypePolynomial

                    GR.DrawCurve(curvetype, NumConstants, LocalConstants, MaxGraphX, 0.0, Increment, False, 0, "")

                Case curvefittypeEnums.curvefittypeXYInterpolation

                    ' XY data is drawn from the raw data set, which is non-Nothing whenever
                    ' DataExists is True for this curve type.
                    GR.DrawXYData(LocalRawDataObj, 1, False, 1, 1, "")

                ' Drawn with the same arguments as the coefficient curves; only the axis labels
                ' below differ.
                Case curvefittypeEnums.curvefittypeSpecialValve

                    GR.DrawCurve(curvetype, NumConstants, LocalConstants, MaxGraphX, 0.0, Increment, False, 0, "")

            End Select

            ' Cv and Kv curves plot against pressure, so the x-axis title comes from the pressure
            ' helpers instead of the flow helpers.
            If CommonControls.GetOption(SpecForm.cFRM_LossModel, -1) = 5 Or CommonControls.GetOption(SpecForm.cFRM_LossModel, -1) = 8 Then
                PressureUnitString = GetCustomDisplayUnitFromPressureType(PressureType, PressureUnits)


                If Units_Mod.IsUnitsInFamily(UnitFamilies.FAMILY_PRESSURECHANGE, PressureUnits) Then
                    ' Pressure-change units give a title with no loss or rise suffix; other units
                    ' use the short symbol form (textType 1), such as "dP".
                    GR.AxisX.Title.Text = PressureParameterText(PressureType, Direction:=2) & " (" & PressureUnitString & ")"
                Else
                    GR.AxisX.Title.Text = PressureParameterText(PressureType, 0, 1) & " (" & PressureUnitString & ")"
                End If
            Else
                'Set the axes labels
                Dim XLabel As String = FlowParameterText(FlowType, 1)

                'Get the type for the default flow type
                FlowUnitString = GetCustomDisplayUnitFromFlowType(FlowType, FlowUnits)
                ' Reynolds number gets no units in parentheses, so its title is just "Re".
                If FlowType <> FlowTypeEnum.TYPE_REYNOLDS Then
                    XLabel = XLabel & " (" & FlowUnitString & ")"
                End If
                GR.AxisX.Title.Text = XLabel

            End If
            If CommonControls.GetOption(SpecForm.cFRM_LossModel, -1) = 5 Then
                ' The Y title uses the base unit of the Cv family, wrapped in parentheses by
                ' AddParen.
                GR.AxisY.Title.Text = "Cv " & CommonStrings.AddParen(Units_Mod.GetCustomDisplayUnit(31, Units_Mod.UnitFamily(31).BaseUnit), False)
            ElseIf CommonControls.GetOption(SpecForm.cFRM_LossModel, -1) = 8 Then
                GR.AxisY.Title.Text = "Kv " & CommonStrings.AddParen(Units_Mod.GetCustomDisplayUnit(40, Units_Mod.UnitFamily(40).BaseUnit), False)
            Else
                Dim DisplayUnitString As String
                'Y Labels
                Select Case curvetype
                    ' Polynomial and XY curves plot pressure against flow, so their Y title is the
                    ' short pressure symbol with display units, such as "dP (units)".
                    Case curvefittypeEnums.curvefittypePolynomial, curvefittypeEnums.curvefittypeXYInterpolation
                        DisplayUnitString = GetCustomDisplayUnitFromPressureType(PressureType, PressureUnits)
                        GR.AxisY.Title.Text = PressureParameterText(PressureType, 0, 1) & " (" & DisplayUnitString & ")"

                    Case curvefittypeEnums.curvefittypeVariableK
                        GR.AxisY.Title.Text = "K"
                    Case curvefittypeEnums.curvefittypeSpecialValve
                        GR.AxisY.Title.Text = "Pressure Ratio"
                End Select
            End If
        End If

        'Set the defaults
        GR.SetDefaultStyle(True, Nothing, Nothing)

        ' Disabled after every redraw, so the button only becomes active again when something
        ' later enables it.
        SpecForm.cBTN_UpdateGraph.Enabled = False 'assume that there are no previous modifications.

    End Sub

    ''' <summary>
    ''' Both overloads have empty bodies, so calls leave the text box, the units combo and
    ''' ErrorsExist as they were.
    ''' </summary>
    Public Sub ChkSpecWinPress(ByRef TXT_Pressure As System.Windows.Forms.TextBox, ByRef CMB_PressureUnits As RENVEVIAComboBox, ByRef Description As String, ByRef ErrorsExist As Boolean, Optional ByRef ZeroPressureAllowed As Boolean = True)
        'Do nothing!
    End Sub
    ''' <summary>
    ''' This overload has the same empty body for the UnitComboBox control type.
    ''' </summary>
    Public Sub ChkSpecWinPress(ByRef TXT_Pressure As System.Windows.Forms.TextBox, ByRef CMB_PressureUnits As UnitComboBox, ByRef Description As String, ByRef ErrorsExist As Boolean, Optional ByRef ZeroPressureAllowed As Boolean = True)
        'Do nothing!
    End Sub

    ''' <summary>
    ''' Returns Nothing for any flow type not listed, and for any textType other than 0 (long name),
    ''' 1 (short symbol) or 2 (short name).
    ''' </summary>
    Friend Function FlowParameterText(ByRef FlowType As Integer, Optional ByRef textType As Integer = 0) As String
        FlowParameterText = Nothing
        Select Case textType
            Case 0
                Select Case FlowType
                    Case FlowTypeEnum.TYPE_VOLFLOW
                        FlowParameterText = "Volumetric Flow Rate"
                    Case FlowTypeEnum.TYPE_MASSFLOW
                        FlowParameterText = "Mass Flow Rate"
                    Case FlowTypeEnum.TYPE_VELOCITY
                        FlowParameterText = "Velocity"
                    Case FlowTypeEnum.TYPE_REYNOLDS
                        FlowParameterText = "Reynolds Number"
                    Case UNUSED_INITIAL_FLOW_VALUE
                        FlowParameterText = "Flow Parameter"
                    Case FlowTypeEnum.TYPE_8VD
                        FlowParameterText = "8V/D - Shear Rate"
                    Case FlowTypeEnum.TYPE_MASSFLOW_CORRECTED
                        FlowParameterText = "Corrected Mass Flow"
                    Case FlowTypeEnum.TYPE_MASSFLOW_NONDIMENSIONAL
                        FlowParameterText = "Non-dimensional Mass Flow"
                End Select
            Case 1
                Select Case FlowType
                    Case FlowTypeEnum.TYPE_VOLFLOW
                        FlowParameterText = "Q"
                    Case FlowTypeEnum.TYPE_MASSFLOW
                        ' The trailing space is part of the symbol; all three mass-flow types
                        ' share this symbol in the short form.
                        FlowParameterText = "m' "
                    Case FlowTypeEnum.TYPE_VELOCITY
                        FlowParameterText = "V"
                    Case FlowTypeEnum.TYPE_REYNOLDS
                        FlowParameterText = "Re"
                    Case UNUSED_INITIAL_FLOW_VALUE
                        FlowParameterText = "Flow"
                    Case FlowTypeEnum.TYPE_8VD
                        FlowParameterText = "8V/D"
                    Case FlowTypeEnum.TYPE_MASSFLOW_CORRECTED
                        FlowParameterText = "m' "
                    Case FlowTypeEnum.TYPE_MASSFLOW_NONDIMENSIONAL
                        FlowParameterText = "m' "
                End Select
            Case 2
                Select Case FlowType
                    Case FlowTypeEnum.TYPE_VOLFLOW
                        FlowParameterText = "Volumetric"
                    Case FlowTypeEnum.TYPE_MASSFLOW
                        FlowParameterText = "Mass"
                    Case FlowTypeEnum.TYPE_VELOCITY
                        FlowParameterText = "Velocity"
                    Case FlowTypeEnum.TYPE_REYNOLDS
                        FlowParameterText = "Reynolds"
                    Case UNUSED_INITIAL_FLOW_VALUE
                        FlowParameterText = "Flow"
                    Case FlowTypeEnum.TYPE_8VD
                        FlowParameterText = "8V/D - Shear Rate"
                    Case FlowTypeEnum.TYPE_MASSFLOW_CORRECTED
                        FlowParameterText = "Mass - Corrected"
                    Case FlowTypeEnum.TYPE_MASSFLOW_NONDIMENSIONAL
                        FlowParameterText = "Mass - Non-dimensional"
                End Select
        End Select

    End Function


    ''' <summary>
    ''' When NPSHFlag is False, textType 0 gives a long name with a suffix chosen by Direction, 1 a
    ''' symbol and 2 a name without a suffix. An unknown pressure type still gets the suffix, so
    ''' textType 0 with Direction 0 returns " Loss".
    ''' </summary>
    Friend Function PressureParameterText(ByRef PressureType As Integer, Optional ByRef Direction As Integer = 0, Optional ByRef textType As Integer = 0, Optional ByRef NPSHFlag As Boolean = False) As String
        Dim TempString As String = ""
        ' The NPSH branch knows only head and pressure, and only textType 0 or 1; any other
        ' combination returns an empty string.
        If NPSHFlag = False Then
            Select Case textType
                Case 0
                    Select Case PressureType
                        Case PressureTypeEnum.TYPE_HGL
                            TempString = "Head"
                        Case PressureTypeEnum.TYPE_PRESSURE
                            TempString = "Pressure"
                        Case PressureTypeEnum.TYPE_JM
                            TempString = "Jm"
                        Case PressureTypeEnum.TYPE_HEAD_GRADIENT
                            TempString = "Head Gradient"
                        Case PressureTypeEnum.TYPE_PRESSURE_GRADIENT
                            TempString = "Pressure Gradient"
                        Case PressureTypeEnum.TYPE_SHEARSTRESS_TAU
                            TempString = "Tau - Shear Stress"
                        Case PressureTypeEnum.TYPE_COMPRESSION_RATIO
                            TempString = "Compression Ratio"
                        Case PressureTypeEnum.TYPE_COMPRESSOR_MAP
                            TempString = "Stagnation Pressure Ratio"
                    End Select
                    ' Direction 2, or any value other than 0 or 1, leaves the name without a
                    ' suffix; for example pressure with Direction 1 gives "Pressure Rise".
                    Select Case Direction
                        Case 0 'loss
                            TempString = TempString & " Loss"
                        Case 1 'rise
                            TempString = TempString & " Rise"
                        Case 2 'change
                    End Select
                Case 1
                    Select Case PressureType
                        Case PressureTypeEnum.TYPE_HGL
                            TempString = "dH"
                        Case PressureTypeEnum.TYPE_PRESSURE
                            TempString = "dP"
                        Case PressureTypeEnum.TYPE_JM
                            TempString = "Jm"
                        Case PressureTypeEnum.TYPE_HEAD_GRADIENT
                            TempString = "dH/dx"
                        Case PressureTypeEnum.TYPE_PRESSURE_GRADIENT
                            TempString = "dP/dx"
                        Case PressureTypeEnum.TYPE_SHEARSTRESS_TAU
                            TempString = "Tau"
                        ' Both ratio types share the "PR" symbol, so the short form cannot tell
                        ' them apart.
                        Case PressureTypeEnum.TYPE_COMPRESSION_RATIO, PressureTypeEnum.TYPE_COMPRESSOR_MAP
                            TempString = "PR"
                    End Select
                Case 2
                    Select Case PressureType
                        Case PressureTypeEnum.TYPE_HGL
                            TempString = "Head"
                        Case PressureTypeEnum.TYPE_PRESSURE
                            TempString = "Pressure"
                        Case PressureTypeEnum.TYPE_JM
                            TempString = "Jm"
                        Case PressureTypeEnum.TYPE_HEAD_GRADIENT
                            TempString = "Head Gradient"
                        Case PressureTypeEnum.TYPE_PRESSURE_GRADIENT
                            TempString = "Pressure Gradient"
                        Case PressureTypeEnum.TYPE_SHEARSTRESS_TAU
                            TempString = "Tau - Shear Stress"
                        Case PressureTypeEnum.TYPE_COMPRESSION_RATIO
                            TempString = "Compression Ratio"
                        Case PressureTypeEnum.TYPE_COMPRESSOR_MAP
                            TempString = "Stagnation PR"
                    End Select
            End Select
        Else
            Select Case textType
                Case 0
                    Select Case PressureType
                        Case PressureTypeEnum.TYPE_HGL
                            TempString = "Net Positive Suction Head Required"
                        Case PressureTypeEnum.TYPE_PRESSURE
                            TempString = "Net Positive Suction Pressure Required"
                    End Select
                Case 1
                    Select Case PressureType
                        Case PressureTypeEnum.TYPE_HGL
                            TempString = "NPSHR"
                        Case PressureTypeEnum.TYPE_PRESSURE
                            TempString = "NPSPR"
                    End Select
            End Select
        End If

        ' The result starts as an empty string, so unmatched cases return "" rather than Nothing,
        ' unlike FlowParameterText.
        Return TempString

    End Function

    ''' <summary>
    ''' GridType 1, 3 and 5 build a "|"-separated list of parameter names; 2, 4 and 6 return one
    ''' units string for CurrentType. Any other GridType returns "".
    ''' </summary>
    Friend Function GetGridPipeString(ByRef GridType As Integer, Optional ByRef CurrentType As Integer = 0, Optional ByRef IsPump As Boolean = False, Optional UsePressureNotDeltaP As Boolean = False, Optional UseCustomUnits As Boolean = False) As String
        Dim StringTypeIndex As Integer
        Dim tStr As String = ""
        Dim cDiv As String = "|"
        'CurrentType = #Index of current type; The pointer system must always return
        'the same type of pointer regardless of post-processor/model deployment detail
        ' but return WhatType is a different story altogether
        'It indicates whether  to return m' or alternatively Q, or V , or Re from FlowType;
        'or Jm or JmBar from PowerType; or Hm or Hm' from Head Type

        'By definition Gridtype 1 and 3 result in a choice; 2, 4 or 6 does not
        Dim TypeCnt As Integer
        ' Makes sure the divider goes between entries and never before the first one.
        Dim bFirstPass As Boolean = True


        Select Case GridType
            Case 1        'Flow
                ' The loop counter is passed straight in as the flow type, so the entries follow
                ' the numeric values 0 to 3 of FlowTypeEnum.
                For TypeCnt = 0 To 3
                    If bFirstPass = False Then tStr = tStr & cDiv
                    ' For pumps only the first two types are written, but the divider is still
                    ' added for each skipped pass, so the string ends with two empty entries, for
                    ' example "A|B||".
                    If IsPump = False Or TypeCnt <= 1 Then
                        tStr = tStr & FlowParameterText(TypeCnt)
                    End If
                    bFirstPass = False
                Next

            Case 2        'flow constant
                'returns the units for grid lines in grids (usually used for curve constants)
                Select Case CurrentType
                    ' A CurrentType outside 0 to 3 leaves StringTypeIndex at 0 and still looks up
                    ' a units string.
                    Case 0 'vol
                        StringTypeIndex = 4
                    Case 1 'MassFlow
                        StringTypeIndex = 5
                    Case 2 'velocity
                        StringTypeIndex = 3
                    Case 3 'Reynolds Number- no units!
                        ' Returns early because Reynolds number has no units string to look up.
                        Return "None"
                End Select
                tStr = tStr & Units_Mod.GetGridComboUnitString(StringTypeIndex, UseCustomUnits)


            Case 3 'Pressure
                'returns string of parameters
                For TypeCnt = 1 To 1
                    If bFirstPass = False Then tStr = tStr & cDiv
                    If IsPump = True Then
                        'Reverse sign for showing head rise
                        tStr = tStr & PressureParameterText(TypeCnt, 1)
                    ElseIf UsePressureNotDeltaP = True Then
                        ' Direction 2 drops the suffix, Direction 1 gives " Rise" for pumps, and
                        ' the default gives " Loss".
                        tStr = tStr & PressureParameterText(TypeCnt, 2)
                    Else
                        tStr = tStr & PressureParameterText(TypeCnt)
                    End If
                    bFirstPass = False
                Next

            Case 4       ' Pressure constant
                'returns string of units of grid line in constants
                Select Case CurrentType
                    Case 0
                        StringTypeIndex = 0

                    Case 1

                        ' The same UsePressureNotDeltaP flag used for GridType 3 chooses the units
                        ' index here.
                        If UsePressureNotDeltaP = True Then
                            StringTypeIndex = 6

                        Else
                            StringTypeIndex = 11

                        End If

                End Select
                ' For CurrentType values other than 0 or 1, StringTypeIndex stays 0.
                tStr = tStr & Units_Mod.GetGridComboUnitString(StringTypeIndex, UseCustomUnits)

            Case 5  'Efficiency P|Kw
                ' Always two entries, so the result has the form "first|second".
                For TypeCnt = 0 To 1
                    If bFirstPass = False Then tStr = tStr & cDiv
                    tStr = tStr & EfficiencyParameterText(TypeCnt, 0)
                    bFirstPass = False
                Next

            Case 6 'Efficiency Constants"
                Select Case CurrentType
                    Case 0 'Eff %
                        tStr = tStr & "Percent"
                        ' -1 marks the percent case so that no unit lookup is appended; the result
                        ' is just "Percent".
                        StringTypeIndex = -1
                    Case 1 'Kw
                        StringTypeIndex = 9
                End Select
                ' For a CurrentType other than 0 or 1 the index stays 0, so a units string is
                ' still appended.
                If StringTypeIndex >= 0 Then
                    tStr = tStr & Units_Mod.GetGridComboUnitString(StringTypeIndex, UseCustomUnits)
                End If

        End Select
        Return tStr

    End Function


    ''' <summary>
    ''' Converts stored units into display units for the volume, mass and velocity flow types.
    ''' Reynolds gives "None", and any other flow type gives Nothing, because no branch sets the
    ''' result.
    ''' </summary>
    Friend Function GetConstantGridFlowUnits_CustomDisplay(ByVal FlowType As FlowTypeEnum, ByVal AFTUnits As String) As String
        'This function gets the current string for the FlowType
        Select Case FlowType
            Case FlowTypeEnum.TYPE_VOLFLOW
                GetConstantGridFlowUnits_CustomDisplay = Units_Mod.GetCustomDisplayUnit(4, AFTUnits)
            Case FlowTypeEnum.TYPE_MASSFLOW
                GetConstantGridFlowUnits_CustomDisplay = Units_Mod.GetCustomDisplayUnit(5, AFTUnits)
            Case FlowTypeEnum.TYPE_VELOCITY
                GetConstantGridFlowUnits_CustomDisplay = Units_Mod.GetCustomDisplayUnit(3, AFTUnits)
            Case FlowTypeEnum.TYPE_REYNOLDS
                GetConstantGridFlowUnits_CustomDisplay = "None"
        End Select    'FlowType

    End Function
End Module
