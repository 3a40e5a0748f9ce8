Option Compare Text
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic

Partial Module Junction_Mod

    Friend Sub LoadValveStatesinCombo(ByRef LocalCombo As RENVEVIAComboBox, Optional ByRef ControlValveFlag As Boolean = False)
        'DESCRIPTION:   Load valve states, except for "making" and "breaking", which is currently not allowed
        '               in valve element

        'LAST MODIFIED: 8/7/00
        ' If ControlValveFlag = False , then only FO and Closed are available for selection
        ' Otherwise all

        Dim StateIndex As Integer
        Dim Label As String
        With LocalCombo
            .BindStart()

            ' Control valves offer states 0 to 10, other valves only 0 and 1. The state index is
            ' stored as the item value, so once a blank label is skipped, list positions no longer
            ' equal state numbers.
            If ControlValveFlag Then
                For StateIndex = 0 To 10
                    Label = GetValveStateText(StateIndex, ControlValveFlag)

                    If Not String.IsNullOrEmpty(Label) Then 'Load text if it is not empty or "blocked"
                        .RENVEVIAListAdd(Label, StateIndex)
                    End If
                Next StateIndex
            Else
                For StateIndex = 0 To 1
                    Label = GetValveStateText(StateIndex, False)

                    If Not String.IsNullOrEmpty(Label) Then 'Load text if it is not empty or "blocked"
                        .RENVEVIAListAdd(Label, StateIndex)
                    End If
                Next StateIndex
            End If

            .BindEnd()

        End With
    End Sub
    Friend Sub LoadLocationsinCombo(ByRef LocalCombo As RENVEVIAComboBox)
        'DESCRIPTION:   Load text strings for "Inlet" and "Outlet" for each junction.
        'LAST MODIFIED: 3-11-04

        With LocalCombo
            .Visible = True
            .BindStart()
            ' Inlet and Outlet carry values 1 and 2, not 0 and 1. Code reading the selected value
            ' gets these numbers.
            .RENVEVIAListAdd("Inlet", 1)
            .RENVEVIAListAdd("Outlet", 2)
            .BindEnd()

            ' Inlet, the first entry, is always selected after loading.
            .SelectedItem = .RENVEVIAList(0)
        End With
    End Sub
    Friend Sub LoadOperatorsinCombo(ByRef LocalCombo As RENVEVIAComboBox, Optional ByVal SkipOperator As operatorEnum = -1)
        'DESCRIPTION:   Load logical operator strings, skipping over those specific
        '               elements (operators) that are not allowed to be tested
        'ASSUMES:       SkipOperator is a valid value within the operatorEnum list
        'LAST MODIFIED: 5/21/99

        Dim OperatorIndex As Integer
        Dim X As Integer
        With LocalCombo
            'Remember currently selected operator
            If .SelectedIndex >= 0 Then
                ' The selection is saved as an operator value, not a list position, because
                ' skipping SkipOperator shifts the positions of later operators.
                X = .RENVEVIAListGetValue(.RENVEVIAList(.SelectedIndex).Name)
            Else
                X = -1
            End If

            'Add all operators
            .BindStart()
            For OperatorIndex = 0 To 4 'Number of operator selections
                ' The default of -1 matches no index from 0 to 4, so by default all five operators
                ' are listed.
                If SkipOperator = OperatorIndex Then
                    'Operator is not allowed - so don't add to list!
                Else
                    .RENVEVIAListAdd(GetOperatorText(OperatorIndex), OperatorIndex)
                End If
            Next OperatorIndex
            .BindEnd()

            If X >= 0 Then 'Restore previously selected operator
                .RENVEVIAListSetSelectedItem(X, True)

            Else 'Set default
                .RENVEVIAListSetSelectedItem(0, True)

            End If
        End With
    End Sub
    Friend Function GetIDFromF5AddLossIndex(ByRef AddLossIndex As Integer) As Integer
        'DESCRIPTION:           Function returns the correct component ID from a given add loss type index (as taken
        '                       from the F5 database).

        'LAST MODIFIED:         8-19-03
        Select Case AddLossIndex
            ' The cases are tested in order, so each "Is <" bound is also the lower bound of the
            ' next range. Negative indices land here and return 0.
            Case Is < 141 'Insertion Losses (FM standard are included at 0)
                Return 0

            Case Is < 163 'Screens
                ' Index 141 gives 200001. Indices 144 to 152 (IDs 200004 to 200012) all collapse
                ' onto 200003.
                Dim index As Integer = 200001 + AddLossIndex - 141
                'Combine some screens types
                If (index > 200003 And index <= 200012) Then index = 200003
                Return index

            Case Is < 183 'Vacuum Breakers
                Dim index As Integer = 201001 + AddLossIndex - 163
                Return index

            Case Is < 232 'Bends
                ' Index 183 gives 202001, and indices 184 and 185 map back to 202001 as well.
                Dim index As Integer = 202001 + AddLossIndex - 183
                'Combine some bend types
                If (index > 202001 And index <= 202003) Then index = 202001 'Smooth bends with wall connection are the same as those w/o wall connection
                Return index

            Case Is < 246 ' Diffusers
                Dim index As Integer = 203001 + AddLossIndex - 232
                Return index

            Case Is < 297 'Pipe Branches
                Dim index As Integer = 204001 + AddLossIndex - 246
                Return index

            Case Is < 336 'Teed Junctions and Wyes
                ' Index 297 gives 205001. Indices 301 to 309 collapse to 205004, and 311 to 315
                ' collapse to 205014.
                Dim index As Integer = 205001 + AddLossIndex - 297
                'Combine some tee types
                'Round bottom and square bottom splitting tee types are identical
                If (index > 205004 And index <= 205013) Then index = 205004
                'Round bottom and square bottom dividing tee types are identical
                If (index > 205014 And index <= 205019) Then index = 205014
                Return index

            ' Only index 336 falls in this range, giving 206001.
            Case Is < 337 'Heat Exchangers
                Dim index As Integer = 206001 + AddLossIndex - 336
                Return index

            Case Is < 355 'Valves
                Dim index As Integer = 207001 + AddLossIndex - 337
                Return index

            Case Is < 357 'Special Devices
                Dim index As Integer = 208001 + AddLossIndex - 355
                Return index

            ' Indices of 357 and above have no component ID and return 0, the same as insertion
            ' losses.
            Case Else
                Return 0
        End Select

    End Function
    Friend Function Orifice_Area_From_K(ByRef KFactor As Single, ByRef PipeArea As Single, Optional ByRef Cd As Single = 0.6) As Single

        'PURPOSE: Compute orifice area given flow coefficient K
        'Input Variables
        ' Kfactor = K factor = dp/(rho*V^2/2gc)
        ' PipeArea = Pipe area [L^2]
        ' Cd = Orifice discharge coefficient (default value = 0.6)

        'Returns: Orifice area [L^2]

        'Program references the following routine:
        'FindRoot -finds the root of the equation above using a 3rd order polynomial

        Dim A As Single 'Result -orifice area
        Dim Coef(0 To 3) As Single 'Polynomial coefficients
        Dim NOF As Integer 'Flag for output form.  Completely specified ?
        Dim Flag1 As Single 'Input Flag for EVALFLG.  
        'See description of FindRoot for mor details
        Dim Spec As Boolean

        ' (1 - a)^2 (1 + a) is never negative, so K < 0 has no root and K = 0 only gives a = 1; a
        ' special output flag is returned instead of an area.
        If KFactor <= 0 Then
            NOF = 3
            Spec = False
            Orifice_Area_From_K = GetSpecialOutputFlags(NOF, Spec)
        Else

            'Set equation in the form f(A)= 0

            Coef(3) = 1 'Multiplier for A^3 term
            ' Dividing through shows the cubic is K = (1 - a)^2 (1 + a) / (Cd^2 a^2), where a is
            ' orifice area over pipe area. With Cd = 0.6, K = 4.17 gives a = 0.5.
            Coef(2) = -(1 + (Cd ^ 2) * KFactor) 'Multiplier for A^2 term
            Coef(1) = -1 'Multiplier for A term
            Coef(0) = 1 'Constnat term
            NOF = 3
            Flag1 = 0
            Spec = True
            ' The root is a fraction of the pipe area, which is why it is scaled by PipeArea
            ' below.
            Call FindRoot(Coef, NOF, A, Flag1, Spec, False, True, 0.000001F)


            'Compute orifice area
            Orifice_Area_From_K = A * PipeArea
        End If
    End Function
    Friend Function Orifice_Area_From_K_IdelChik(ByRef KFactor As Single, ByRef PipeArea As Single) As Single
        'DESCRIPTION:       Determines orifice area from the K loss factor.  Modified from
        '                   the original routine for use with non-Newtonian fluids
        'INPUT VARIABLES:   K Factor        - loss factor (single precision)
        '                   Pipe Area       - area of pipe containing orifice
        'LAST MODIFIED:     8-17-2011

        If KFactor <= 0 Then
            ' This uses the same flag arguments as Orifice_Area_From_K, so both routines return
            ' the same value for a non-positive K.
            Orifice_Area_From_K_IdelChik = GetSpecialOutputFlags(3, False)
            Return Orifice_Area_From_K_IdelChik
        End If

        Dim NewtonianArea, T11, T12 As Double
        Dim T1, T2 As Double
        Dim MaxIterations As Integer
        Dim Tolerance As Double
        Dim BrentInvFunc As CommonRootFinders.Brent
        Dim FuncValue As Double
        Dim ReturnCode As CommonRootFinders.RootFinderErrorEnum
        Dim AreaRatio As Double ' Area ratio of pipe - Idelchik
        'COMPUTE ORIFICE AREA USING ORDINARY ROUTINE

        NewtonianArea = Orifice_Area_From_K(KFactor, PipeArea)
        'COMPUTE IDELCHIK VALUES USING A FUNCTION OF THE NEWTONIAN ROOT

        'Set solution parameters for ROOTFIND routine
        NewtonianArea = NewtonianArea / PipeArea

        'Compute value for trial solution

        T1 = 0.1     'PRESET LOWER TRIAL VALUE
        T2 = 0.1    'PRESET UPPER TRIAL VALUE
        T11 = 0.0   'Set value of lower limit of root
        T12 = 1.0   'Set value of upper limit of root
        MaxIterations = 1000
        Tolerance = 0.000001
        ' The solver receives the Newtonian ratio, which is a fraction of the pipe area and not an
        ' area, together with the 0 to 1 limits, 1000 iterations and a 1e-6 tolerance.
        BrentInvFunc = New CommonRootFinders.Brent(NewtonianArea, T1, T2, T11, T12, MaxIterations, Tolerance, False, 5, 0.0)
        Do
            AreaRatio = BrentInvFunc.GetNextEvaluation(False)
            Try
                ' Residual of K = (1 - a + 0.707 (1 - a)^0.375)^2 / a^2. At a = 0.5 the term is
                ' about 4.37, so K = 4.37 gives a half-open orifice. The term falls to 0 at a = 1
                ' and grows without bound as a nears 0, so any positive K has a root between the 0
                ' and 1 limits.
                FuncValue = KFactor - (1 - AreaRatio + 0.707 * (1 - AreaRatio) ^ 0.375) ^ 2 * AreaRatio ^ (-2)
                BrentInvFunc.AddEvaluation(AreaRatio, FuncValue)
            Catch ex As Exception
                ' A trial ratio whose evaluation throws is reported as errored, so the solver
                ' keeps iterating instead of leaving the loop.
                BrentInvFunc.AddErroredEvaluation(AreaRatio)
            End Try
        Loop Until BrentInvFunc.IterationComplete(ReturnCode)

        ' A nonzero ReturnCode only prints a debug message. The area returned is still built from
        ' the last trial ratio.
        If ReturnCode Then Debug.Print("Root was not found!")

        'Compute orifice area
        Orifice_Area_From_K_IdelChik = AreaRatio * PipeArea

    End Function

    Friend Function GetVacValveTypeText(ByRef ValveType As Integer, Optional ByRef Short_Renamed As Boolean = False) As String
        'DESCRIPTION:   Returns string corresponding to the input index of vacuum valve type
        'LAST MODIFIED: 9-19-08

        If Not Short_Renamed Then
            ' Types outside 0 to 3 match no case and return Nothing. The same applies in the short
            ' list.
            Select Case ValveType
                Case 0
                    GetVacValveTypeText = "Dual"
                Case 1
                    GetVacValveTypeText = "Vacuum Breaker Only"
                Case 2
                    GetVacValveTypeText = "Gas Release Only"
                Case 3
                    GetVacValveTypeText = "Vacuum Breaker 3-Stage Gas Release"
            End Select
        Else
            Select Case ValveType
                Case 0
                    GetVacValveTypeText = "Dual"
                Case 1
                    GetVacValveTypeText = "Vacuum Only"
                Case 2
                    GetVacValveTypeText = "Gas Release Only"
                Case 3
                    GetVacValveTypeText = "3-Stage Dual"
            End Select
        End If

    End Function
    Friend Sub SetLastElevationData(ByRef ElevCombo As RENVEVIAComboBox, ByRef ElevText As TextBox)

        Dim UnitsIndex As Integer
        With ParameterData
            ' Only ElevationSpecified = 2 reuses the last elevation. The text is filled only when
            ' the saved units exist and are found in the combo.
            If .ElevationSpecified = 2 Then  'Set elevation to default value

                'Select default units if they exist
                If UnitsExist(.LastElevationUnits) Then
                    UnitsIndex = ElevCombo.RENVEVIAListGetIndex(.LastElevationUnits)
                    If UnitsIndex >= 0 Then
                        ElevCombo.SelectedIndex = UnitsIndex
                        ElevText.Text = ToSTR(.LastElevation)
                    End If
                End If
            End If
        End With
    End Sub
    Friend Sub SetLastElevationData(ByRef ElevCombo As UnitComboBox, ByRef ElevText As TextBox)
        Dim Flag As Boolean
        With ParameterData
            If .ElevationSpecified = 2 Then  'Set elevation to default value

                'Select default units if they exist
                If UnitsExist(.LastElevationUnits) Then
                    ' The value is written only if the combo accepted the saved units, so the
                    ' number and units shown stay consistent.
                    Flag = Change_ComboBox_ListIndex(ElevCombo, .LastElevationUnits, False, False, False)
                    If Flag Then
                        ElevText.Text = ToSTR(.LastElevation)
                    End If
                End If
            End If
        End With
    End Sub
    Private Sub SetConstantsGridComboBoxIndices(ByRef Grid1 As C1FlexGridClassic)
        'DESCRIPTION:   Sets proper index in the GRIDCOMBO1 control array
        'LAST MODIFIED: 4/4/02
        Dim j As Integer
        Dim i As Integer
        With Grid1
            For j = 0 To .Cols - 1
                For i = 0 To .Rows - 1
                    ' Only column 1 cells in flow or pressure parameter and unit rows get data 1.
                    ' Every other cell is reset to 0, so each call rewrites the whole grid.
                    If j = 1 Then
                        Select Case .RowData(i)
                            Case GridDataType.gridDataTypeFlowParameter, GridDataType.gridDataTypeFlowUnits, GridDataType.gridDataTypePressureParameter, GridDataType.gridDataTypePressureUnits
                                .Cell(CellPropertySettings.flexcpData, i, j) = 1
                            Case Else
                                .Cell(CellPropertySettings.flexcpData, i, j) = 0
                        End Select
                    Else
                        .Cell(CellPropertySettings.flexcpData, i, j) = 0
                    End If
                Next i
            Next j
        End With

    End Sub

    Friend Function HeatExchTypeUsed(ByRef HType As Integer) As Boolean
        'DESCRIPTION:           Tells if a heat exchanger type is active or depreciated

        'VARIABLES:             HType -
        '                        Integer value for exchanger type (same as index in HeatXList())
        'LAST MODIFIED:         9-1-03
        Select Case HType
            Case 0
                Return True
            Case 1
                Return True
            Case 2
                Return True
            Case 3
                Return True
            Case 4
                Return True
            Case 5
                Return True
            Case 6
                Return True
            Case 7
                Return True
            Case 8
                Return True
            Case 9
                ' Type 9 is the only type reported as not in use. A type outside 0 to 12 matches
                ' no case and returns False.
                Return False
            Case 10
                Return True
            Case 11
                Return True
            Case 12
                Return True
        End Select

    End Function
    Friend Function HeatExchTypeText(ByRef HType As HexEnum) As String
        'DESCRIPTION:   Returns string corresponding to the input index of heat exchange type

        'Select Case heat exchanger index.

        Select Case HType
            Case HexEnum.HexHeatInConstant
                Return "Specified Heat Rate In Constant"
            Case HexEnum.HexParallelFlow
                Return "Parallel"
            Case HexEnum.HexCounterFlow
                Return "Counter-Flow"
            Case HexEnum.HexCrossFlowBothUnmixed
                Return "Cross-Flow, Both Fluids Unmixed"
            Case HexEnum.HexCrossFlowSystemMixed
                Return "Cross-Flow, System Fluid Mixed"
            Case HexEnum.HexCrossFlowSecondaryMixed
                Return "Cross-Flow, Secondary Fluid Mixed"
            Case HexEnum.HexShellOnePassTubeTwoPass
                Return "Shell & Tube, 1 Shell Pass, Mult. of 2 Tube Passes"
            Case HexEnum.HexControlledDischargeTempStatic
                Return "Controlled Downstream Temperature"
            Case HexEnum.HexControlledDischargeTempStag
                Return "Controlled Downstream Temperature (stagnation)"
            Case HexEnum.HexShellTwoPassTubeFourPass
                Return "Shell & Tube, 2 Shell Passes, Mult. of 4 Tube Passes"
            Case HexEnum.HexTemperatureStagRise
                Return "Temperature Stagnation Rise"
            Case HexEnum.HexEnthalpyStagRise
                Return "Enthalpy Stagnation Rise"
            Case HexEnum.HexHeatInVariable
                Return "Specified Heat Rate In vs. Flow"
            Case Else
                Return "No heat transfer"
        End Select

    End Function
    Friend Function HeatExchTypeEnumFromName(ThermalModel As String) As HexEnum
        'UPDATE THIS ROUTINE Any time the ThermalModel list is changed !

        'Select Case thermal model string
        Select Case ThermalModel
            ' Each string here must equal the one HeatExchTypeText returns for the same value.
            ' Option Compare Text makes the match ignore case.
            Case "Specified Heat Rate In Constant"
                Return HexEnum.HexHeatInConstant
            Case "Parallel"
                Return HexEnum.HexParallelFlow
            Case "Counter-Flow"
                Return HexEnum.HexCounterFlow
            Case "Cross-Flow, Both Fluids Unmixed"
                Return HexEnum.HexCrossFlowBothUnmixed
            Case "Cross-Flow, System Fluid Mixed"
                Return HexEnum.HexCrossFlowSystemMixed
            Case "Cross-Flow, Secondary Fluid Mixed"
                Return HexEnum.HexCrossFlowSecondaryMixed
            Case "Shell & Tube, 1 Shell Pass, Mult. of 2 Tube Passes"
                Return HexEnum.HexShellOnePassTubeTwoPass
            Case "Controlled Downstream Temperature"
                Return HexEnum.HexControlledDischargeTempStatic
            Case "Controlled Downstream Temperature (stagnation)"
                Return HexEnum.HexControlledDischargeTempStag
            Case "Shell & Tube, 2 Shell Passes, Mult. of 4 Tube Passes"
                Return HexEnum.HexShellTwoPassTubeFourPass
            Case "Temperature Stagnation Rise"
                Return HexEnum.HexTemperatureStagRise
            Case "Enthalpy Stagnation Rise"
                Return HexEnum.HexEnthalpyStagRise
            Case "Specified Heat Rate In vs. Flow"
                Return HexEnum.HexHeatInVariable
            Case Else
                ' -1 is not a HexEnum member. "No heat transfer" from HeatExchTypeText also ends
                ' up here.
                Return -1
        End Select
    End Function

    Friend Function UCalculationModeText(mode As HeatExchanger.OverallUMode) As String
        If mode = HeatExchanger.OverallUMode.Constant Then
            Return "Constant"
        ElseIf mode = HeatExchanger.OverallUMode.VaryWithFlow Then
            Return "U vs Flow"
        ElseIf mode = HeatExchanger.OverallUMode.Estimated Then
            Return "Estimated"
        Else
            Return ""
        End If
    End Function
    Friend Function UCalculationModeEnumFromName(mode As String) As HeatExchanger.OverallUMode
        Select Case mode
            Case "Constant"
                Return HeatExchanger.OverallUMode.Constant
            Case "U vs Flow"
                Return HeatExchanger.OverallUMode.VaryWithFlow
            Case "Estimated"
                Return HeatExchanger.OverallUMode.Estimated
            Case Else
                ' An unknown name and the empty string returned by UCalculationModeText both give
                ' -1.
                Return -1
        End Select
    End Function
    Friend Function GetNthPipeIndex(ByRef JctIndex As Integer, ByRef PipePosition As Integer, Optional ByRef ReturnSignedValue As Boolean = False) As Integer
        'DESCRIPTION:       This function returns the index of the N-th pipe

        'INPUT VARIABLES:   JctIndex -
        '                       index to june instance
        '                   PipePosition -
        '                       Pipe position (for simple junctions this is 1 or 2, for
        '                       complex junction can be greater than 2)
        '                   ReturnSignedValue -
        '                       True - pipe tag (positive if PipePosition row of JctGrid is
        '                              an inlet pipe, negative if it is an outlet pipe)
        '                       False - actual pipe index (this is always positive)
        'RETURNS:           Pipe element index in local database
        'REFERENCES:        JctGrid as custom flex grid containing the junction nodes data
        'LAST MODIFIED:     5-7-03
        If EXE_Mode Then On Error GoTo ErrorMessage

        Dim InPipe As Integer
        Dim JoinNodes As Integer
        Dim i As Integer
        With JctObj(JctIndex)
            If .JctType = cWye Or .JctType = cBranch Then 'Complex junction

                'Find actual position of the given pipe into JctGrid control
                JoinNodes = 0
                ' In wye and branch junctions empty slots hold 0, so PipePosition counts only the
                ' filled slots. With PipeNumber = 5, 0, -7, position 2 selects tag -7. If
                ' PipePosition exceeds the number of filled slots, InPipe stays 0.
                For i = 1 To 3
                    If .PipeNumber(i) <> 0 Then JoinNodes = JoinNodes + 1
                    If JoinNodes = PipePosition Then
                        InPipe = .PipeNumber(i)
                        Exit For 'Found pipe
                    End If
                Next i
            Else  'Simple junction
                'Find position of the given pipe into JctGrid control
                InPipe = .PipeNumber(PipePosition)
            End If
        End With

        'Returns the pipe index as a number
        If ReturnSignedValue Then
            ' The tag's sign marks an inlet (positive) or outlet (negative) pipe. Only the
            ' magnitude goes to PipeIndexFromTag, and the sign is reapplied afterwards.
            Return PipeIndexFromTag(System.Math.Abs(InPipe)) * Math.Sign(InPipe)
        Else
            Return PipeIndexFromTag(System.Math.Abs(InPipe))
        End If
        Exit Function
' In EXE_Mode an error jumps here and the function returns 0. Otherwise the error reaches the
' caller.
ErrorMessage:

    End Function

    Friend Sub GetNominalID(ByRef SourceForm As iSpecWinOptimization)
        'DESCRIPTION: Finds nominal inner diameter of a well-characterized pipe
        'INPUT VARIABLES:   SourceForm-
        '                       Form containing the grid that is to be populated with diameters
        'VARIABLES:         NominalID_Form -
        '                       New form containing the dialog box with pipe material, type, and size
        '                       options for determining the appropriate nominal diameter
        'LAST MODIFIED:     3/8/02
        'ASSUMES:           Active cell in SourceForm's GRD_LossMultiplier is in the first column

        'FIND THE ACTIVE CELL
        With SourceForm
            ' Diameters can only be inserted while the cursor is in column 1.
            If .cGRD_LossMultiplier.Col <> 1 Then
                ShowMessage("The cursor must be in the diameter column in order to insert a diameter.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        End With

        'CHECK THAT THERE IS AT LEAST ONE (ANY) PIPE MATERIAL
        If NumberOfPipeMaterials = 0 Then
            'No pipe materials are loaded. Can't show anything
            ShowMessage("There are no materials in the pipe material library from which to choose. Cannot select a nominal diameter.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Stopping here also covers the PipeMaterialList(1) fallback below, which needs at
            ' least one material.
            Exit Sub
        End If

        'IF YOU ARE DOWN HERE, THEN BELOW WORKS FINE IN CASE WHERE THERE'S ONLY 1 PIPE MATERIAL
        Dim NominalID_Form As New NominalDiameter_Form
        Dim MatIndex As Integer

        Dim TempFlag As Boolean
        'GO THROUGH THE EXACT SAME ROUTINE AS IN LOSSMULT_FORM
        'LOAD THE LIST OF AVAILABLE CUSTOM PIPE MATERIALS
        NominalID_Form.LoadUserMats()

        Dim UpstreamPipe, UpTag As Integer
        With SourceForm
            'GET THE UPSTREAM PIPE INDEX TO USE AS A DEFAULT
            UpTag = CInteger(.cLBL_ConnectedPipe_Upstream.Text)
            ' Only a positive index is treated as a connected upstream pipe. Anything else falls
            ' back to the last-used or default material.
            UpstreamPipe = PipeIndexFromTag(UpTag)
        End With

        With NominalID_Form
            'Set material in pipe material combo on nominal ID screen
            If UpstreamPipe > 0 Then
                'Set defaults to upstream pipe
                'UPSTREAM PIPE EXISTS - SET MATERIAL TYPE/SIZE IN DIALOG BOX
                TempFlag = Change_ComboBox_ListIndex(.CMB_Material, PipeObj(UpstreamPipe).Material)
                ' Size and type are changed only when the previous combo change succeeded.
                If TempFlag Then TempFlag = Change_ComboBox_ListIndex(.CMB_Size, PipeObj(UpstreamPipe).Size)
                If TempFlag Then Change_ComboBox_ListIndex(.CMB_Type, PipeObj(UpstreamPipe).MaterialType)
            Else
                Dim NothingSet As Boolean
                'Reset NothingSet flag
                NothingSet = False

                'ON THE OFF CHANCE THAT NONE OF THIS IS SET, THEN LOAD DEFAULTS
                With ParameterData
                    'Parameter data defaults
                    If .UseLastPipeAsDefault Then
                        'THIS ROUTINE IS USED NOT ONLY IN JUNCTIONS, SO WE MUST CHECK TO BE SURE THE DATA WE OBTAIN ACTUALLY
                        'APPLES TO THIS PARTICULAR SITUATION
                        If Not EmptyString(.LastMaterial) Then
                            'THIS CONDITIONAL LOOKS THAT THE LIST BOX CHANGE WORKED OR WHETHER WE HAVE TO SET ANYTHING TO DEFAULTS
                            'ONCE WE HIT WHAT WORKS, EXIT WITH NOTHINGSET AS FALSE
                            If Change_ComboBox_ListIndex(NominalID_Form.CMB_Material, .LastMaterial) Then
                                'Try to set combo boxes according to last data
                                If Change_ComboBox_ListIndex(NominalID_Form.CMB_Size, .LastSize) Then
                                    NominalID_Form.CMB_Type.SelectedIndex = -1
                                    ' NothingSet becomes True only when material, size and type
                                    ' from the last pipe were all applied. That is what skips the
                                    ' Steel - ANSI default.
                                    If Change_ComboBox_ListIndex(NominalID_Form.CMB_Type, .LastType) Then NothingSet = True
                                End If
                            End If
                        End If
                    End If

                    'SOMEHOW EITHER NOTHING IS CHOSEN OR AN ACCEPTABLE DATA IS SELECTED.
                    If NothingSet = False Then
                        'Default to Steel - ANSI if it exists.
                        MatIndex = GetMatNameIndex("Steel - ANSI")
                        ' An index of 0 or less means Steel - ANSI was not found, and entry 1, the
                        ' first material, is used instead.
                        If MatIndex > 0 Then
                            TempFlag = Change_ComboBox_ListIndex(NominalID_Form.CMB_Material, PipeMaterialList(MatIndex).Name)
                        Else 'steel ansi doesn't exist, try to load whatever is in the materials list.
                            TempFlag = Change_ComboBox_ListIndex(NominalID_Form.CMB_Material, PipeMaterialList(1).Name)
                        End If
                    End If
                End With

            End If

            .ShowDiameter()

            With NominalID_Form.ShowDialog
                If .Equals(DialogResult.OK) Then
                    'Place diameter in appropriate location in grid
                    With SourceForm
                        ' When the unit texts match, the dialog text is copied unchanged.
                        ' Otherwise it is parsed and reformatted.
                        If .cCMB_MultiplierDiameterUnits.Text = NominalID_Form.CMB_InnerDiameterUnits.Text Then
                            'DIAMETER UNITS SAME AS IN MULTIPLIER ROW - NO UNITS CONVERSION NECESSARY FOR DISPLAY
                            .cGRD_LossMultiplier.Text = NominalID_Form.TXT_InnerDiameter.Text
                        Else
                            Dim ConversionFactor As Single
                            'DEFAULT DIAMETER UNITS IN MULTIPLIER ROW AND DIALOG BOX DIFFER - CONVERSION FACTOR NEEDED
                            ConversionFactor = Convert_From_Feet(.cCMB_MultiplierDiameterUnits.Text) * Convert_To_Feet(NominalID_Form.CMB_InnerDiameterUnits.Text)
                            Dim DialogBoxRateVal As Single
                            'DIAMETER IN NEW UNITS = CONVERSION FACTOR * DIAMETER IN OLD UNITS
                            DialogBoxRateVal = ConversionFactor * CSingle(NominalID_Form.TXT_InnerDiameter.Text)
                            'DISPLAY DIAMETER BY FORMATTING TO STANDARD VALUE WITH RATE VARIABLE (SINGLE)
                            .cGRD_LossMultiplier.Text = FormatStandard(DialogBoxRateVal)
                        End If
                    End With
                End If

            End With
        End With
        NominalID_Form.Dispose()
    End Sub

    Friend Sub LossControlArrangement(ByRef LocalForm As iCommonJunctionForm, ByRef ControlState As Integer)

        'ControlState = 0 indicates a loss table type junction
        'ControlState = -1 indicates "no loss added" type junctions
        'Otherwise pressure loss formula is being used

        If EXE_Mode Then On Error GoTo ErrorMessage

        Dim LossVal, ConstVal As Boolean
        ' 0 shows only the loss text and label, -1 hides the loss controls and the constants
        ' button, and any other value shows only the constants button.
        If ControlState = 0 Then
            LossVal = True
            ConstVal = False
        ElseIf ControlState = -1 Then
            LossVal = False
            ConstVal = False
        Else
            LossVal = False
            ConstVal = True
        End If

        With LocalForm
            .cBTN_Constants.Enabled = ConstVal
            .cBTN_Constants.Visible = ConstVal
            .cTXT_Loss.Visible = LossVal
            .cTXT_Loss.Enabled = LossVal
            .cLBL_Loss.Visible = LossVal
            .cLBL_Loss.Enabled = LossVal

        End With
        Exit Sub
ErrorMessage:

    End Sub

    Friend Function EfficiencyParameterText(ByRef FlowType As Integer, Optional ByRef textType As Integer = 0) As String
        'DESCRIPTION:   Return correct text for efficiency parameter depending on flow type
        'VARIABLES:     FlowType - pump type
        '               textType - 0 for full text, 1 for abbreviated text
        'LAST MODIFIED:     4-12-04
        Select Case textType
            Case 0
                ' A FlowType or textType other than 0 or 1 returns Nothing.
                Select Case FlowType
                    Case 0
                        EfficiencyParameterText = "Efficiency"
                    Case 1
                        EfficiencyParameterText = "Power"
                End Select
            Case 1
                Select Case FlowType
                    Case 0
                        EfficiencyParameterText = "Eff."
                    Case 1
                        EfficiencyParameterText = "Power"
                End Select
        End Select
    End Function
    Public Function GridPipeNumber(ByRef JctGrid As C1FlexGridClassic, ByRef Y As Single) As Integer
        'DESCRIPTION:       Calculates the number of the pipe connected to the node
        '                   you clicked on (based on the current Y property of the JCtGrid).

        'VARIABLES:         Y -
        '                       Y location relative to the top of the grid.

        'NOTES:             JctGrid grid has the pipe numbers in hidden rows below
        '                   RowHeight(0) (ROW(0) is notvisible on the grid)
        'LAST MODIFIED:     2-19-02

        Dim FirstRowHeight As Single
        Dim i As Integer

        With JctGrid
            'Finds first hidden row below RowHeight(0) where pipe numbers are stored

            'Find height of first row
            FirstRowHeight = .RowHeight(0)

            'Find row containing Y
            i = JctGrid.TopRow - 1
            ' Heights of visible rows from TopRow are added until the sum reaches Y. Hidden rows
            ' add no height, so the loop stops on the visible row under Y.
            Do Until Y <= FirstRowHeight
                i = i + 1
                If i > .Rows - 1 Then Exit Do
                If Not .RowHidden(i) Then FirstRowHeight = FirstRowHeight + .RowHeight(i)
            Loop

            'Thereafter, we can reference the pipe number directly
            'i.e., we look at the row we are currently on
            'in order to obtain the pipe number.
            If i < .Rows Then
                ' The pipe number is read from RowData with its sign dropped, so inlet and outlet
                ' pipes both give a positive number.
                GridPipeNumber = System.Math.Abs(CInt(System.Math.Abs(.RowData(i))))
            Else
                ' A Y below the last row returns 0.
                GridPipeNumber = 0
            End If
        End With
    End Function
    Public Function CalcBend_K(ElbowType As Integer, ByRef d As Single, ByRef Angle As Single, ByRef R_D As Single, Optional ByRef localBaseAreaRatio As Single = 1) As Object
        If EXE_Mode Then On Error GoTo ErrorMessage
        ' Only an angle of exactly 90 uses the right-angle formulas. For any other angle, a
        ' standard elbow uses the 45 degree formula. Types matching no branch return Nothing.
        ' Squaring localBaseAreaRatio rebases K onto another reference area, so a ratio of 0.5
        ' multiplies K by 0.25.
        If Angle = 90 Then
            'right angle bend only
            If ElbowType = elbowTypeEnum.elbowTypeSmooth Then
                'Smooth elbow
                Return K_Bend_90_Smooth(d, R_D) * (localBaseAreaRatio ^ 2)
            ElseIf ElbowType = 2 Then
                'Mitre bend (3 or more cuts)
                Return K_Bend_90_Mitre(d)

            ElseIf ElbowType = elbowTypeEnum.elbowTypeStandard Then
                'Standard elbow
                Return K_Bend_90_Standard(d) * (localBaseAreaRatio ^ 2)

            End If


        Else
            'Bend with arbitrary angle
            If ElbowType = elbowTypeEnum.elbowTypeSmooth Then
                'Smooth elbow
                Return K_Bend_Any_Smooth(d, R_D, Angle)

            ElseIf ElbowType = elbowTypeEnum.elbowTypeStandard Then
                'Standard elbow
                Return K_Bend_45_Standard(d) * (localBaseAreaRatio ^ 2)

            ElseIf ElbowType = 2 Then
                'Mitre bend (3 or more cuts)
                Return K_Bend_Any_Mitre(d, Angle)

            End If
        End If

        Exit Function
ErrorMessage:

    End Function

    Public Function CalcScreen_K(ScreenType As Integer, ByRef AreaRatio1 As Single, ByRef AreaRatio2 As Single, ByRef R_D As Single, Optional ByRef localBaseAreaRatio As Single = 1) As Object
        If EXE_Mode Then On Error GoTo ErrorMessage

        Dim TempVar As Object = 0.0
        ' A zero area ratio returns 0 before any formula is evaluated.
        If AreaRatio1 = 0 Or AreaRatio2 = 0 Then
            Return TempVar
        End If

        'Assumes orifice and screen AreaRatio1 and AreaRatio2 not equal to 0

        'EVALUATE SCREEN FUNCTIONS
        Dim TempAreaRatio As Single
        ' The mesh types use only AreaRatio1. A type outside 0 to 3 leaves the factor at 0, so the
        ' result is 0.
        Select Case ScreenType
            Case 0 ' Sharp-edged
                TempAreaRatio = K_Orifice_SquareEdged(AreaRatio1, AreaRatio2)
            Case 1 ' Rounded edge
                TempAreaRatio = K_Orifice_RoundEdge(AreaRatio1, AreaRatio2, R_D)
            Case 2 ' Wire mesh
                TempAreaRatio = K_Screen_WireMesh((AreaRatio1))
            Case 3 ' Silk or thread mesh
                TempAreaRatio = K_Screen_SilkThreadMesh((AreaRatio1))
        End Select

        ' Squaring the base area ratio rebases K onto another reference area. A ratio of 0.5 turns
        ' K = 2 into 0.5.
        Return TempAreaRatio * (localBaseAreaRatio ^ 2)
        Exit Function
ErrorMessage:
    End Function

    Public Sub ChkCustomVal(ByRef Combo1 As RENVEVIAComboBox)
        If EXE_Mode Then On Error GoTo ErrorMessage
        Dim NoneText As String
        NoneText = "(None)"

        ' Any entry other than "(None)" or blank is replaced by "(None)". Those two are left as
        ' they are.
        If Combo1.Text = NoneText OrElse String.IsNullOrEmpty(Combo1.Text) Then
            Exit Sub
        End If

        Combo1.SelectedIndex = Combo1.RENVEVIAListGetIndex(NoneText)

        Exit Sub
ErrorMessage:

    End Sub
    Public Function CheckHighlight() As Integer
        With ParameterData
            ' A Highlight of -1 gives 0, and any other value gives -1.
            If .Highlight = -1 Then
                Return 0
            Else
                Return -1
            End If
        End With
    End Function

End Module
